''' <summary>
''' Waiting screen opened from the menu's timer button, which shows Form1 once its progress bar
''' fills. Form1 is created during Load, before the timer starts. Each 20 ms Tick adds one to the
''' bar, and the tick that finds it full stops the timer, closes this screen and shows that Form1.
''' </summary>
Public Class waiting

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private myTimer As Timer
    Private myForm1 As Form1
    Private Sub waiting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WindowState = FormWindowState.Maximized
        myForm1 = New Form1()

        PictureBox1.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\waiting.gif")

        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 50
        myTimer = New Timer()
        'イベントハンドラの追加
        AddHandler myTimer.Tick, AddressOf Me.Timer1_Tick

        'タイマーの間隔を20ミリ秒に設定する
        myTimer.Interval = 20
        '動作開始
        myTimer.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' With a maximum of 50, Form1 appears on the 51st tick, about one second at the earliest.
        If ProgressBar1.Value < ProgressBar1.Maximum Then
            ProgressBar1.Value += 1
        Else
            myTimer.Enabled = False
            myTimer.Dispose()
            waitingClose()
            myForm1.Show()

        End If
    End Sub

    Public Sub waitingClose()
        PictureBox1.Image.Dispose()
        Me.Close() '自分を閉じる
    End Sub

    Private Sub waiting_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    End Sub

    Private Sub Label1_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.ParentChanged

    End Sub
End Class
