Option Strict Off
Option Explicit On 

''' <summary>
''' Shared state for all forms. Values stay set across form switches until another form overwrites
''' them.
''' </summary>
Module Module1
	
	
	'******** ページ ********
	Public PageNo As Integer = 0 'ページ数

	'******** オープニング &  ********
	
	Public begin As Integer 'ページの始まり番号
	Public last As Integer 'ページの終わり番号
	Public beginNo As Integer = 0 '表示する言葉と画像の始まり番号
	Public allNo As Integer = 0 'nameの合計数　※型を指定しないと
	Public lastNo As Integer 'nameのなかで最後の番号
	Public selectedImageNo As Integer '★★　トップの選んだ番号を受け取る画像番号
	Public showImage As String '写真名称
	Public topBackNo As Integer = 0 'トップから何番目を選んでこの画面にきたかを記録
	Public dummyImageNo As Integer 'トップからきたとき一回だけ一番目の番号を記録
	Public dummyPageNo As Integer 'トップからきたとき一回だけページ数を記録
	''' <summary>
	''' Screens set this to 0 when going to the top and to 3434 when going back to choosing.
	''' </summary>
	Public topSelectCheck As Integer = 0 'トップから来た場合１
	Public selectTitle As String '選択状況のタイトル
	
	''' <summary>
	''' Shown as-is in Label3 of the finish screens. Nothing here checks its format.
	''' </summary>
	Public timeSet As String
	Public endTime As String
	
	'******** カード確認＆戻し ********
	Public readImage As String 'カード内の画像を読み込む
	Public readTitle As String '言葉
	Public ImageNo As Integer '★★　これを押したので戻す画像番号（imageNo）
	Public formNo As Integer '★★　form項目を送る番号（form1）

	Public PanelButtonNo As Integer
	'******** 完 ********

End Module
