Imports System.IO
Imports System.Text

Public Class CardSelectTests
    ''' <summary>
    ''' Each pick writes this file. The pick test deletes it first, so the Shift_JIS text read back
    ''' can only come from that pick.
    ''' </summary>
    Private Const InfoFile As String = "\Program Files\data\qualalinInfo.xml"

    Private Shared Function Start() As CardSelect.Form1
        Dim form As New CardSelect.Form1()
        form.Show()
        Return form
    End Function

    Private Shared Function Page(form As CardSelect.Form1) As String
        ' Gives the page label, a space, then the captions of the labels in Panel1 joined by
        ' commas. The paging asserts compare against this string.
        Return Ui.Page(form.Label1, form.Panel1)
    End Function

    <Fact>
    Public Sub StartShowsTheFirstPageOfSixCards()
        Ui.Run(Sub()
                   Dim form = Start()
                   Assert.Equal("1/3 はみがき,きがえ,ごはん,おふろ,トイレ,てあらい", Page(form))
                   ' Every card picture on the page is scaled to 70 pixels wide.
                   Assert.All(form.Panel1.Controls.OfType(Of PictureBox)(), Sub(p) Assert.Equal(70, p.Image.Width))
               End Sub)
    End Sub

    <Fact>
    Public Sub PagingWrapsAsTheCodeSays()
        Ui.Run(Sub()
                   Dim form = Start()
                   ' Panel3 and the Right key both move forward by six cards. A forward step from
                   ' page 3 wraps to 1/3 starting at はみがき.
                   Ui.Tap(form.Panel3)
                   Assert.Equal("2/3 さんぽ,おかたづけ,しゅくだい,どくしょ,おえかき,おんがく", Page(form))
                   Ui.Raise(form, "OnKeyDown", New KeyEventArgs(Keys.Right))
                   Assert.Equal("3/3 テレビ,ゲーム,そうじ,おやつ,ひるね,あそび", Page(form))
                   Ui.Tap(form.Panel3)
                   Assert.StartsWith("1/3 はみがき", Page(form))
                   ' A back step from the first page does not land on the page 3 that forward
                   ' paging shows. It starts at そうじ, two cards later than テレビ. Later back steps go
                   ' six cards at a time: そうじ, then しゅくだい, then ごはん, then そうじ again. The page
                   ' label for each is 3/3, 2/3, 1/3 and 3/3.
                   Ui.Tap(form.Panel2)
                   Assert.Equal("3/3 そうじ,おやつ,ひるね,あそび,うんどう,ねる", Page(form))
                   Ui.Raise(form, "OnKeyDown", New KeyEventArgs(Keys.Left))
                   Assert.StartsWith("2/3 しゅくだい", Page(form))
                   Ui.Tap(form.Panel2)
                   Assert.StartsWith("1/3 ごはん", Page(form))
                   Ui.Tap(form.Panel2)
                   Assert.StartsWith("3/3 そうじ", Page(form))
               End Sub)
    End Sub

    <Fact>
    Public Sub ArrowLabelsPageAndTintLikeTheirPanels()
        Ui.Run(Sub()
                   Dim form = Start()
                   Ui.Tap(form.Label3)
                   Assert.StartsWith("2/3", Page(form))
                   Ui.Tap(form.Label2)
                   Assert.StartsWith("1/3", Page(form))
                   ' The label is raised, but the tint goes to Panel2 behind it. Mouse down sets
                   ' Gray and mouse up restores Gainsboro.
                   Ui.Raise(form.Label2, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   Assert.Equal(Color.Gray, form.Panel2.BackColor)
                   Ui.Raise(form.Label2, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   Assert.Equal(Color.Gainsboro, form.Panel2.BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub PickShowsTheCardAndSavesItInShiftJis()
        Ui.Run(Sub()
                   Dim form = Start()
                   Ui.Tap(form.Panel3)
                   File.Delete(InfoFile)
                   Dim messages As New List(Of String)
                   ' MsgBox blocks inside the tap. The CloseMessages timer still ticks, closes the
                   ' box and records its text. Using disposes that timer once the tap returns.
                   Using Ui.CloseMessages(messages)
                       Ui.Tap(form.Panel1.Controls.OfType(Of PictureBox)().ElementAt(1))
                   End Using
                   Assert.Equal({"画像ファイル名=c08.gif" & vbCrLf & "タイトル名は=おかたづけ"}, messages)
                   Dim saved = File.ReadAllText(InfoFile, Encoding.GetEncoding("Shift_JIS"))
                   Assert.Contains("encoding='Shift_JIS'", saved)
                   ' The second picture on page 2 is the eighth card, so it is saved as c08.gif.
                   ' ページ and 開始 are both 6 and 最終 is 11, which is the first and last index of that
                   ' six-card page.
                   For Each part In {"<画像名>c08.gif<", "<タイトル>おかたづけ<", "<ページ>6<", "<開始>6<", "<最終>11<"}
                       Assert.Contains(part, saved)
                   Next
               End Sub)
    End Sub
End Class
