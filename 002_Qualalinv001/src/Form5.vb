''' <summary>
''' Shows a full-screen finish screen with the chosen image, title, set time and end time from
''' module-wide variables, and starts the finish sound asynchronously. Panel clicks reveal buttons
''' in stages. The first click shows a button that opens Form4. The second shows one button that
''' returns through the waiting form with restored page variables and one that opens Form3. Every
''' button closes this form before opening the next.
''' </summary>
Public Class Form5

    Const owari_name As String = "\ﾒﾓﾘ ｶｰﾄﾞ\QualalinSound\finish.wav" '再生するファイルのパス

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        '写真表示
        Me.PictureBox1.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\image70\" & showImage)
        Me.Label1.Text = selectTitle

        Dim img_hana As Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\image70\owari.gif")


        '音声
        Dim sound As New FinSound()
        sound.Owari_Play(owari_name)

        '開始時間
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
        form5Close()
        Dim myWaiting As New waiting()
        myWaiting.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        form5Close()
        Dim Form3 As New Form3()
        Form3.Show()
    End Sub

    Private panelNo As Integer = 0
    Private Sub Panel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel1.Click

        ' Worked trace: click 1 sets panelNo to 1 and shows Button3, and click 2 shows Button1 and
        ' Button2. Click 3 only resets panelNo to 0, so click 4 starts the cycle again; buttons
        ' already shown are never hidden.
        panelNo += 1

        Select Case panelNo
            Case 1
                Button3.Visible = True
            Case 2
                Button1.Visible = True
                Button2.Visible = True
            Case Else
                panelNo = 0
        End Select

    End Sub

    Public Sub form5Close()
        Me.Close()
    End Sub

    Private Sub Form5_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        form5Close()
        Dim form4 As New Form4()
        form4.Show()
    End Sub
End Class

Public Class FinSound
    Inherits SoundHelpers

    Public Sub Owari_Play(ByVal strFileName As String)
        ' Same call as OmedetouSound, with the finish file path.
        Call PlaySound(strFileName, IntPtr.Zero, _
               PlaySoundFlags.SND_ASYNC Or PlaySoundFlags.SND_FILENAME)

    End Sub

End Class
