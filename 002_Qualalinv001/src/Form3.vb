Imports System.Xml 
Imports System.IO 
''' <summary>
''' Start menu and entry point. It either reopens the last viewed page from qualalinInfo.xml or shows
''' the menu buttons.
''' </summary>
Public Class Form3

    Public Shared Sub Main()
        Application.Run(New Form3)
    End Sub

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private xReader As XmlTextReader = Nothing
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The saved page is restored only when the file exists and topSelectCheck is 3434.
        ' Otherwise the menu buttons are drawn.
        If File.Exists("\ﾒﾓﾘ ｶｰﾄﾞ\qualalinInfo.xml") And topSelectCheck = 3434 Then
            allNo = 1
            xReader = New XmlTextReader("\ﾒﾓﾘ ｶｰﾄﾞ\qualalinInfo.xml")
            ' With no resolver, the reader resolves no external resource such as a DTD.
            xReader.XmlResolver = Nothing
            ' Elements may come in any order. If a name appears twice, the later value overwrites
            ' the earlier one.
            Do While xReader.Read
                If xReader.IsStartElement("画像名") Then
                    readImage = xReader.ReadElementString
                End If

                If xReader.IsStartElement("タイトル") Then
                    readTitle = xReader.ReadElementString
                End If

                If xReader.IsStartElement("ページ") Then
                    ' Integer.Parse throws on empty or non-numeric text, and the exception leaves
                    ' Load before Form2 opens.
                    selectedImageNo = Integer.Parse(xReader.ReadElementString)
                End If

                If xReader.IsStartElement("開始") Then
                    begin = Integer.Parse(xReader.ReadElementString)
                End If

                If xReader.IsStartElement("最終") Then
                    last = Integer.Parse(xReader.ReadElementString)
                End If
            Loop
            ' Closing the reader releases the file on the memory card.
            xReader.Close()
            topClose()
            Dim myForm2 As New Form2()
            myForm2.Show()
        Else
            '問題なし
            WindowState = FormWindowState.Maximized

            '---必要な画像の設定
            'カレンダー
            ' New Bitmap throws if any of these files is missing, so the menu stops loading.
            PictureBox1.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\calendar_off.gif")

            'スケジューラー
            PictureBox2.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\scheduler_off.gif")

            'タイマー
            PictureBox3.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\timer.gif")

            'カード
            PictureBox4.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\card_off.gif")


            PictureBox5.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\qualalin_logo.gif")

            PictureBox6.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\cite.gif")

            PictureBox7.Image = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\welvira.gif")


            '待ち画面に遷移するための画像
            Dim waitingImage As System.Drawing.Image
            waitingImage = New Bitmap("\ﾒﾓﾘ ｶｰﾄﾞ\menu_rough\waiting.gif")
        End If
    End Sub

    ''' <summary>
    ''' The timer button opens the waiting screen, which later shows Form1.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        topClose()
        Dim myWaiting As New waiting()
        myWaiting.Show()
        '----------------
    End Sub
    ''' <summary>
    ''' Closes this menu. The first menu, the one Main runs, is only hidden: closing it would end
    ''' the program.
    ''' </summary>
    Public Sub topClose()
        If Me Is Application.OpenForms(0) Then Me.Hide() Else Me.Close() '自分を閉じる
    End Sub

    Private Sub Form3_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    End Sub
End Class
