Partial Class Form3
    Inherits System.Windows.Forms.Form

    'フォームは Dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 40)
        Me.PictureBox1.Size = New System.Drawing.Size(112, 110)
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(128, 40)
        Me.PictureBox2.Size = New System.Drawing.Size(112, 110)
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(8, 160)
        Me.PictureBox3.Size = New System.Drawing.Size(112, 110)
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(128, 160)
        Me.PictureBox4.Size = New System.Drawing.Size(112, 110)
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(16, 8)
        Me.PictureBox5.Size = New System.Drawing.Size(210, 30)
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(14, 280)
        Me.PictureBox6.Size = New System.Drawing.Size(165, 29)
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(176, 280)
        Me.PictureBox7.Size = New System.Drawing.Size(59, 29)
        '
        'Form3
        '
        Me.ClientSize = New System.Drawing.Size(250, 320)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Text = "メニュー選択"

    End Sub
End Class
