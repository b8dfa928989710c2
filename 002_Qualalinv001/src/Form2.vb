' Runs a countdown timer screen. On load it shows a picture and a title, then restores the
' minutes, colour, shape and blink choices from an XML file. Clicking the picture saves those
' choices and starts a 500 ms timer. On each tick, the handler that go() attached for the chosen
' shape redraws one progress bitmap (circles, squares, narrow rectangles or a solid bar) and
' updates the remaining-time labels; that bitmap is held in a field and reused across ticks. The
' counters timeCount, timeCount2, x and the per-shape cell indexes are shared by all shapes and
' are reset in go, ValueSetting, VariableClear and Form2_Load rather than in one place. Panel2
' clicks pause a run and reveal the resume, settings, complete and back buttons, and the end of a
' run hands over to Form5 or Form4.
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D

Public Class Form2
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

#End Region

#Region " 初期設定 "

    ''' <summary>
    ''' Total run length in seconds, set from ComboBox1 in go(). Label3 shows selectTime minus the
    ''' elapsed seconds.
    ''' </summary>
    Dim selectTime As Integer

    ''' <summary>
    ''' Drives every run at 500 ms per tick. It is disposed when a run ends or the settings reopen,
    ''' and ValueSetting replaces it with a new Timer.
    ''' </summary>
    Private myTimer As Timer

    ''' <summary>
    ''' Next cell index for the square (no), circle (c_no) and rectangle (r_no) bars. Each Make
    ''' function advances its own index when a cell's time slice ends.
    ''' </summary>
    Dim no As Integer
    Dim c_no As Integer
    Dim r_no As Integer
    ''' <summary>
    ''' g draws on the square bar and colorg on the colour bar. Both draw on bmp, which holds
    ''' whichever of those two bitmaps was built last.
    ''' </summary>
    Dim g As System.Drawing.Graphics
    Dim colorg As System.Drawing.Graphics

    Dim r1 As Rectangle
    Dim bmp As System.Drawing.Bitmap
    Dim b As SolidBrush
    Dim c As SolidBrush

    ''' <summary>
    ''' secondInterval is the run length in milliseconds and selectColor fills the cells. timeCount
    ''' counts ticks, and timeCount2 counts elapsed seconds in half-second steps, so timeCount2
    ''' equals timeCount / 2. x is the left edge of the cell currently being drawn.
    ''' </summary>
    Dim secondInterval As Integer
    Dim selectColor As System.Drawing.Color
    Dim timeCount As Integer
    Dim timeCount2 As Double
    Dim x As Integer

    ''' <summary>
    ''' byou2 is the number of seconds each cell lasts and byou is the intermediate value it comes
    ''' from. byouAmari is the fractional part of timeCount2, which is zero on whole seconds.
    ''' </summary>
    Dim byou As Integer
    Dim byou2 As Integer
    Dim byouAmari As Double
    Private circleBmp As System.Drawing.Bitmap
    Private circleGraphic As System.Drawing.Graphics
    Dim c_r1 As Rectangle

    Private rectBmp As System.Drawing.Bitmap
    Private rectGraphic As System.Drawing.Graphics
    Dim r_r1 As Rectangle

    ''' <summary>
    ''' timeNo is advanced only by the circle tick handler. check records the running shape (1
    ''' circle, 2 square, 3 rectangle, 5 colour bar) so ValueSetting disposes the matching Graphics.
    ''' </summary>
    Public timeNo As Integer = 0
    Public check As Integer

    ''' <summary>
    ''' 0 when ComboBox4 shows あり, which makes the current cell flash between colour and white on
    ''' alternate ticks. 1 leaves each cell solid until it is cleared.
    ''' </summary>
    Dim blinkNo As Integer

    ''' <summary>
    ''' 1 makes VariableClear open Form4, and only the complete button sets it. Any other value
    ''' opens Form5.
    ''' </summary>
    Dim Image_checkNo As Integer

    ''' <summary>
    ''' Set to 2525 once a run starts or resumes. Panel2 clicks do nothing until then.
    ''' </summary>
    Dim btn4Check As Integer = 0

    Dim myImage As Image

    ''' <summary>
    ''' Combo box indexes captured in PictureBox1_Click and written out by XmlValueSave.
    ''' </summary>
    Dim selectFun As Integer
    Dim selectIro As Integer
    Dim selectType As Integer
    Dim selectBlink As Integer

    ''' <summary>
    ''' p_no counts the colour-bar columns cleared so far, and barPix is each column's width in
    ''' pixels.
    ''' </summary>
    Dim p_no As Integer
    Dim barPix As Integer

#End Region

#Region " Form2_Load "

    ''' <summary>
    ''' Sets the picture and title, then restores the saved choices or falls back to the first item
    ''' of each combo box, and zeroes the tick counters.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.WindowState = FormWindowState.Maximized

        Image_checkNo = 0

        p_no = 0

        btn4Check = 0

        myTimer = New System.Windows.Forms.Timer

        'MoDuleを利用
        If readImage <> String.Empty Then
            ' A non-empty readImage replaces showImage, and readTitle does the same for
            ' selectTitle. Otherwise the earlier values stay.
            showImage = readImage
        End If

        If readTitle <> String.Empty Then
            selectTitle = readTitle
        End If

        ' Loads the picture by file name from the image160 folder. The Bitmap constructor throws
        ' if the file is not there.
        myImage = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\image160\" + showImage)
        PictureBox1.Image = myImage
        Label8.Text = selectTitle

        If System.IO.File.Exists("\ﾒﾓﾘ ｶｰﾄﾞ\qualalinCard\qualalinValueInfo.xml") = True Then

            Dim myDocument As XmlTextReader
            myDocument = New XmlTextReader("\ﾒﾓﾘ ｶｰﾄﾞ\qualalinCard\qualalinValueInfo.xml")
            myDocument.XmlResolver = Nothing
            ' The four Read calls step past the leading nodes of the file that XmlValueSave
            ' writes. The loop then finds each setting by element name, and IsStartElement skips
            ' whitespace before it checks.
            myDocument.Read()
            myDocument.Read()
            myDocument.Read()
            myDocument.Read()

            Do While myDocument.Read()

                ' The If blocks run in the order the file stores its elements (分, 色, 形, 点滅), and
                ' ReadElementString leaves the reader after the end tag, so one pass can read all
                ' four. Order matters here: setting ComboBox2 resets ComboBox4 in its change
                ' handler, and 点滅 is applied after that reset.
                If myDocument.IsStartElement("分") Then

                    ' Integer.Parse throws on a non-numeric value, and SelectedIndex throws when
                    ' the index is outside the item list.
                    ComboBox1.SelectedIndex = Integer.Parse(myDocument.ReadElementString())

                End If

                If myDocument.IsStartElement("色") Then
                    ' Setting the index also fires ComboBox3_SelectedIndexChanged, which sets
                    ' selectColor.
                    ComboBox3.SelectedIndex = Integer.Parse(myDocument.ReadElementString())
                End If

                If myDocument.IsStartElement("形") Then
                    ComboBox2.SelectedIndex = Integer.Parse(myDocument.ReadElementString())
                End If

                If myDocument.IsStartElement("点滅") Then
                    ComboBox4.SelectedIndex = Integer.Parse(myDocument.ReadElementString())
                End If

            Loop

            myDocument.Close()

        Else

            ' Without a saved file every combo box starts at its first item. ComboBox2 is set
            ' before ComboBox4, so ComboBox4's final index is the one set here.
            ComboBox1.SelectedIndex = 0

            ComboBox2.SelectedIndex = 0
            ComboBox3.SelectedIndex = 0

            ComboBox4.SelectedIndex = 0

            ' The settings button stays hidden when no saved file exists.
            Button3.Visible = False

            ComboBox1.Enabled = True
            ComboBox2.Enabled = True
            ComboBox3.Enabled = True

        End If


        ' go() does not zero timeCount, timeCount2 or x, so they start at zero here.
        timeCount = 0
        timeCount2 = 0.0
        check = 0
        x = 0

        Label2.Location = New Point(11, 2)
        Label6.Location = New Point(152, 2)

    End Sub

