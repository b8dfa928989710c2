''' <summary>
''' Shows a maximized waiting screen with an image and a progress bar, then hands control to a new
''' Form1 once the bar is full. Load sets the bar to run from 0 to 20 and starts a timer. Each Tick
''' adds one, and the first tick that finds the bar full stops and disposes the timer, closes this
''' screen and shows Form1.
''' </summary>
Public Class qualalin_welvira3

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private myTimer As Timer
    Private Sub qualalin_welvira3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        WindowState = FormWindowState.Maximized
        '---ウェイティング画像の設定
        ' New Bitmap throws if this file is missing from the memory card, so the screen stops
        ' loading.
        PictureBox1.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\waiting.gif")

        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 20

        myTimer = New Timer()
        'イベントハンドラの追加
        AddHandler myTimer.Tick, AddressOf Me.Timer1_Tick
        'タイマーの間隔を10ミリ秒に設定する
        myTimer.Interval = 10
        '動作開始
        myTimer.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Twenty steps at 10 ms each means Form1 opens on the 21st tick, about 0.2 s at the
        ' earliest.
        If ProgressBar1.Value < ProgressBar1.Maximum Then
            ProgressBar1.Value += 1
        Else
            Dim myForm1 As New Form1()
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

    Private Sub qualalin_welvira3_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    End Sub

    Private Sub Label1_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.ParentChanged

    End Sub
End Class
