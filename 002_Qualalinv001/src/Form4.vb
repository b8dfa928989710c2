' Builds a full-screen congratulation screen. On load it takes a message from an XML file on the
' storage card and shows it with the chosen image, the title, and the set and end times held in
' module-wide variables. It also adds a fireworks picture and starts a sound without waiting for
' it to finish. Clicking the panel reveals two buttons: one restores the page variables and opens
' the waiting form, the other opens Form3, and each closes this form first.
Imports System.Xml

Public Class Form4

    Private message As String
    Const omedetou_name As String = "\ﾒﾓﾘ ｶｰﾄﾞ\QualalinSound\petitrec3.wav" '再生するファイルのパス

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        'XMLを読み込む
        Dim XMLReader As New XmlTextReader("\ﾒﾓﾘ ｶｰﾄﾞ\omedeto.xml")
        'XMLファイルを１行ずつ下に移動しながら読み込む
        While XMLReader.Read()
            'XmlNodeTypeプロパティが「XmlNodeType.Element」(要素)かどうか判断
            If XMLReader.IsStartElement("言葉") = True Then
                ' Each 言葉 element overwrites message, so the last one read is shown; with none,
                ' message stays unset.
                message = XMLReader.ReadElementString()
            End If
        End While
        'XMLReaderを閉じる、ファイルを閉じる
        XMLReader.Close()

        '写真表示
        Me.PictureBox1.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\image70\" & showImage)
        Me.Label1.Text = selectTitle

        'メッセージ
        Label2.Text = message

        '花火
        PictureBox2.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\image70\flower.gif")


        '音声
        Dim sound As New OmedetouSound()
        ' Playback is asynchronous, so loading continues while the sound plays.
        sound.omedetou_Play(omedetou_name)

        'セットした時間
        Label3.Text = timeSet

        '終了時間
        Label4.Text = endTime
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        formNo = 1
        beginNo = begin
        lastNo = last
        PageNo = dummyPageNo
        topSelectCheck = 3434 'フォーム１に行った時にタイトルの文字の変更
        form4Close()
        Dim myWaiting As New waiting()
        myWaiting.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        topSelectCheck = 0
        form4Close()
        Dim Form3 As New Form3()
        Form3.Show()
    End Sub

    Private Sub Panel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel1.Click
        Button1.Visible = True
        Button2.Visible = True
    End Sub

    Public Sub form4Close()
        Me.Close()
    End Sub

    Private Sub Form4_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    End Sub
End Class

Public Class OmedetouSound
    Inherits SoundHelpers
    Public Sub omedetou_Play(ByVal strFileName As String)
        ' SND_FILENAME treats strFileName as a path; no module handle is needed, hence
        ' IntPtr.Zero.
        PlaySound(strFileName, IntPtr.Zero, _
               PlaySoundFlags.SND_ASYNC Or PlaySoundFlags.SND_FILENAME)
    End Sub

End Class