#End Region

#Region " Button1（選択）_ Click "

    ''' <summary>
    ''' Leaves this screen: stops the timer, copies the page values, closes this form and opens
    ''' qualalin_welvira3.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Once a run has started, the timer is also disabled and disposed here, in addition to the
        ' lines below.
        If btn4Check = 2525 Then
            myTimer.Enabled = False
            myTimer.Dispose()
        End If

        ComboBox1.Enabled = False
        ComboBox2.Enabled = False
        ComboBox3.Enabled = False

        Button_VisibleFalse()

        myTimer.Enabled = False
        myTimer.Dispose()

        beginNo = begin
        lastNo = last

        PageNo = dummyPageNo
        PanelButtonNo = 0

        form2Close()

        topSelectCheck = 3434

        Dim selectFrm As qualalin_welvira3
        selectFrm = New qualalin_welvira3
        selectFrm.Show()


    End Sub

#End Region

#Region " VariableClear "

    ''' <summary>
    ''' Ends a run. It zeroes the elapsed counters, shows 0 in Label3 and stores the label text in
    ''' timeSet and endTime. It then opens Form4 when Image_checkNo is 1 (complete button) or Form5
    ''' otherwise. It leaves x and the cell indexes alone; the calling Make function resets its own
    ''' index.
    ''' </summary>
    Public Sub VariableClear()

        timeCount = 0
        timeCount2 = 0.0
        byouAmari = 0.0

        selectTime = 0

        Label3.Text = "0"

        Button2.Visible = False

        byou = 0
        byou2 = 0

        ' Label2 holds the run length as m:00 and Label6 holds the remaining time as m:ss.
        timeSet = Label2.Text
        endTime = Label6.Text

        If Image_checkNo = 1 Then
            Dim time_Frm As Form4
            time_Frm = New Form4
            time_Frm.Show()
        Else

            ' Any value other than 1 is set back to 0 here.
            Image_checkNo = 0

            Dim time_Frm As Form5
            time_Frm = New Form5
            time_Frm.Show()

        End If

    End Sub

#End Region

#Region " MakeBitmapCircleFirst(color) "

    ''' <summary>
    ''' Builds the starting circle bar: a 232 x 25 white bitmap with ten 22-pixel circles filled in
    ''' selectColor and outlined in black, at x = 0, 22, 44 … 198. circleBmp and circleGraphic keep
    ''' it for MakeBitmapCircle to draw on.
    ''' </summary>
    Public Function MakeBitmapCircleFirst(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap
        ' This local p_no hides the field of the same name, so the loop leaves the colour bar's
        ' column count untouched.
        Dim p_no As Integer

        PictureBox3.Refresh()

        ' System.Drawing.Bitmap オブジェクトを作成する。
        circleBmp = New System.Drawing.Bitmap(10 * 23 + 2, 25)
        Dim b As New SolidBrush(selectColor)
        Dim p As New System.Drawing.Pen(System.Drawing.Color.Black) ' ボーダーの色 
        ' System.Drawing.Graphics オブジェクトを作成する。
        circleGraphic = System.Drawing.Graphics.FromImage(circleBmp)
        With circleGraphic
            .FillRectangle(New SolidBrush(Color.White), 0, 0, 10 * 23 + 2, 25)
        End With

        For p_no = 0 To 9
            c_r1 = New Rectangle(0 + p_no * 22, 0, 22, 22)
            circleGraphic.FillEllipse(b, c_r1)

            circleGraphic.DrawEllipse(p, c_r1)
        Next

        Return circleBmp

    End Function

#End Region

#Region " C_MakeBitmap(color) "

    ''' <summary>
    ''' Called on every tick of a circle run. It advances the circle bar by one tick and returns the
    ''' same circleBmp, so assigning it to PictureBox3.Image again shows the new drawing.
    ''' </summary>
    Public Function MakeBitmapCircle(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap

        b = New SolidBrush(Color.White)
        c = New SolidBrush(selectColor)

        Dim v_no As Integer
        Dim Amari As Integer

        Dim ee As SolidBrush = New SolidBrush(Color.White)
        Dim ff As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)

        ' Integer.Parse throws if ComboBox1 shows no number.
        Dim TimerCount As Integer = Integer.Parse(ComboBox1.Text)

        secondInterval = TimerCount * 60 * 1000 'ミリ秒で変換

        ' Seconds per circle. For 3 minutes, secondInterval = 180000, byou = CInt(180000 / 10) *
        ' 1000 = 18000000, and byou2 = 18000000 / 1000 / 1000 = 18. That is the total seconds
        ' divided by the ten circles.
        byou = CInt(secondInterval / 10) * 1000

        byou2 = CInt(byou / 1000 / 1000)

        ' The run ends once timeCount2 passes the total seconds. timeCount is twice timeCount2, so
        ' the first test holds whenever the second does. For 3 minutes this is the tick where
        ' timeCount2 is 180.5 and timeCount is 361.
        If (timeCount > (secondInterval / 1000)) And (timeCount2 > (secondInterval / 1000)) Then

            myTimer.Enabled = False
            ' c_no goes back to 0 for the next run. VariableClear then opens the follow-up form,
            ' and the timer is disposed after it.
            c_no = 0

            v_no = 0
            Amari = 0

            Image_checkNo = 0

            VariableClear()

            myTimer.Dispose()

        Else

            ' Even ticks fall on whole seconds and odd ticks on half seconds. Amari is only tested
            ' on even ticks, where timeCount2 Mod byou2 is a whole number.
            v_no = timeCount Mod 2
            Amari = timeCount2 Mod byou2

            Select Case v_no
                Case 0
                    ' On a whole second, a blinking run paints the current circle in selectColor;
                    ' when its byou2-second slice has ended, the circle is painted white and x
                    ' moves on. With byou2 = 18: at 0 s the circle at x = 0 is whitened, x stays 0
                    ' and c_no becomes 1. At 18 s x becomes 22, and at 36 s it becomes 44, so the
                    ' active circle moves right every 18 seconds.
                    c_r1 = New Rectangle(x, 0, 22, 22)

                    If blinkNo = 0 Then
                        circleGraphic.FillEllipse(c, c_r1)
                    End If

                    If Amari = 0 Then
                        circleGraphic.FillEllipse(b, c_r1)
                        x = 0 + c_no * 22
                        c_no = c_no + 1
                    End If

                Case Else

                    ' On half-second ticks a blinking run paints the current circle white, which
                    ' gives the flash. Without blinking nothing is drawn on these ticks.
                    If blinkNo = 0 Then
                        c_r1 = New Rectangle(x, 0, 22, 22)
                        circleGraphic.FillEllipse(ee, c_r1)
                    End If
            End Select

            timeCount = timeCount + 1
            timeCount2 = timeCount2 + 0.5

        End If

        ' The black outline is redrawn on every tick because the fills cover it.
        circleGraphic.DrawEllipse(ff, c_r1)

        ' Remaining time is written only on whole seconds. With selectTime 180 and timeCount2 18,
        ' Label3 gets 162, which timeBackWard shows as 2:42.
        byouAmari = timeCount2 Mod 1

        If byouAmari = 0 Then
            Label3.Text = (selectTime - timeCount2).ToString()

            timeBackWard()

        End If

        Return circleBmp

    End Function

    ''' <summary>
    ''' Turns the seconds in Label3 into m:ss in Label6. 125 gives mFun 2 and mByou 5, padded to 05,
    ''' so the result is 2:05. Callers reach it only on whole seconds, so Label3 holds an integer
    ''' string.
    ''' </summary>
    Public Sub timeBackWard()

        Dim mFun As Integer
        Dim mByou As Integer

        Dim Label3Add As String

        ' Int truncates the quotient: 90 gives 1 minute, where CInt would round 1.5 up to 2.
        mFun = Int(CInt(Label3.Text) / 60)
        mByou = CInt(Label3.Text) Mod 60

        If mByou < 10 Then
            Label3Add = String.Format("0{0}", mByou)
        Else
            Label3Add = mByou.ToString()
        End If

        Label6.Text = mFun.ToString() + ":" + Label3Add

    End Sub

#End Region

#Region " MakeBitmapSquareFirst(color) "

    ''' <summary>
    ''' Builds the starting square bar: a 231 x 24 bitmap filled with selectColor over 230 x 23 and
    ''' split by black outlines into ten 23-pixel squares. bmp and g keep it for MakeBitmapSquare.
    ''' </summary>
    Public Function MakeBitmapSquareFirst(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap
        Dim i_no As Integer
        PictureBox3.Refresh()

        Dim e As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black) ' ボーダーの色 

        ' System.Drawing.Bitmap オブジェクトを作成する。
        bmp = New System.Drawing.Bitmap(23 * 10 + 1, 24)

        ' System.Drawing.Graphics オブジェクトを作成する。
        g = System.Drawing.Graphics.FromImage(bmp)

        With g
            .FillRectangle(New SolidBrush(selectColor), 0, 0, 23 * 10, 23)
        End With

        b = New SolidBrush(Color.White)

        For i_no = 0 To 9
            r1 = New Rectangle(0 + i_no * 23, 0, 23, 23)
            g.DrawRectangle(e, r1) '외각선
        Next

        Return bmp
    End Function

#End Region

#Region " MakeBitmapSquare(color) "

    ''' <summary>
    ''' Same tick logic as MakeBitmapCircle, but for ten 23-pixel squares drawn on bmp through g and
    ''' indexed by no. byou2 is again the total seconds divided by 10.
    ''' </summary>
    Public Function MakeBitmapSquare(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap

        b = New SolidBrush(Color.White)
        c = New SolidBrush(selectColor)

        Dim V_no As Integer
        Dim Amari As Integer

        Dim a As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black) ' ボーダーの色 

        Dim TimerCount As Integer
        TimerCount = Integer.Parse(ComboBox1.Text)
        secondInterval = TimerCount * 60 * 1000 'ミリ秒で変換

        byou = CInt(secondInterval / 10) * 1000
        byou2 = CInt(byou / 1000 / 1000)

        If (timeCount > (secondInterval / 1000)) And (timeCount2 > (secondInterval / 1000)) Then

            myTimer.Enabled = False
            no = 0

            V_no = 0
            Amari = 0

            Image_checkNo = 0

            VariableClear()

            myTimer.Dispose()

        Else

            V_no = timeCount Mod 2
            Amari = timeCount2 Mod byou2

            ' With blinking, even ticks repaint the current square in selectColor and odd ticks
            ' paint it white. When its slice ends, the square is left white and x moves 23 pixels.
            Select Case V_no
                Case 0
                    r1 = New Rectangle(x, 0, 23, 23)

                    If blinkNo = 0 Then
                        g.FillRectangle(c, r1)
                    End If

                    If Amari = 0 Then
                        g.FillRectangle(b, r1)
                        x = 0 + no * 23
                        no = no + 1
                    End If

                Case Else

                    If blinkNo = 0 Then
                        r1 = New Rectangle(x, 0, 23, 23)
                        g.FillRectangle(b, r1)
                    End If
            End Select

            timeCount = timeCount + 1
            timeCount2 = timeCount2 + 0.5

        End If

        ' The outline is redrawn because FillRectangle on r1 covers the border.
        g.DrawRectangle(a, r1) '四角を書く

        byouAmari = timeCount2 Mod 1

        If byouAmari = 0 Then

            Label3.Text = (selectTime - timeCount2).ToString()

            timeBackWard()

        End If

        Return bmp
    End Function

#End Region

#Region " MakeBitmapRectFirst(color) "

    ''' <summary>
    ''' Builds the starting rectangle bar: a 221 x 24 bitmap filled with selectColor and divided
    ''' into twenty 11 x 23 cells. rectBmp and rectGraphic keep it for MakeBitmapRect. The local
    ''' p_no hides the field, as in MakeBitmapCircleFirst.
    ''' </summary>
    Public Function MakeBitmapRectFirst(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap
        Dim p_no As Integer
        PictureBox3.Refresh()

        rectBmp = New System.Drawing.Bitmap(11 * 20 + 1, 24)

        Dim r_e As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black) ' ボーダーの色 

        ' System.Drawing.Graphics オブジェクトを作成する。
        rectGraphic = System.Drawing.Graphics.FromImage(rectBmp)

        With rectGraphic

            .FillRectangle(New SolidBrush(selectColor), 0, 0, 11 * 20, 23)

        End With

        b = New SolidBrush(Color.White)

        For p_no = 0 To 19
            r_r1 = New Rectangle(0 + p_no * 11, 0, 11, 23)

            rectGraphic.DrawRectangle(r_e, r_r1) '外郭線

        Next

        Return rectBmp
    End Function

#End Region

#Region " MakeBitmapRect(color) "

    Public Function MakeBitmapRect(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap

        b = New SolidBrush(Color.White)
        c = New SolidBrush(selectColor)

        Dim v_no As Integer
        Dim Amari As Integer

        Dim a As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black) ' ボーダーの色 

        Dim TimerCount As Integer = Integer.Parse(ComboBox1.Text)

        secondInterval = TimerCount * 60 * 1000 'ミリ秒で変換

        ' The bar has twenty cells, so the divisor is 20. 3 minutes gives CInt(180000 / 20) * 1000
        ' = 9000000 and byou2 = 9 seconds per cell; 1 minute gives 3.
        byou = CInt(secondInterval / 20) * 1000

        byou2 = CInt(byou / 1000 / 1000)

        If (timeCount > (secondInterval / 1000)) And (timeCount2 > (secondInterval / 1000)) Then

            myTimer.Enabled = False
            r_no = 0

            v_no = 0
            Amari = 0

            Image_checkNo = 0

            VariableClear()

            myTimer.Dispose()

        Else

            ' Same flash-and-advance pattern as the other shapes, moving x in steps of 11 with
            ' r_no, which go() resets before each run.
            v_no = timeCount Mod 2
            Amari = timeCount2 Mod byou2

            Select Case v_no
                Case 0
                    r_r1 = New Rectangle(x, 0, 11, 23)

                    If blinkNo = 0 Then
                        rectGraphic.FillRectangle(c, r_r1)
                    End If

                    If Amari = 0 Then
                        rectGraphic.FillRectangle(b, r_r1)

                        x = 0 + r_no * 11
                        r_no = r_no + 1
                    End If

                Case Else

                    If blinkNo = 0 Then
                        r_r1 = New Rectangle(x, 0, 11, 23)
                        rectGraphic.FillRectangle(b, r_r1)
                    End If

            End Select

            timeCount = timeCount + 1
            timeCount2 = timeCount2 + 0.5

        End If

        rectGraphic.DrawRectangle(a, r_r1) '外郭線

        byouAmari = timeCount2 Mod 1

        If byouAmari = 0 Then


            Label3.Text = (selectTime - timeCount2).ToString()

            timeBackWard()

        End If

        Return rectBmp

    End Function

#End Region

#Region " MakeColorProgressFirst(color) "

    ''' <summary>
    ''' Builds the starting colour bar: a 183 x 24 bitmap with a 182 x 23 block of selectColor
    ''' inside a black outline. colorg keeps it for MakeColorProgress to draw on.
    ''' </summary>
    Public Function MakeColorProgressFirst(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap
        PictureBox3.Refresh()

        ' System.Drawing.Bitmap オブジェクトを作成する。
        bmp = New System.Drawing.Bitmap(183, 24)

        Dim a As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black) ' ボーダーの色 

        ' System.Drawing.Graphics オブジェクトを作成する。
        colorg = System.Drawing.Graphics.FromImage(bmp)

        With colorg

            .FillRectangle(New SolidBrush(selectColor), 0, 0, 182, 23)

        End With

        b = New SolidBrush(Color.White)

        r1 = New Rectangle(0, 0, 182, 23)

        colorg.DrawRectangle(a, r1) '外郭線

        Return bmp

    End Function

#End Region

#Region " MakeColorProgress(color) "

    ''' <summary>
    ''' Advances the colour bar by whitening 3-pixel columns from the left. blinkNo is never read
    ''' here, so this shape does not flash.
    ''' </summary>
    Public Function MakeColorProgress(ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap

        b = New SolidBrush(Color.White)
        c = New SolidBrush(selectColor)

        Dim TimerCount As Integer
        ' The border pen is white, so the rectangle redrawn after each tick is white.
        Dim a As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.White) ' ボーダーの色 

        TimerCount = Integer.Parse(ComboBox1.Text)

        secondInterval = TimerCount * 60 * 1000 'ミリ秒で変換

        byou = CInt(secondInterval / 10) * 1000

        byou2 = CInt(byou / 1000 / 1000)

        If (timeCount > (secondInterval / 1000)) And (timeCount2 > (secondInterval / 1000)) Then

            myTimer.Enabled = False
            p_no = 0

            Image_checkNo = 0

            VariableClear()

            myTimer.Dispose()

        Else

            barPix = 3

            ' A column is whitened every TimerCount seconds, which gives 60 columns for any run
            ' length. For 3 minutes that is a column every 3 s over 180 s, and 60 x 3 = 180 pixels
            ' of the 182-pixel bar. Half-second values of timeCount2 never pass this test because
            ' their remainder is not zero.
            If (timeCount2 Mod TimerCount) = 0 Then

                ' The column starts at x + 1 with a height of 21 so it sits inside the outline. x
                ' then becomes p_no * 3, so the first two steps both land at pixel 1 and each
                ' later step moves 3 pixels.
                r1 = New Rectangle(x + 1, 1, barPix, 21)

                colorg.FillRectangle(b, r1)

                x = 0 + p_no * barPix
                p_no = p_no + 1

            End If

            timeCount = timeCount + 1
            timeCount2 = timeCount2 + 0.5

        End If

        colorg.DrawRectangle(a, r1)

        byouAmari = timeCount2 Mod 1

        If byouAmari = 0 Then
            Label3.Text = (selectTime - timeCount2).ToString()

            timeBackWard()

        End If

        Return bmp
    End Function

#End Region

#Region "go()"

    ''' <summary>
    ''' Starts a run from the current combo box choices. It sets the run length, resets the cell
    ''' indexes and starts myTimer at 500 ms. It then attaches the Tick handler for the chosen shape
    ''' and shows that shape's first bitmap. For any other shape text it returns without drawing.
    ''' </summary>
    Public Sub go()

        ComboBox_VisibleTrue()

        'comboBox3（色の選択）が空の場合は、強制で色は赤
        If ComboBox3.Text = String.Empty Then
            selectColor = Color.Red
        End If

        ComboBox_VisibleFalse()

        Label1.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        Label7.Visible = False

        '3分に該当する時間は180（秒）。以下これと同じ
        Select Case ComboBox1.Text

            ' Each choice is minutes times 60. Any other text gives Nothing, which is 0 for an
            ' Integer, so Label3 starts at 0.
            Case "1" : selectTime = 60
            Case "2" : selectTime = 120
            Case "3" : selectTime = 180
            Case "4" : selectTime = 240
            Case "5" : selectTime = 300
            Case "6" : selectTime = 360
            Case "7" : selectTime = 420
            Case "8" : selectTime = 480
            Case "9" : selectTime = 540
            Case "10" : selectTime = 600
            Case "11" : selectTime = 660
            Case "12" : selectTime = 720
            Case "13" : selectTime = 780
            Case "14" : selectTime = 840
            Case "15" : selectTime = 900
            Case "16" : selectTime = 960
            Case "17" : selectTime = 1020
            Case "18" : selectTime = 1080
            Case "19" : selectTime = 1140
            Case "20" : selectTime = 1200
            Case "25" : selectTime = 1500
            Case "30" : selectTime = 1800
            Case "35" : selectTime = 2100
            Case "40" : selectTime = 2400
            Case "45" : selectTime = 2700
            Case "50" : selectTime = 3000
            Case "55" : selectTime = 3300
            Case "60" : selectTime = 3600
            Case Else : selectTime = Nothing
        End Select

        Label3.Text = selectTime.ToString()

        '指定した秒数にて文字の色を変える時に利用
        no = 0
        ' x is reset only in Form2_Load and ValueSetting, and the tick counters are reset there
        ' and in VariableClear.
        r_no = 0
        c_no = 0

        Label3.Text = selectTime.ToString()

        ' The 500 ms interval is why each tick adds 0.5 to timeCount2.
        myTimer.Interval = 500
        myTimer.Enabled = True

        '円なのか四角なのかをチェック
        Select Case ComboBox2.Text

            Case "円"

                PictureBox3.Visible = True
                ' check tells ValueSetting which Graphics to dispose when the settings reopen.
                check = 1
                PictureBox3.Location = New Point(8, 304 - 14)
                AddHandler myTimer.Tick, AddressOf Timer1_TickCircle
                ' Enabling the timer before building the bitmap does no harm, because a Forms
                ' timer ticks on the UI thread. No tick runs until go returns and circleGraphic
                ' exists.
                PictureBox3.Image = MakeBitmapCircleFirst(PictureBox1.Width, PictureBox1.Height)

            Case "四角"

                PictureBox3.Visible = True
                check = 2
                PictureBox3.Location = New Point(5, 304 - 14)

                AddHandler myTimer.Tick, AddressOf Timer1_Tick
                PictureBox3.Image = MakeBitmapSquareFirst(PictureBox1.Width, PictureBox1.Height)

            Case "長方"

                PictureBox3.Visible = True
                check = 3
                PictureBox3.Location = New Point(9, 304 - 14)

                AddHandler myTimer.Tick, AddressOf Timer1_TickRect
                PictureBox3.Image = MakeBitmapRectFirst(PictureBox1.Width, PictureBox1.Height)


            Case "色棒"

                PictureBox3.Visible = True
                check = 5
                PictureBox3.Location = New Point(27, 304 - 14)

                AddHandler myTimer.Tick, AddressOf Timer1_ColorProgress
                PictureBox3.Image = MakeColorProgressFirst(PictureBox1.Width, PictureBox1.Height)

            Case Else
                Exit Sub

        End Select

    End Sub

#End Region

#Region " Timer(sec) "

#Region " Timer1_Tick(四角)"

    ''' <summary>
    ''' Square tick handler. All four tick handlers are wired to Timer1.Tick and also added to
    ''' myTimer.Tick. Each checks ComboBox2.Text, so only the chosen shape's drawing runs, and each
    ''' writes the run length as m:00 into Label2.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Select Case ComboBox2.Text

            Case "四角"
                PictureBox3.Image = MakeBitmapSquare(PictureBox1.Width, PictureBox1.Height)

        End Select

        Label2.Text = ComboBox1.Text + ":" + "00"

    End Sub

#End Region

#Region " Timer1_TickCircle(円)"

    ''' <summary>
    ''' Circle tick handler, and the only place timeNo is incremented.
    ''' </summary>
    Private Sub Timer1_TickCircle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Select Case ComboBox2.Text

            Case "円"

                PictureBox3.Image = MakeBitmapCircle(PictureBox1.Width, PictureBox1.Height)

            Case Else
                Exit Select

        End Select

        timeNo = timeNo + 1

        Label2.Text = ComboBox1.Text + ":" + "00"

    End Sub

#End Region

#Region " Timer1_TickRect(長方)"

    ''' <summary>
    ''' Rectangle tick handler; it draws only when ComboBox2 shows 長方.
    ''' </summary>
    Private Sub Timer1_TickRect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Select Case ComboBox2.Text

            Case "長方"
                PictureBox3.Image = MakeBitmapRect(PictureBox1.Width, PictureBox1.Height)

        End Select

        Label2.Text = ComboBox1.Text + ":" + "00"

    End Sub

#End Region

#Region " Timer1_ColorProgress(棒)"

    ''' <summary>
    ''' Colour bar tick handler; it draws only when ComboBox2 shows 色棒.
    ''' </summary>
    Private Sub Timer1_ColorProgress(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Select Case ComboBox2.Text
            Case "色棒"
                PictureBox3.Image = MakeColorProgress(PictureBox1.Width, PictureBox1.Height)

        End Select

        Label2.Text = ComboBox1.Text + ":" + "00"
    End Sub

#End Region

#End Region

#Region " ComboBox3_SelectedIndexChanged(選択した色を設定) "

    ''' <summary>
    ''' Maps the colour choice to selectColor. Any other text keeps the previous colour, and go()
    ''' forces red only when the text is empty.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        Select Case ComboBox3.Text

            Case "赤"
                selectColor = Color.Red
            Case "青"
                selectColor = Color.Blue
            Case "黒"
                selectColor = Color.Black
        End Select


    End Sub

#End Region

#Region " Button3_Click(設定) "

    ''' <summary>
    ''' Settings button: disables Panel2, hides the running display and its buttons, then lets
    ''' ValueSetting reopen the choices.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Panel2.Enabled = False

        PanelButtonNo = 0

        PictureBox3.Visible = False
        Label2.Visible = False
        Label6.Visible = False

        Button2.Visible = False
        Button3.Visible = False
        Button5.Visible = False

        '設定
        ValueSetting()

    End Sub

#End Region

#Region "ValueSetting"

    ''' <summary>
    ''' Tears down the current run when Button3 reads 設定. It shows the choice controls, disposes the
    ''' timer and the Graphics of the shape recorded in check, zeroes the counters and x, and
    ''' creates a fresh timer for the next go(). r_no and p_no are reset in go() and
    ''' PictureBox1_Click instead.
    ''' </summary>
    Public Sub ValueSetting()

        '設定ボタンを押すと0に変わり、処理終了時と設定ボタンを押した時2行目のif文に使われる。
        Image_checkNo = 0

        Button4.Visible = False
        ' PictureBox1 is enabled again so that a click can start the next run.
        PictureBox1.Enabled = True

        Select Case Button3.Text
            Case "設定"
                ComboBox_VisibleTrue()
                Button2.Enabled = False
                Label1.Visible = True
                Label4.Visible = True
                Label5.Visible = True
                Label7.Visible = True

                myTimer.Dispose()

                If check = 2 Then
                    g.Dispose()
                End If

                If check = 1 Then
                    circleGraphic.Dispose()
                End If

                If check = 3 Then
                    rectGraphic.Dispose()
                End If

                If check = 5 Then
                    colorg.Dispose()
                End If

                timeCount = 0
                timeCount2 = 0.0

                byou = 0
                byou2 = 0

                timeCount = 0
                timeCount2 = 0.0

                no = 0
                c_no = 0

                x = 0

                ' The new Timer starts with no Tick handlers, and go() adds the one for the next
                ' shape.
                myTimer = New System.Windows.Forms.Timer
            Case Else
                Exit Sub
        End Select

    End Sub

#End Region

#Region " ComboBox2_SelectedIndexChanged(円を選択した場合はcomboBox4表示 ) "

    ''' <summary>
    ''' The colour bar ignores blinking, so choosing 色棒 selects ComboBox4's second item and locks
    ''' it. Any other shape resets ComboBox4 to its first item and enables it again.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        Select Case ComboBox2.Text

            Case "色棒"
                'ComboBox4(blink)は利用できない
                ComboBox4.SelectedIndex = 1
                ComboBox4.Enabled = False

            Case Else

                ComboBox4.SelectedIndex = 0
                ComboBox3.Enabled = True
                ComboBox4.Enabled = True

        End Select

    End Sub

#End Region

#Region " GoingGo "

    Public Sub GoingGo()

        go()

    End Sub

#End Region

#Region " ComboBox4_SelectedIndexChanged(选择的点灭 ) "

    ''' <summary>
    ''' Only the text あり turns blinking on (blinkNo 0); every other item turns it off.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        If ComboBox4.Text = "あり" Then
            blinkNo = 0
        Else
            blinkNo = 1
        End If

    End Sub

#End Region

#Region " Button2_Click(再開) "

    ''' <summary>
    ''' Resume: shows the progress and time again and restarts myTimer, which carries on from the
    ''' counters kept during the pause. Button_VisibleFalse below hides Button1, 2, 3 and 5 again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        btn4Check = 2525 'panel2のenabledを有効にするため

        'label2,6（時間が流れる数字）の再表示
        'PictureBox3も隠れてるため再表示（条件や時間のバーグラフ）

        Label2.Visible = True
        Label6.Visible = True
        PictureBox3.Visible = True

        myTimer.Enabled = True

        Button2.Enabled = True
        Button2.Visible = True
        Button4.Visible = False
        Button3.Enabled = True

        '再開ボタンを表示する時は全ての関連ボタンを消す
        Button_VisibleFalse()

        ' PanelButtonNo goes back to 0 so the next Panel2 click counts as the first and pauses
        ' again.
        PanelButtonNo = 0

    End Sub

#End Region

#Region " PictureBox1 Click "

    ''' <summary>
    ''' Clicking the picture starts a run. It enables Panel2, captures the four combo indexes, saves
    ''' them to the XML file, locks the picture and calls go().
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        PanelButtonNo = 0

        Panel2.Enabled = True

        Button1.Visible = False
        Button4.Visible = False

        ' The first tick refills Label2, and the first whole second refills Label6.
        Label2.Text = String.Empty
        Label6.Text = String.Empty

        Label2.Visible = True
        Label6.Visible = True
        PictureBox3.Visible = True

        btn4Check = 2525

        myTimer.Enabled = True
        ' The colour bar's column count restarts here, not in go().
        p_no = 0

        selectFun = ComboBox1.SelectedIndex
        selectIro = ComboBox3.SelectedIndex
        selectType = ComboBox2.SelectedIndex
        selectBlink = ComboBox4.SelectedIndex

        'xml値の保存
        XmlValueSave()

        PictureBox1.Enabled = False

        Button_VisibleFalse()
        ComboBox_VisibleFalse()

        GoingGo()

    End Sub

#End Region

#Region " Button4_Click(Complete) "

    ''' <summary>
    ''' Complete button: stops the timer and sets Image_checkNo to 1, so VariableClear opens Form4
    ''' rather than Form5.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        myTimer.Enabled = False

        Image_checkNo = 1

        VariableClear()

    End Sub

#End Region

#Region " Panel2_Click "

    ''' <summary>
    ''' Counts clicks on Panel2 during a run. The first click pauses the timer and shows Button4
    ''' while the progress stays visible. The second also shows Button3, Button2, Button5 and
    ''' Button1, and later clicks only show Button2.
    ''' </summary>
    Private Sub Panel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel2.Click

        If btn4Check = 2525 Then

            PanelButtonNo = PanelButtonNo + 1


            Select Case PanelButtonNo

                Case 1

                    Button4.Visible = True

                    ComboBox_VisibleFalse()
                    LabelVisibleFalse()

                    myTimer.Enabled = False

                    Button2.Visible = False

                    Label2.Visible = True
                    Label6.Visible = True
                    PictureBox3.Visible = True

                Case 2

                    Label2.Visible = True
                    Label6.Visible = True

                    Button3.Visible = True
                    Button2.Visible = True

                    Button2.Enabled = True

                    Button5.Visible = True
                    Button5.Enabled = True
                    Button1.Visible = True

                Case Else

                    Button2.Visible = True

            End Select

        End If


    End Sub

#End Region

#Region " Button_VisibleFalse "

    ''' <summary>
    ''' Button4 is not included here; callers hide it separately.
    ''' </summary>
    Public Sub Button_VisibleFalse()
        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button5.Visible = False
    End Sub

#End Region

#Region " ComboBox_VisibleFalse "

    Public Sub ComboBox_VisibleFalse()

        ComboBox1.Visible = False
        ComboBox2.Visible = False
        ComboBox3.Visible = False
        ComboBox4.Visible = False

    End Sub

#End Region

#Region " ComboBox_VisibleTrue "

    Public Sub ComboBox_VisibleTrue()

        ComboBox1.Visible = True
        ComboBox2.Visible = True
        ComboBox3.Visible = True
        ComboBox4.Visible = True

    End Sub

#End Region

#Region " LabelVisibleFalse "

    Public Sub LabelVisibleFalse()

        Label1.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        Label7.Visible = False

    End Sub

#End Region

#Region " LabelVisibleTrue "

    Public Sub LabelVisibleTrue()

        Label1.Visible = True
        Label4.Visible = True
        Label5.Visible = True
        Label7.Visible = True

    End Sub

#End Region

#Region " XmlValueSave "

    ''' <summary>
    ''' Writes the saved indexes under 全体/情報 as 分, 色, 形 and 点滅 in Shift_JIS, overwriting any earlier
    ''' file. Form2_Load reads the same element names back and parses them as integers.
    ''' XmlTextWriter throws if the folder in the path does not exist.
    ''' </summary>
    Public Sub XmlValueSave()

        Dim xmlWrite As XmlTextWriter = Nothing

        xmlWrite = New XmlTextWriter("\ﾒﾓﾘ ｶｰﾄﾞ\qualalinCard\qualalinValueInfo.xml", System.Text.Encoding.GetEncoding("Shift_JIS"))

        With xmlWrite
            .Formatting = Formatting.Indented
            .Indentation = 3

            ' The declaration is written by hand as a processing instruction so its encoding
            ' attribute names Shift_JIS, matching the writer's encoding.
            .WriteProcessingInstruction("xml", "version='1.0' encoding='Shift_JIS'")

            .WriteStartElement("全体")
            .WriteStartElement("情報")

            .WriteStartElement("分")
            .WriteString(selectFun.ToString)
            .WriteEndElement()
            .WriteStartElement("色")
            .WriteString(selectIro.ToString)
            .WriteEndElement()
            .WriteStartElement("形")
            .WriteString(selectType.ToString)
            .WriteEndElement()
            .WriteStartElement("点滅")
            .WriteString(selectBlink.ToString)
            .WriteEndElement()

            .WriteEndElement()
            .WriteEndElement()

            .Flush()
            .Close()
        End With
    End Sub

#End Region

#Region " form2Close "

    Public Sub form2Close()

        Me.Close()

    End Sub

#End Region

#Region " Form2_Disposed "

    Private Sub Form2_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    End Sub

#End Region

#Region " Button5.Click "

    ''' <summary>
    ''' Opens Form5 after storing the current label times in timeSet and endTime. Unlike
    ''' VariableClear, it leaves the counters unchanged.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Image_checkNo = 0

        timeSet = Label2.Text
        endTime = Label6.Text


        Dim Form5 As Form5
        Form5 = New Form5
        Form5.Show()

    End Sub

#End Region

    Private Sub Panel2_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel2.Disposed

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

    End Sub


End Class
