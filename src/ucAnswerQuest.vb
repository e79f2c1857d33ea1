''' <summary>
''' 解答アニメ画面（dlgAnswer）の問題一覧の一問
''' </summary>
Public Class ucAnswerQuest

    '問題Index
    Public QuestIndex As Integer

    ''' <summary>
    ''' Backing field for QuestNoChecked. The setter also restyles the label.
    ''' </summary>
    Private _QuestNoChecked As Boolean = False

    Public Event UserCaseMouseUp As EventHandler

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        pcpCase1.SetImageFiles("bg_small_checkbox.png", "bg_small_checkbox_on.png")

    End Sub

    ''' <summary>
    ''' 問題番号（タスク番号）の選択表示
    ''' </summary>
    Public Property QuestNoChecked As Boolean
        Get
            Return _QuestNoChecked
        End Get
        Set(value As Boolean)
            _QuestNoChecked = value
            If value Then
                ' A new Font is built from the current one, so only the style changes. Selected
                ' numbers use the same orange as the radar chart.
                lblQuestNo.Font = New Font(lblQuestNo.Font, FontStyle.Bold)
                lblQuestNo.ForeColor = Color.FromArgb(248, 156, 11)
            Else
                lblQuestNo.Font = New Font(lblQuestNo.Font, FontStyle.Regular)
                lblQuestNo.ForeColor = Color.Black
            End If
        End Set
    End Property

    ''' <summary>
    ''' 問題の表示
    ''' </summary>
    ''' <param name="questIndex">試験の問題リストの位置</param>
    ''' <param name="examQuest">問題</param>
    Public Sub SetData(ByVal questIndex As Integer, ByVal examQuest As clsExamQuest)
        Me.QuestIndex = questIndex
        ' Only the Task number is shown. QuestIndex keeps the list position for whoever handles
        ' the events.
        lblQuestNo.Text = CStr(examQuest.Task)
    End Sub

    ''' <summary>問題の選択
    ''' 外部にイベントを返す（sender はチェックボックス）
    ''' </summary>
    Private Sub pcpCase1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pcpCase1.MouseUp
        ' Handlers receive the checkbox, not this control, so a handler must get from the checkbox
        ' to this row before it can read QuestIndex.
        RaiseEvent UserCaseMouseUp(pcpCase1, e)
    End Sub

End Class
