' Shows a card catalogue read from an XML file as pages of six pictures with captions in Panel1,
' and lets the user page through it and pick a card. Paging state lives in shared Module1 fields.
' Load and the paging methods set ImageNo and PageNo, and ImageShowGo reads them, with allNo,
' beginNo and lastNo, to build each page. Previous and Next are reached from the arrow keys and
' from Panel2, Panel3 and their labels, and they dispose the shown page before drawing the next. A
' card click stores the choice in Module1 and in qualalinInfo.xml, closes this form and opens
' Form2; Button3 opens Form3 instead.
Imports System
Imports System.Xml
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Private xReader As XmlTextReader
    Private imageArray, altArray, sortArray As ArrayList
    Private no, myX, myY As Integer, nowPage As Integer = 1, imageCount As Integer = 6
    Private pageCount As Integer = 0, picNo As String, maxImage As Integer = 114
    Private selectImageName As String
    Private dummyPageNo As Integer
    Private mImage As Image
    Private Const card_selectWav As String = "\ﾒﾓﾘ ｶｰﾄﾞ\QualalinSound\select.wav" '対象のファイル

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized                                      'フォームを最大化
        Module1.ImageNo = 0                                                             'イメージの画像番号を初期化
        xReader = New XmlTextReader("\ﾒﾓﾘ ｶｰﾄﾞ\qualalinCard\qualalinCard.xml")           'ｶｰﾄﾞのXMLを読み込み
        imageArray = New ArrayList : altArray = New ArrayList
        sortArray = New ArrayList
        ' The four Read calls step past the first four nodes of the file before collection starts,
        ' so the file's opening layout must match that count.
        no = 0 : xReader.Read() : xReader.Read() : xReader.Read() : xReader.Read()
        While xReader.Read()
            ' Every pass appends one value to altArray and one to sortArray, whether or not the
            ' node is an image element; when an attribute move fails, the reader stays put and the
            ' value at that position is added.
            xReader.MoveToFirstAttribute()
            altArray.Add(xReader.Value)
            xReader.MoveToNextAttribute()
            sortArray.Add(xReader.Value)
            ' IsStartElement first moves from an attribute back to its element; ReadElementString
            ' then returns the element's text and moves past its end tag, so only image elements
            ' add file names.
            If xReader.IsStartElement("image") = True Then
                imageArray.Add(xReader.ReadElementString())
            End If
        End While
        ' VB's / gives a Double, which is rounded to even when stored in this Integer: 114 images
        ' give 19 pages, 20 give 3 (3.33), 21 give 4 (3.5) and 15 give 2 (2.5).
        pageCount = imageArray.Count / imageCount                                       '全ページ数をセット
        xReader.Close()                                                                 'リーダーを閉じる
        ' allNo is 1 after a card was clicked, so reopening this form resumes at that card.
        If Module1.allNo = 1 Then
            Module1.ImageNo = Module1.selectedImageNo                                   'イメージの画像番号にTOP選択時の画像№をセット
        End If
        ' For ImageNo 12 this is 12/6+1 = 3, but an ImageNo that is not a multiple of six, such as
        ' 9, gives a fractional 2.5 before it is stored in PageNo.
        Module1.PageNo = Module1.ImageNo / imageCount + 1                               '現在のページ№をセット
        Label1.Text = Module1.PageNo & "/" & pageCount                                  '現在のページ№をセット
        ImageShowGo()
    End Sub

    ''' <summary>
    ''' A negative ImageNo draws nothing. The bounds beginNo and lastNo only decide how many boxes
    ''' are made, and ImageNo decides which cards appear, because each box uses index no-1+ImageNo.
    ''' </summary>
    Sub ImageShowGo()
        no = 0
        If Module1.ImageNo < 0 Then
        Else
            ' After a selection, the saved range and image are restored. Otherwise the range
            ' follows PageNo, so page 3 gives beginNo 12 and lastNo 17, and allNo is reset to 0 so
            ' that later calls page normally.
            If Module1.allNo = 1 Then                                                            'TOP選択時
                Module1.beginNo = Module1.begin
                Module1.lastNo = Module1.last
                Module1.ImageNo = Module1.selectedImageNo
            Else
                Module1.beginNo = Module1.PageNo * imageCount - imageCount                                     '開始番号にページ対応番号をセット
                Module1.lastNo = Module1.PageNo * imageCount - 1                                              '終了番号にページ対応番号をセット
                Module1.allNo = 0
            End If

            ' Wraps to the first page when fewer than six cards remain after ImageNo. With 114
            ' images, Next from 108 makes ImageNo 114, which exceeds 108, so the view returns to
            ' cards 0 to 5 on page 1.
            If Module1.ImageNo > imageArray.Count - imageCount Then                             '最後のイメージ+６番号を越えたら
                Module1.beginNo = 0
                Module1.lastNo = imageCount - 1
                Module1.ImageNo = 0
                Module1.PageNo = 1
            End If

            ' Runs lastNo-beginNo+1 times, and the Case Else exit caps the page at six boxes even
            ' if the saved range is wider.
            For i As Integer = Module1.beginNo To Module1.lastNo
                no = no + 1
                ' no picks a slot in a two-column, three-row grid, filled left to right and then
                ' top to bottom, with columns 98 pixels apart and rows 87 pixels apart.
                Select Case no
                    Case 1
                        myX = 0 : myY = 0
                    Case 2
                        myX = 98 : myY = 0
                    Case 3
                        myX = 0 : myY = 87
                    Case 4
                        myX = 98 : myY = 87
                    Case 5
                        myX = 0 : myY = 174
                    Case 6
                        myX = 98 : myY = 174
                    Case Else
                        Exit For
                End Select
                ' Each box sits 28 pixels right of its slot and 1 pixel below it. Its 110-wide
                ' caption starts 22 pixels further left and 71 pixels lower, which puts it just
                ' under the 70-pixel box and roughly centred.
                Dim myPlusY As Integer = 1
                Dim myPlusX As Integer = 28
                ' The image, the caption and the PictureBox's Text all use index no-1+ImageNo, so a
                ' click opens the card shown.
                mImage = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\image70\" & imageArray(no - 1 + Module1.ImageNo).ToString())
                Module1.selectedImageNo = Module1.ImageNo                                                                         'TOPに戻った時に表示する画像№をセット
                Module1.allNo = 0                                                                                                 'TOPに戻った時に表示するページをセット

                Dim pic As New PictureBox
                With pic
                    ' The box's Text carries the catalogue index as a string, and Picture_Click
                    ' parses it back, so it must stay a plain integer.
                    .Text = (no - 1 + Module1.ImageNo).ToString()
                    .Width = 70
                    .Height = 70
                    .Location = New Point(myX + myPlusX, myY + myPlusY)
                    .Image = mImage
                End With

                Dim alt As New Label
                With alt
                    .Font = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular)
                    .Size = New Size(110, 16)
                    .TextAlign = ContentAlignment.TopCenter
                    .ForeColor = Color.Black
                    .Text = altArray(no - 1 + Module1.ImageNo)
                    .Location = New Point(myX + myPlusX - 22, myY + myPlusY + 71)
                End With

                AddHandler pic.Click, AddressOf Picture_Click

                With Panel1
                    .Controls.Add(pic) '写真をパネルに入れる
                    .Controls.Add(alt) 'ALTをパネルに入れる
                End With
            Next
            Label1.Text = Module1.PageNo & "/" & pageCount
        End If
    End Sub

    ''' <summary>
    ''' Plays the sound, saves the chosen card to qualalinInfo.xml and opens Form2.
    ''' </summary>
    Private Sub Picture_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' The asynchronous call lets the sound keep playing while this form closes and Form2
        ' opens.
        Dim card_selectWav_Parts As New CardSelectSound
        card_selectWav_Parts.Owari_Play(card_selectWav)          '効果音を鳴らす

        Module1.formNo = 2                                                                                'Form2で表示するXMLを選択するために使用
        Dim pic As PictureBox = CType(sender, PictureBox)
        picNo = pic.Text                                                                                  '画像番号をセット
        pic.BackColor = Color.Red                                                                         '選択した画像の背景色を「赤」にする
        ' pic.Text holds the catalogue index of the card shown.
        Dim picIndex As Integer = Integer.Parse(picNo)
        selectImageName = imageArray(picIndex)                                                            '選択した画像ファイル名をセット
        Module1.selectTitle = altArray(picIndex)
        Module1.showImage = selectImageName
        ' Saving the current range together with allNo = 1 lets ImageShowGo restore the same page
        ' the next time this form opens.
        Module1.begin = Module1.beginNo
        Module1.last = Module1.lastNo
        Module1.allNo = 1
        '=========================================================================================================================
        'XMLの操作(.Net)
        '同じ名前のXMLが存在すると上書きされる
        'XMLを作成後、タグの属性を追加する場合は属性無のタグを作成後、Close()してから属性有のタグを上書きすること
        Dim WriteXML As System.Xml.XmlTextWriter = Nothing
        ' The file is encoded as Shift_JIS to match the encoding named in the declaration written
        ' below.
        WriteXML = New System.Xml.XmlTextWriter("\ﾒﾓﾘ ｶｰﾄﾞ\qualalinInfo.xml", System.Text.Encoding.GetEncoding("Shift_JIS"))
        With WriteXML                   'XMLデータの設定
            .Formatting = Formatting.Indented 'Xmlの体裁
            .Indentation = 3            'Xmlのインデント
            '***********************************************************************************
            'XMLヘッダーを記述
            .WriteProcessingInstruction("xml", "version='1.0' encoding='Shift_JIS'")    'XmlヘッダーとVerと文字コード
            '***********************************************************************************
            '開始タグを記述
            .WriteStartElement("全体")
            ' The single 情報 record holds the file name, the caption, selectedImageNo under ページ (an
            ' image index), and the start and end numbers of the page.
            .WriteStartElement("情報")
            .WriteStartElement("画像名")
            .WriteString(Module1.showImage)
            .WriteEndElement()
            .WriteStartElement("タイトル")
            .WriteString(Module1.selectTitle)
            .WriteEndElement()
            .WriteStartElement("ページ")
            .WriteString(Module1.selectedImageNo)
            .WriteEndElement()
            .WriteStartElement("開始")
            .WriteString(Module1.beginNo)
            .WriteEndElement()
            .WriteStartElement("最終")
            .WriteString(Module1.lastNo)
            .WriteEndElement()
            '終了タグを記述
            .WriteEndElement()          ' </情報> タグを記述
            .WriteEndElement()          ' </全体> タグを記述
            '記述した情報をファイルに書き込む
            .Flush()
            ' Close finishes the document and releases the file, so another reader can open it.
            .Close()   'これを忘れるとうまく行かないかも...
        End With
        WriteXML = Nothing
        '=========================================================================================================================
        Module1.readImage = String.Empty
        Module1.readTitle = String.Empty
        Module1.topSelectCheck = 0
        form1Close()
        Dim openShowImage As New Form2()
        openShowImage.Show()

    End Sub

    ''' <summary>
    ''' Disposes the shown page's boxes, labels and pictures, so the next page's boxes do not stack
    ''' on them.
    ''' </summary>
    Sub DisposePage()
        ' The loop walks backwards because disposing a control removes it from Panel1.Controls,
        ' which would shift the indexes of the controls not yet visited.
        For i As Integer = Panel1.Controls.Count - 1 To 0 Step -1
            ' A PictureBox does not dispose its Image, and a Bitmap loaded from a file keeps that
            ' file open, so each picture is disposed explicitly before its box.
            If TypeOf Panel1.Controls(i) Is PictureBox Then CType(Panel1.Controls(i), PictureBox).Image.Dispose()
            Panel1.Controls(i).Dispose()
        Next
    End Sub

    Sub NextButton()
        Module1.ImageNo = Module1.ImageNo + imageCount
        DisposePage()
        Panel1.Controls.Clear()
        ' The new start over six, plus one: ImageNo 12 gives (12+6)/6 = 3. Past the last page,
        ' ImageShowGo wraps back to page 1.
        Module1.PageNo = (Module1.ImageNo + imageCount) / imageCount                         '現在のページ№をセット
        Module1.allNo = 0                                                           'TOP⇔ImageShowGoの判別
        ImageShowGo()
    End Sub

    Sub PreviousButton()
        ' From the first page (a start below 6), Previous jumps to Count-6 rather than to the start
        ' of the last page. With 114 images that is 108 (page 19), with 20 it is 14.
        If Module1.ImageNo < imageCount Then
            Module1.ImageNo = imageArray.Count - imageCount
        Else
            Module1.ImageNo = Module1.ImageNo - imageCount
        End If
        DisposePage()
        Panel1.Controls.Clear()
        Module1.PageNo = Module1.ImageNo / imageCount + 1                               '現在のページ№をセット
        Module1.allNo = 0
        ImageShowGo()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click

        Module1.topBackNo = 2525                                              'TOPに戻る時に使う（信号の意味：2525）
        Module1.topSelectCheck = 0                                               'TOPが選択された時に使う（何もしていない状態は0）
        Module1.formNo = 1
        form1Close()
        Dim openTop As New Form3()
        openTop.Show()

    End Sub

    ''' <summary>
    ''' Left pages back and Right pages forward; Up and Down are caught but do nothing.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode                           'キーコードを調べる
            Case Keys.Left                              '←カーソルのとき

                PreviousButton()

            Case Keys.Right                             '→カーソルのとき

                NextButton()

            Case Keys.Up                                '↑カーソルのとき

            Case Keys.Down                              '↓カーソルのとき

        End Select
    End Sub

    Sub form1Close()
        Me.Close()
    End Sub

    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    End Sub

    ''' <summary>
    ''' Panel2 and its label both page back, so the whole button area responds; Panel3 and Label3
    ''' page forward in the same way.
    ''' </summary>
    Private Sub Panel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.Click, Label2.Click
        PreviousButton()
    End Sub

    Private Sub Panel3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Click, Label3.Click
        NextButton()
    End Sub

    ''' <summary>
    ''' While the left button is held on the back area, Panel2 turns grey, and MouseUp restores
    ''' Gainsboro. A press on Label2 recolours Panel2, not the label, and Panel3 and Label3 behave
    ''' the same way below.
    ''' </summary>
    Private Sub Panel2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseDown, Label2.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Panel2.BackColor = Color.Gray
        End Select
    End Sub

    Private Sub Panel2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseUp, Label2.MouseUp
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Panel2.BackColor = Color.Gainsboro
        End Select
    End Sub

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

    Private Sub Panel1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.GotFocus

    End Sub
End Class
