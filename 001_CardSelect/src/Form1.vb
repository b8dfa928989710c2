''' <summary>
''' Shows a catalog of card images six to a page in a two-by-three grid, and records the card the
''' user taps to an XML file. Form1_Load reads file names and titles from an XML list into parallel
''' ArrayLists, then ImageShowGo builds a PictureBox and caption for each slot on Panel1. Next and
''' previous, reached by arrow keys or the two side panels, shift imageNo by six, clear the panel
''' through DisposePage and rebuild it. imageNo and pageNo must be set before ImageShowGo runs. A
''' picture click finds its card by the index stored in the box's Text and overwrites the info file.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Starts the message loop with a new instance of this form.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化の。
    End Sub

    '情報取得
    Dim imageArray As ArrayList
    Dim altArray As ArrayList
    Dim sortArray As ArrayList
    ''' <summary>
    ''' Counts the slots filled on the current page, 1 to 6, and picks each slot's grid position.
    ''' </summary>
    Dim no As Integer
    Dim myX As Integer
    Dim myY As Integer
    Dim nowPage As Integer = 1
    ''' <summary>
    ''' Cards per page; the grid in ImageShowGo has exactly six slots, so a larger value would still
    ''' fill only six.
    ''' </summary>
    Dim imageCount As Integer = 6
    Dim pageCount As Integer = 0
    Dim picNo As String
    Dim maxImage As Integer = 114
    Dim selectImageName As String
    Dim mImage As Image
    ''' <summary>
    ''' Index in imageArray of the first card on the shown page; paging moves it in steps of
    ''' imageCount.
    ''' </summary>
    Dim imageNo As Integer
    ''' <summary>
    ''' Page number, starting at 1, from which ImageShowGo derives beginNo and lastNo.
    ''' </summary>
    Dim pageNo As Integer = 0
    Dim selectedImageNo As Integer = 0
    Dim beginNo As Integer
    Dim lastNo As Integer
    Dim selectTitle As String
    Dim showImage As String
    Const card_selectWav As String = "\Program Files\QualalinSound\select.wav"

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WindowState = FormWindowState.Maximized
        imageNo = 0
        Dim xr As New Xml.XmlTextReader("\Program Files\image70\qualalinCard.xml")
        xr.XmlResolver = Nothing
        imageArray = New ArrayList
        altArray = New ArrayList
        sortArray = New ArrayList
        no = 0

        ' The first four nodes are passed over before any values are collected.
        xr.Read()
        xr.Read()
        xr.Read()
        xr.Read()
        ' For each further node, the first attribute value goes to altArray and the second to
        ' sortArray, and the text of an image element goes to imageArray. Titles are later read at
        ' the same index as file names.
        While xr.Read
            xr.MoveToFirstAttribute()
            altArray.Add(xr.Value)

            xr.MoveToNextAttribute()
            sortArray.Add(xr.Value)

            If xr.IsStartElement("image") Then
                imageArray.Add(xr.ReadElementString)
            End If
        End While
        ' Assigning to an Integer rounds the quotient: 20 cards give 20 / 6 = 3.33, so 3 pages.
        pageCount = imageArray.Count / imageCount
        xr.Close()
        ' With imageNo at 0 this gives page 1.
        pageNo = (imageNo / imageCount) + 1
        Label1.Text = pageNo & "/" & pageCount
        ImageShowGo()
    End Sub

    ''' <summary>
    ''' Fills Panel1 with up to six cards starting at imageNo. The caller must clear the panel
    ''' first, since controls are only ever added here.
    ''' </summary>
    Sub ImageShowGo()
        no = 0
        If imageNo < 0 Then
            Exit Sub
        End If
        ' Page 2 gives cards 6 to 11. The loop uses this range only to run six times, while each
        ' card's index comes from imageNo.
        beginNo = (pageNo * imageCount) - imageCount
        lastNo = (pageNo * imageCount) - 1
        ' When the page would reach past the last card, the display wraps to page 1. With 20 cards
        ' the limit is 15, so stepping from 12 to 18 shows cards 0 to 5 instead.
        If imageNo >= imageArray.Count - imageCount + 1 Then
            beginNo = 0
            lastNo = imageCount - 1
            imageNo = 0
            pageNo = 1
        End If

        For n As Integer = beginNo To lastNo
            no += 1
            ' Slots fill left then right across three rows, 98 pixels apart horizontally and 87
            ' vertically.
            If no = 1 Then
                myX = 0
                myY = 0
            ElseIf no = 2 Then
                myX = 98
                myY = 0
            ElseIf no = 3 Then
                myX = 0
                myY = 87
            ElseIf no = 4 Then
                myX = 98
                myY = 87
            ElseIf no = 5 Then
                myX = 0
                myY = 174
            ElseIf no = 6 Then
                myX = 98
                myY = 174
            Else
                Exit For
            End If
            Dim myPlusY As Integer = 1
            Dim myPlusX As Integer = 28
            mImage = New Bitmap("\Program Files\image70\" & imageArray(no - 1 + imageNo).ToString)
            selectedImageNo = imageNo
            Dim lab As Label
            lab = New Label
            With lab
                .Font = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular)
                .Size = New Size(110, 16)
                .TextAlign = ContentAlignment.TopCenter
                .ForeColor = Color.Black
                .Text = altArray(no - 1 + imageNo)
                ' The caption starts 22 pixels left of the picture and 71 below its top, just
                ' under the 70-pixel picture.
                .Location = New Point(myX + myPlusX - 22, myY + myPlusY + 71)
            End With

            Dim picBox As New PictureBox
            With picBox
                ' The box's Text carries the card's absolute index, so Picture_Click can find its
                ' file name and title.
                .Text = (no - 1 + imageNo).ToString
                .Width = 70
                .Height = 70
                .Location = New Point(myX + myPlusX, myY + myPlusY)
                .Image = mImage
            End With

            AddHandler picBox.Click, AddressOf Picture_Click

            With Panel1
                .Controls.Add(picBox)
                .Controls.Add(lab)
            End With
        Next
        Label1.Text = pageNo & "/" & pageCount
    End Sub

    Private Sub Picture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim showPic As PictureBox
        showPic = sender
        picNo = showPic.Text
        ' picIndex indexes imageArray and altArray directly, whatever the current page.
        Dim picIndex As Integer = Integer.Parse(picNo)

        selectImageName = imageArray(picIndex)
        selectTitle = altArray(picIndex)

        showImage = selectImageName
        MsgBox("画像ファイル名=" & showImage & ControlChars.CrLf & "タイトル名は=" & selectTitle)
        Dim xmlw As Xml.XmlTextWriter = Nothing
        ' The file is recreated on each click, so it holds only the latest choice, written as
        ' Shift_JIS.
        xmlw = New Xml.XmlTextWriter("\Program Files\data\qualalinInfo.xml", System.Text.Encoding.GetEncoding("Shift_JIS"))
        With xmlw
            .Formatting = Xml.Formatting.Indented
            .Indentation = 3
            .WriteProcessingInstruction("xml", "version='1.0' encoding='Shift_JIS'")
            .WriteStartElement("全体")
            .WriteStartElement("情報")
            .WriteStartElement("画像名")
            .WriteString(showImage)
            .WriteEndElement()
            .WriteStartElement("タイトル")
            .WriteString(selectTitle)
            .WriteEndElement()
            .WriteStartElement("ページ")
            ' The page element receives selectedImageNo, the index of the page's first card,
            ' followed by the range beginNo and lastNo.
            .WriteString(selectedImageNo)
            .WriteEndElement()

            .WriteStartElement("開始")
            .WriteString(beginNo)
            .WriteEndElement()

            .WriteStartElement("最終")
            .WriteString(lastNo)
            .WriteEndElement()

            .WriteEndElement()
            .WriteEndElement()
            .Flush()
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' Disposes the shown page's boxes, labels and pictures, so the next page's boxes do not stack
    ''' on them.
    ''' </summary>
    Sub DisposePage()
        ' Walks backward because disposing a control removes it from Panel1.Controls, which would
        ' shift the later indices of a forward walk.
        For i As Integer = Panel1.Controls.Count - 1 To 0 Step -1
            ' Disposing the image releases the bitmap opened from file for that card.
            If TypeOf Panel1.Controls(i) Is PictureBox Then CType(Panel1.Controls(i), PictureBox).Image.Dispose()
            Panel1.Controls(i).Dispose()
        Next
    End Sub

    Sub NextButton()
        imageNo += imageCount
        DisposePage()
        Panel1.Controls.Clear()
        ' From imageNo 6 this gives (6 + 6) / 6 = 2, though ImageShowGo may still wrap to page 1.
        pageNo = (imageNo + imageCount) / imageCount
        ImageShowGo()
    End Sub

    Sub PreviousButton()
        If imageNo < imageCount Then
            ' Going back from the first page (a start below 6) jumps to the last full page. With 20
            ' cards, imageNo becomes 14, and 14 / 6 + 1 rounds to page 3.
            imageNo = imageArray.Count - imageCount
        Else
            imageNo -= imageCount
        End If
        DisposePage()
        Panel1.Controls.Clear()
        ' From imageNo 6 this gives 6 / 6 + 1 = 2.
        pageNo = (imageNo / imageCount) + 1
        ImageShowGo()
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Right and Left arrows page through the cards; Up, Down and all other keys do nothing.
        Select Case e.KeyCode
            Case Keys.Right
                NextButton()
            Case Keys.Left
                PreviousButton()
            Case Keys.Up
            Case Keys.Down
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Panel2 and its label act as the previous-page button.
    ''' </summary>
    Private Sub Panel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.Click, Label2.Click
        PreviousButton()
    End Sub

    ''' <summary>
    ''' Panel3 and its label act as the next-page button.
    ''' </summary>
    Private Sub Panel3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Click, Label3.Click
        NextButton()
    End Sub

    ''' <summary>
    ''' Panel2 turns gray while the left button is held, whether pressed on the panel or its label.
    ''' </summary>
    Private Sub Panel2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseDown, Label2.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Panel2.BackColor = Color.Gray
        End Select
    End Sub


    ''' <summary>
    ''' Releasing the left button restores Panel2 to Gainsboro, ending the pressed look.
    ''' </summary>
    Private Sub Panel2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseUp, Label2.MouseUp
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Panel2.BackColor = Color.Gainsboro
        End Select
    End Sub

    ''' <summary>
    ''' Gives Panel3 and its label the same pressed feedback as Panel2.
    ''' </summary>
    Private Sub Panel3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseDown, Label3.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Panel3.BackColor = Color.Gray
        End Select
    End Sub

    Private Sub Panel3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseUp, Label3.MouseUp
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Panel3.BackColor = Color.Gainsboro
        End Select
    End Sub

End Class
