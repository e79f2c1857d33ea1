''' <summary>
''' Header row for one project in the result list. It shows the project title, carries an answer
''' button, and links a review checkbox to the checkboxes of the project's tasks. ChildReviewList
''' starts empty and is filled from outside. Ticking the header sets every child, and RefreshCheck
''' recomputes the header from the children.
''' </summary>
Public Class ucResultQuestCategoryHeader

#Region "フィールド"
    '分野の先頭の問題Index
    Public StartQuestIndex As Integer

    '上級の試験ヘッダー
    Public ParentHeader As ucResultQuestExamHeader

    '分野内の設問リスト
    Public ChildReviewList As List(Of ucPictureCheckboxPanel)
#End Region

#Region "コンストラクタ"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        lblLeftLine.BackColor = Color.FromArgb(&HFF90B2F2)
        lblRightLine.BackColor = Color.FromArgb(&HFF90B2F2)
        lblBottomLine.BackColor = Color.FromArgb(&HFF90B2F2)

        pcpReview.SetImageFiles("bg_checkbox.png", "bg_checkbox_on.png")
        pbpAnswer.SetImageFiles("btn_answer.png", "btn_answer_on.png", False)

        ChildReviewList = New List(Of ucPictureCheckboxPanel)
    End Sub
#End Region

#Region "メソッド"

    ''' <summary>分野（プロジェクト）の表示
    ''' </summary>
    ''' <param name="questIndex">分野の先頭の問題Index</param>
    ''' <param name="category">分野</param>
    ''' <param name="categoryCount">試験の中で何番目の分野か</param>
    Public Sub SetData(ByVal questIndex As Integer, ByVal category As clsExamQuestCategory, ByVal categoryCount As Integer)
        StartQuestIndex = questIndex
        lblText.Text = String.Format("プロジェクト{0}　{1}", categoryCount, category.Title)
    End Sub

    ''' <summary>再挑戦チェックの再表示
    ''' 分野内の設問がすべてチェックされているときだけチェックする
    ''' </summary>
    Public Sub RefreshCheck()
        ' All returns True on an empty list, so a project with no child checkboxes shows as
        ' checked.
        pcpReview.Checked = ChildReviewList.All(Function(child) child.Checked)
    End Sub

#End Region

#Region "イベント処理"

    Public Event UserAnswerClick As EventHandler

    ''' <summary>解答イベント
    ''' 外部にイベントを返す
    ''' </summary>
    Private Sub pbpAnswer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbpAnswer.Click
        ' The answer button, not this header, is passed as sender.
        RaiseEvent UserAnswerClick(sender, e)
    End Sub

    ''' <summary>再挑戦チェック
    ''' 分野内の設問をすべて同じチェック状態にする
    ''' </summary>
    Private Sub pcpReview_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pcpReview.MouseUp
        For Each child As ucPictureCheckboxPanel In ChildReviewList
            ' Children copy the header's Checked value as it stands when MouseUp runs.
            ' RefreshCheck is not needed afterwards because all children then agree.
            child.Checked = pcpReview.Checked
        Next
    End Sub

#End Region

End Class
