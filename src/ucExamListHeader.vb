''' <summary>
''' 問題一覧（velrovikExamList）の分野（プロジェクト）の見出し
''' </summary>
Public Class ucExamListHeader

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.BackColor = Color.FromArgb(&HFF90B2F2)
        Me.BackgroundImage = clsCommon.GetImageFromFile("bg_category_header.png")

    End Sub

    ''' <summary>
    ''' 分野の表示
    ''' </summary>
    ''' <param name="questNo">分野の先頭の問題番号</param>
    ''' <param name="category">分野</param>
    ''' <param name="projectIndex">プロジェクト番号（ランダム試験では出題順）</param>
    Public Sub SetData(ByVal questNo As Integer, ByVal category As clsExamQuestCategory, ByVal projectIndex As Integer)
        lblTitle.Text = String.Format("プロジェクト{0}　{1}", projectIndex, category.Title)
    End Sub

End Class
