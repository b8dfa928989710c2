Partial Class Form2
#Region "Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Button1.Location = New System.Drawing.Point(8, 264)
        Me.Button1.Size = New System.Drawing.Size(48, 24)
        Me.Button1.Text = "選択"
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.Add("1")
        Me.ComboBox1.Items.Add("2")
        Me.ComboBox1.Items.Add("3")
        Me.ComboBox1.Items.Add("4")
        Me.ComboBox1.Items.Add("5")
        Me.ComboBox1.Items.Add("6")
        Me.ComboBox1.Items.Add("7")
        Me.ComboBox1.Items.Add("8")
        Me.ComboBox1.Items.Add("9")
        Me.ComboBox1.Items.Add("10")
        Me.ComboBox1.Items.Add("15")
        Me.ComboBox1.Items.Add("20")
        Me.ComboBox1.Items.Add("25")
        Me.ComboBox1.Items.Add("30")
        Me.ComboBox1.Items.Add("35")
        Me.ComboBox1.Items.Add("40")
        Me.ComboBox1.Items.Add("45")
        Me.ComboBox1.Items.Add("50")
        Me.ComboBox1.Items.Add("55")
        Me.ComboBox1.Items.Add("60")
        Me.ComboBox1.Location = New System.Drawing.Point(40, 216)
        Me.ComboBox1.Size = New System.Drawing.Size(56, 20)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(96, 224)
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.Text = "分"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(88, 0)
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.Text = "0"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(0, 304)
        Me.PictureBox3.Size = New System.Drawing.Size(232, 26)
        '
        'ComboBox2
        '
        Me.ComboBox2.Items.Add("円")
        Me.ComboBox2.Items.Add("四角")
        Me.ComboBox2.Items.Add("長方")
        Me.ComboBox2.Items.Add("色棒")
        Me.ComboBox2.Location = New System.Drawing.Point(40, 240)
        Me.ComboBox2.Size = New System.Drawing.Size(56, 20)
        '
        'ComboBox3
        '
        Me.ComboBox3.Items.Add("赤")
        Me.ComboBox3.Items.Add("青")
        Me.ComboBox3.Items.Add("黒")
        Me.ComboBox3.Location = New System.Drawing.Point(136, 216)
        Me.ComboBox3.Size = New System.Drawing.Size(48, 20)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(184, 224)
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.Text = "色"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Button3.Location = New System.Drawing.Point(66, 264)
        Me.Button3.Size = New System.Drawing.Size(48, 24)
        Me.Button3.Text = "設定"
        Me.Button3.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(96, 248)
        Me.Label5.Size = New System.Drawing.Size(16, 16)
        Me.Label5.Text = "形"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(145, 0)
        Me.Label6.Size = New System.Drawing.Size(76, 16)
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(184, 248)
        Me.Label7.Size = New System.Drawing.Size(32, 16)
        Me.Label7.Text = "点滅"
        '
        'ComboBox4
        '
        Me.ComboBox4.Items.Add("あり")
        Me.ComboBox4.Items.Add("なし")
        Me.ComboBox4.Location = New System.Drawing.Point(136, 240)
        Me.ComboBox4.Size = New System.Drawing.Size(48, 20)
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Button2.Location = New System.Drawing.Point(124, 264)
        Me.Button2.Size = New System.Drawing.Size(48, 24)
        Me.Button2.Text = "再開"
        Me.Button2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(40, 24)
        Me.PictureBox1.Size = New System.Drawing.Size(160, 160)
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(40, 192)
        Me.Label8.Size = New System.Drawing.Size(160, 18)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("MS UI Gothic", 19.0!, System.Drawing.FontStyle.Bold)
        Me.Button4.Location = New System.Drawing.Point(64, 224)
        Me.Button4.Size = New System.Drawing.Size(112, 32)
        Me.Button4.Text = "できた"
        Me.Button4.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(0, 104)
        Me.Panel2.Size = New System.Drawing.Size(32, 96)
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Button5.Location = New System.Drawing.Point(182, 264)
        Me.Button5.Size = New System.Drawing.Size(48, 24)
        Me.Button5.Text = "終了"
        Me.Button5.Visible = False
        '
        'Form2
        '
        Me.ClientSize = New System.Drawing.Size(242, 336)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "実行中です，お待ちください．．．．．．．．．．"

    End Sub

#End Region

End Class
