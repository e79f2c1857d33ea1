''' <summary>
''' Shows one exam domain's result row: a numbered image, the domain title, a correct-out-of-total
''' line and a bar graph of the correct rate. SetData fills every part from a clsStandard in one
''' call after construction. The shared WriteRateGraph sets up a clsBarGraph with fixed colours,
''' texture and digit images before drawing.
''' </summary>
Public Class ucResultStandard

	Public Sub New()

		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.lblLeftLine.BackColor = Color.FromArgb(144, 178, 242)
        Me.lblRightLine.BackColor = Color.FromArgb(144, 178, 242)
    End Sub
	Public Sub SetData(ByRef standard As clsStandard)
		' The rate is read once here and used only for the graph at the end.
		Dim rightRate As Integer = standard.GetRightRate

		' ラベル文字列の調整
		Dim data As clsCommon.Dpi = clsCommon.GetDpi
		Dim dpiRate As Single = data.x / 96
		' The title font shrinks as DPI rises: at 144 DPI dpiRate is 1.5 and the size is 9 / 1.5 =
		' 6 points, while at 120 DPI 9 / 1.25 = 7.2 is rounded by CInt to 7.
		Me.lblTitle.Font = New Font(lblTitle.Font.Name, CInt(9 / dpiRate), FontStyle.Regular, GraphicsUnit.Point, 128)

		' 範囲毎の画像貼付
		picStandardNo.Image = clsCommon.GetImageFromFile(String.Format("img_standard{0}.png", standard.No))

		'カテゴリ名
		lblTitle.Text = standard.Title

		'結果テキスト
		lblResult.Text = String.Format("{0}問中{1}問正答",
										StrConv(String.Format("{0,2}", standard.CaseCount), VbStrConv.Wide),
										StrConv(String.Format("{0,2}", standard.RightCount), VbStrConv.Wide))

		'グラフ描画
		' Counts are padded to two places before conversion to full width, so 5 and 25 line up.
		WriteRateGraph(Me.picRate, rightRate)
	End Sub

	''' <summary>
	''' 正答率のグラフを描く（履歴一覧の行 ucResultExam も使う）
	''' </summary>
	Friend Shared Sub WriteRateGraph(picRate As PictureBox, rate As Integer)
		' A new graph object is made on each call, so no settings carry over between rows.
		Dim bar As New clsBarGraph(picRate)
		bar.BackgroundColor = Color.FromArgb(255, 222, 171)
		bar.GridColor = Color.FromArgb(248, 156, 11)
		bar.BarTexture = clsCommon.GetImageFromFile("bg_graph_large.png")
		' The ten images are listed from img_num0 to img_num9, so each array position matches the
		' digit in its file name.
		bar.SetNumberImageList(New Image() {
										  clsCommon.GetImageFromFile("img_num0.png"),
										  clsCommon.GetImageFromFile("img_num1.png"),
										  clsCommon.GetImageFromFile("img_num2.png"),
										  clsCommon.GetImageFromFile("img_num3.png"),
										  clsCommon.GetImageFromFile("img_num4.png"),
										  clsCommon.GetImageFromFile("img_num5.png"),
										  clsCommon.GetImageFromFile("img_num6.png"),
										  clsCommon.GetImageFromFile("img_num7.png"),
										  clsCommon.GetImageFromFile("img_num8.png"),
										  clsCommon.GetImageFromFile("img_num9.png")
		}, clsCommon.GetImageFromFile("img_nump.png"))
		' Drawing comes last, after the colours, texture and images have been assigned on the same
		' object.
		bar.WriteGraph(rate)
	End Sub
End Class
