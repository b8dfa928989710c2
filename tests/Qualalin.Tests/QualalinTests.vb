Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Qualalin_v001

Public Class QualalinTests
    ''' <summary>
    ''' The tests delete this file and ValueFile so they can run the program from the state where
    ''' neither file exists.
    ''' </summary>
    Private Const InfoFile As String = "\ﾒﾓﾘ ｶｰﾄﾞ\qualalinInfo.xml"
    Private Const ValueFile As String = "\ﾒﾓﾘ ｶｰﾄﾞ\qualalinCard\qualalinValueInfo.xml"
    ''' <summary>
    ''' Stored as ARGB integers because GetPixel returns a Color that is compared through ToArgb.
    ''' </summary>
    Private Shared ReadOnly Red As Integer = Color.Red.ToArgb()
    Private Shared ReadOnly White As Integer = Color.White.ToArgb()

    ''' <summary>The card screen as a fresh start of the program opens it.</summary>
    Private Shared Function CardScreen() As Form1
        ' These module-level values from Qualalin_v001 outlive each form. Resetting them keeps one
        ' test's picks from steering the next screen.
        allNo = 0 : topSelectCheck = 0 : readImage = "" : readTitle = ""
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    Private Shared Function Page(form As Form1) As String
        Return Ui.Page(form.Label1, form.Panel1)
    End Function

    Private Shared Function Pick(form As Form1, slot As Integer) As Form2
        ' Tapping a card picture opens the countdown screen. The newest open Form2 is that screen.
        Ui.Tap(form.Panel1.Controls.OfType(Of PictureBox)().ElementAt(slot))
        Return Ui.Open(Of Form2)()
    End Function

    ''' <summary>Picks the first card and taps its picture to start with these combo indexes.</summary>
    Private Shared Function Countdown(minutes As Integer, shape As Integer, colour As Integer, blink As Integer) As Form2
        Dim screen = Pick(CardScreen(), 0)
        ' The combo order is minutes, shape, colour, blink. Index 0 for minutes shows 1:00 in
        ' Label2. Blink index 1 stops the current cell blinking, and index 0 makes it blink.
        screen.ComboBox1.SelectedIndex = minutes
        screen.ComboBox2.SelectedIndex = shape
        screen.ComboBox3.SelectedIndex = colour
        screen.ComboBox4.SelectedIndex = blink
        Ui.Tap(screen.PictureBox1)
        Return screen
    End Function

    Private Shared Function CountdownTimer(screen As Form2) As Windows.Forms.Timer
        ' The countdown timer is read through reflection from the private myTimer field. This lets
        ' Tick raise its OnTick directly and lets tests check whether it is enabled.
        Return CType(GetType(Form2).GetField("myTimer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(screen), Windows.Forms.Timer)
    End Function

    ''' <summary>Raises the countdown timer's ticks (500 ms each) without waiting for them.</summary>
    Private Shared Sub Tick(screen As Form2, count As Integer)
        For i = 1 To count
            Ui.Raise(CountdownTimer(screen), "OnTick", EventArgs.Empty)
        Next
    End Sub

    Private Shared Function Strip(screen As Form2, x As Integer) As Integer
        ' Samples row 11 of the strip image. Each x picks one cell of the strip.
        Return CType(screen.PictureBox3.Image, Bitmap).GetPixel(x, 11).ToArgb()
    End Function

    ''' <summary>Two taps on the left strip: pause, then 選択 設定 再開 終了.</summary>
    Private Shared Sub Choices(screen As Form2)
        Ui.Tap(screen.Panel2)
        Ui.Tap(screen.Panel2)
    End Sub

    ''' <summary>Waits until a card screen other than those given opens.</summary>
    Private Shared Function NextCardScreen(ParamArray earlier As Form1()) As Form1
        ' The next card screen only appears after a waiting form has run, so this pumps messages
        ' until it opens. Forms passed in are excluded, so a card screen the test already holds
        ' cannot satisfy the wait.
        Ui.WaitFor(Function() Ui.Open(Of Form1)() IsNot Nothing AndAlso Not earlier.Contains(Ui.Open(Of Form1)()))
        Return Ui.Open(Of Form1)()
    End Function

    <Fact>
    Public Sub MenuTimerPictureOpensWaitingThenCardScreen()
        Ui.Run(Sub()
                   topSelectCheck = 0
                   Dim menu As New Form3()
                   menu.Show()
                   Dim pictures = {menu.PictureBox1, menu.PictureBox2, menu.PictureBox3, menu.PictureBox4, menu.PictureBox5, menu.PictureBox6, menu.PictureBox7}
                   ' Each menu picture box is sized exactly to its image.
                   Assert.All(pictures, Sub(p) Assert.Equal(p.Size, p.Image.Size))
                   Ui.Tap(menu.PictureBox3)
                   ' The card screen is not opened straight away. A waiting form opens first and
                   ' is disposed once the card screen appears.
                   Dim wait = Ui.Open(Of waiting)()
                   Assert.NotNull(wait)
                   Assert.StartsWith("1/3 はみがき", Page(NextCardScreen()))
                   Assert.True(wait.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub CardScreenPagesAndTopReturnsToMenu()
        Ui.Run(Sub()
                   Dim form = CardScreen()
                   Ui.Tap(form.Label2)
                   ' The first Label2 tap on a fresh screen goes to the shifted 3/3 page. The
                   ' Right key then wraps it back to 1/3 はみがき.
                   Assert.Equal("3/3 そうじ,おやつ,ひるね,あそび,うんどう,ねる", Page(form))
                   Ui.Raise(form, "OnKeyDown", New KeyEventArgs(Keys.Right))
                   Assert.StartsWith("1/3 はみがき", Page(form))
                   Ui.Tap(form.Label3)
                   Assert.StartsWith("2/3 さんぽ", Page(form))
                   ' Starting at さんぽ (index 6), four back taps visit indexes 0, 14, 8 and then 2,
                   ' which is ごはん. One more tap returns to index 14, which is そうじ.
                   For i = 1 To 4
                       Ui.Tap(form.Label2)
                   Next
                   Assert.StartsWith("1/3 ごはん", Page(form))
                   Ui.Tap(form.Label2)
                   Assert.StartsWith("3/3 そうじ", Page(form))
                   ' Button3 disposes the card screen and opens the menu with its PictureBox3
                   ' image loaded.
                   Ui.Tap(form.Button3)
                   Assert.NotNull(Ui.Open(Of Form3)().PictureBox3.Image)
                   Assert.True(form.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub PickSavesTheCardAndOpensTheCountdown()
        Ui.Run(Sub()
                   File.Delete(InfoFile)
                   Dim cards = CardScreen()
                   Dim screen = Pick(cards, 1)
                   ' Picking a card disposes the card screen that it came from.
                   Assert.True(cards.IsDisposed)
                   Assert.Equal("きがえ", screen.Label8.Text)
                   Assert.Equal(160, screen.PictureBox1.Image.Width)
                   Dim saved = File.ReadAllText(InfoFile, Encoding.GetEncoding("Shift_JIS"))
                   ' For the second card of page 1, the pick saves c02.gif. ページ and 開始 are 0 and
                   ' 最終 is 5, which are the bounds of the first six cards.
                   For Each part In {"<画像名>c02.gif<", "<タイトル>きがえ<", "<ページ>0<", "<開始>0<", "<最終>5<"}
                       Assert.Contains(part, saved)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub PickOnThePageBackFromTheFirstOpensTheCardShown()
        Ui.Run(Sub()
                   Dim form = CardScreen()
                   Ui.Tap(form.Panel2)
                   ' Slot 0 on the shifted back page is そうじ, so the card saved is c15.gif and not
                   ' the one at the same slot of the regular page 3.
                   Dim screen = Pick(form, 0)
                   Assert.Equal("そうじ", screen.Label8.Text)
                   Assert.Contains("<画像名>c15.gif<", File.ReadAllText(InfoFile, Encoding.GetEncoding("Shift_JIS")))
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsDefaultWithoutTheFileAndStartingSavesThemForTheNextScreen()
        Ui.Run(Sub()
                   File.Delete(ValueFile)
                   Dim screen = Pick(CardScreen(), 0)
                   Dim combos = {screen.ComboBox1, screen.ComboBox2, screen.ComboBox3, screen.ComboBox4}
                   ' With no settings file, all four combos start at index 0.
                   Assert.All(combos, Sub(c) Assert.Equal(0, c.SelectedIndex))
                   screen.ComboBox1.SelectedIndex = 4
                   screen.ComboBox2.SelectedIndex = 1
                   screen.ComboBox3.SelectedIndex = 2
                   screen.ComboBox4.SelectedIndex = 1
                   Ui.Tap(screen.PictureBox1)
                   Dim saved = File.ReadAllText(ValueFile, Encoding.GetEncoding("Shift_JIS"))
                   ' Each combo's index is saved under its own element. ComboBox1 goes to 分,
                   ' ComboBox2 to 形, ComboBox3 to 色 and ComboBox4 to 点滅.
                   For Each part In {"<分>4<", "<色>2<", "<形>1<", "<点滅>1<"}
                       Assert.Contains(part, saved)
                   Next
                   Dim again = Pick(CardScreen(), 0)
                   ' A later pick reads the saved indexes back, in the same combo order as they
                   ' were set.
                   Assert.Equal({4, 1, 2, 1}, {again.ComboBox1, again.ComboBox2, again.ComboBox3, again.ComboBox4}.Select(Function(c) c.SelectedIndex))
                   Ui.Tap(again.PictureBox1)
                   Tick(again, 3)
                   Assert.Equal(White, Strip(again, 11))
               End Sub)
    End Sub

    <Fact>
    Public Sub CountdownRunsOnItsTimer()
        Ui.Run(Sub()
                   Dim screen = Countdown(0, 0, 0, 0)
                   ' This waits on the real timer, not on raised ticks. After about a second the
                   ' remaining time reads 0:59 while Label2 keeps the total of 1:00.
                   Ui.WaitFor(Function() screen.Label6.Text = "0:59")
                   Assert.Equal("1:00", screen.Label2.Text)
                   Assert.Equal(White, Strip(screen, 11))
                   Assert.Equal(Red, Strip(screen, 33))
               End Sub)
    End Sub

    ''' <summary>One minute without blinking: after 13 s the strip has emptied up to emptyX.</summary>
    <Theory>
    <InlineData(0, 33, 55)>
    <InlineData(1, 34, 57)>
    <InlineData(2, 38, 49)>
    <InlineData(3, 30, 60)>
    Public Sub StripEmptiesCellByCell(shape As Integer, emptyX As Integer, fullX As Integer)
        Ui.Run(Sub()
                   Dim screen = Countdown(0, shape, 0, 1)
                   ' Each tick is half a second. Twenty-six ticks are 13 s, so 60 − 13 leaves
                   ' 0:47. By then the cell at emptyX has turned white, and the cell at fullX is
                   ' still red.
                   Assert.Equal(Red, Strip(screen, emptyX))
                   Tick(screen, 26)
                   Assert.Equal(White, Strip(screen, emptyX))
                   Assert.Equal(Red, Strip(screen, fullX))
                   Assert.Equal("0:47", screen.Label6.Text)
               End Sub)
    End Sub

    ''' <summary>With blinking the current cell is white on half seconds and coloured on whole ones.</summary>
    <Theory>
    <InlineData(0, 33)>
    <InlineData(1, 34)>
    <InlineData(2, 27)>
    Public Sub CurrentCellBlinks(shape As Integer, x As Integer)
        Ui.Run(Sub()
                   Dim screen = Countdown(0, shape, 0, 0)
                   ' With blinking on, the current cell is white after 14 ticks and coloured again
                   ' after one more tick. The colour alternates on each tick.
                   Tick(screen, 14)
                   Assert.Equal(White, Strip(screen, x))
                   Tick(screen, 1)
                   Assert.Equal(Red, Strip(screen, x))
               End Sub)
    End Sub

    <Theory>
    <InlineData("125", "2:05")>
    <InlineData("9", "0:09")>
    <InlineData("75", "1:15")>
    Public Sub RemainingTimeReadsMinutesAndSeconds(seconds As String, shown As String)
        Ui.Run(Sub()
                   Dim screen = Pick(CardScreen(), 0)
                   ' timeBackWard reads Label3 as a number of seconds and writes m:ss into Label6.
                   ' For example, 125 = 2×60 + 5 gives 2:05, and 9 gives 0:09.
                   screen.Label3.Text = seconds
                   screen.timeBackWard()
                   Assert.Equal(shown, screen.Label6.Text)
               End Sub)
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub TimeRunningOutOpensTheFinishScreenWhoseDekitaOpensTheCelebration(shape As Integer)
        Ui.Run(Sub()
                   Dim screen = Countdown(0, shape, 0, 1)
                   ' After 121 ticks, which is 60.5 s, the finish screen is not open yet. The
                   ' 122nd tick opens it with the title, the total 1:00 and the remaining 0:00.
                   Tick(screen, 121)
                   Assert.Null(Ui.Open(Of Form5)())
                   Tick(screen, 1)
                   Dim finish = Ui.Open(Of Form5)()
                   Assert.Equal({"はみがき", "1:00", "0:00"}, {finish.Label1.Text, finish.Label3.Text, finish.Label4.Text})
                   ' The finish screen needs Panel1 tapped before Button3. Button3 opens the
                   ' celebration with よくできました and disposes the finish screen.
                   Ui.Tap(finish.Panel1)
                   Ui.Tap(finish.Button3)
                   Assert.Equal("よくできました", Ui.Open(Of Form4)().Label2.Text)
                   Assert.True(finish.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub LeftStripFirstPausesThenOffersTheChoicesAndSaikaiResumes()
        Ui.Run(Sub()
                   Dim screen = Countdown(0, 0, 0, 1)
                   ' The first tap on the left strip stops the timer and shows only Button4. The
                   ' second tap shows Buttons 1, 2, 3 and 5. Button2 restarts the timer and hides
                   ' all four buttons again.
                   Ui.Tap(screen.Panel2)
                   Assert.False(CountdownTimer(screen).Enabled)
                   Assert.True(screen.Button4.Visible)
                   Ui.Tap(screen.Panel2)
                   Assert.All({screen.Button1, screen.Button2, screen.Button3, screen.Button5}, Sub(b) Assert.True(b.Visible))
                   Ui.Tap(screen.Button2)
                   Assert.True(CountdownTimer(screen).Enabled)
                   Assert.All({screen.Button1, screen.Button3, screen.Button4, screen.Button5}, Sub(b) Assert.False(b.Visible))
               End Sub)
    End Sub

    <Fact>
    Public Sub DekitaOpensTheCelebrationWithTheMessageAndTimes()
        Ui.Run(Sub()
                   Dim screen = Countdown(0, 0, 0, 1)
                   Tick(screen, 3)
                   Ui.Tap(screen.Panel2)
                   Ui.Tap(screen.Button4)
                   Dim party = Ui.Open(Of Form4)()
                   ' After three ticks the remaining time is 0:59. The celebration shows it next
                   ' to the total of 1:00.
                   Assert.Equal({"はみがき", "よくできました", "1:00", "0:59"}, {party.Label1.Text, party.Label2.Text, party.Label3.Text, party.Label4.Text})
                   Assert.NotNull(party.PictureBox2.Image)
               End Sub)
    End Sub

    <Fact>
    Public Sub SetteiReturnsToTheSettingsAndANewStartRuns()
        Ui.Run(Sub()
                   Dim screen = Countdown(0, 1, 0, 1)
                   Tick(screen, 3)
                   Choices(screen)
                   ' Button3 brings back the settings combos. A new start after a shape change
                   ' runs from a full minute again, and shape index 2 gives a strip image 221
                   ' pixels wide.
                   Ui.Tap(screen.Button3)
                   Assert.True(screen.ComboBox1.Visible)
                   screen.ComboBox2.SelectedIndex = 2
                   Ui.Tap(screen.PictureBox1)
                   Tick(screen, 3)
                   Assert.Equal("0:59", screen.Label6.Text)
                   Assert.Equal(221, screen.PictureBox3.Image.Width)
               End Sub)
    End Sub

    <Fact>
    Public Sub ShuuryouOpensTheFinishScreen()
        Ui.Run(Sub()
                   Dim screen = Countdown(0, 0, 0, 1)
                   Choices(screen)
                   Ui.Tap(screen.Button5)
                   Assert.Equal("はみがき", Ui.Open(Of Form5)().Label1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub SentakuOnTheCountdownClosesAndReturnsToTheSavedPage()
        Ui.Run(Sub()
                   Dim cards = CardScreen()
                   Ui.Tap(cards.Panel3)
                   Dim screen = Pick(cards, 0)
                   Ui.Tap(screen.PictureBox1)
                   Choices(screen)
                   ' Button1 disposes the countdown. The qualalin_welvira3 form opens and then a
                   ' card screen at the page saved by the pick, 2/3 さんぽ, and not at page 1.
                   Ui.Tap(screen.Button1)
                   Assert.True(screen.IsDisposed)
                   Dim wait = Ui.Open(Of qualalin_welvira3)()
                   Assert.NotNull(wait)
                   Assert.StartsWith("2/3 さんぽ", Page(NextCardScreen(cards)))
                   Assert.True(wait.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub FinishScreensSentakuReturnsToTheSavedPage()
        Ui.Run(Sub()
                   Dim cards = CardScreen()
                   Ui.Tap(cards.Panel3)
                   Dim screen = Pick(cards, 0)
                   Ui.Tap(screen.PictureBox1)
                   ' A single strip tap is enough to reach Button4, because that button is already
                   ' visible once the timer pauses.
                   Ui.Tap(screen.Panel2)
                   Ui.Tap(screen.Button4)
                   Dim party = Ui.Open(Of Form4)()
                   Ui.Tap(party.Panel1)
                   Ui.Tap(party.Button1)
                   Assert.True(party.IsDisposed)
                   Dim again = NextCardScreen(cards)
                   Assert.StartsWith("2/3 さんぽ", Page(again))
                   screen = Pick(again, 1)
                   Ui.Tap(screen.PictureBox1)
                   Choices(screen)
                   Ui.Tap(screen.Button5)
                   Dim finish = Ui.Open(Of Form5)()
                   ' The finish screen needs two Panel1 taps before its Button1. That button
                   ' returns to the page saved by the most recent pick, which is still 2/3.
                   Ui.Tap(finish.Panel1)
                   Ui.Tap(finish.Panel1)
                   Ui.Tap(finish.Button1)
                   Assert.True(finish.IsDisposed)
                   Assert.StartsWith("2/3 さんぽ", Page(NextCardScreen(cards, again)))
               End Sub)
    End Sub

    <Fact>
    Public Sub FinishScreensTopReturnsToTheMenu()
        Ui.Run(Sub()
                   Dim screen = Countdown(0, 0, 0, 1)
                   Ui.Tap(screen.Panel2)
                   Ui.Tap(screen.Button4)
                   Dim party = Ui.Open(Of Form4)()
                   Ui.Tap(party.Panel1)
                   Ui.Tap(party.Button2)
                   Assert.True(party.IsDisposed)
                   Dim menu = Ui.Open(Of Form3)()
                   Assert.NotNull(menu.PictureBox3.Image)
                   ' The countdown screen from before the celebration still takes taps here. Its
                   ' finish screen's Button2 opens a menu that is a new instance, not the one
                   ' opened earlier.
                   Ui.Tap(screen.Button5)
                   Dim finish = Ui.Open(Of Form5)()
                   Ui.Tap(finish.Panel1)
                   Ui.Tap(finish.Panel1)
                   Ui.Tap(finish.Button2)
                   Assert.True(finish.IsDisposed)
                   Assert.NotSame(menu, Ui.Open(Of Form3)())
                   Assert.NotNull(Ui.Open(Of Form3)().PictureBox3.Image)
               End Sub)
    End Sub

    <Fact>
    Public Sub MenuResumesTheSavedCardOnItsCountdown()
        Ui.Run(Sub()
                   Dim first = Pick(CardScreen(), 2)
                   showImage = "c01.gif" : selectTitle = ""
                   ' A menu shown with this topSelectCheck value opens a countdown on its own. It
                   ' uses the card saved by the earlier pick, ごはん (c03.gif), not the showImage
                   ' value set just before. It also sets readTitle and readImage from that saved
                   ' card.
                   topSelectCheck = 3434
                   Dim menu As New Form3()
                   menu.Show()
                   Dim resumed = Ui.Open(Of Form2)()
                   Assert.NotSame(first, resumed)
                   Assert.Equal("ごはん", resumed.Label8.Text)
                   Assert.Equal({"ごはん", "c03.gif"}, {readTitle, readImage})
               End Sub)
    End Sub
End Class
