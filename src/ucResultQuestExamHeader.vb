' Header strip for a mock exam result view: the constructor styles its divider lines and answer
' button, SetData titles it with the exam number, and answer button clicks reach the host as
' UserAnswerClick.
Imports System.Windows.Forms

Public Class ucResultQuestExamHeader

#Region "フィールド"
    '上級の設問リスト
    Public ChildReviewList As List(Of ucPictureCheckboxPanel)


#End Region

#Region "コンストラクタ"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        lblLeftLine.BackColor = Color.FromArgb(-7294222)
        ' Both divider lines get the same ARGB value so they match.
        lblRightLine.BackColor = Color.FromArgb(-7294222)

        pbpAnswer.SetImageFiles("btn_answer.png", "btn_answer_on.png", False)

        ChildReviewList = New List(Of ucPictureCheckboxPanel)
    End Sub
#End Region

#Region "メソッド"


    Public Overloads Sub SetData(ByVal examNo As Int16)
        ' For examNo 3 the title reads 第3回模擬試験.
        lblText.Text = String.Format("第{0}回模擬試験", CStr(examNo))
    End Sub

#End Region

#Region "イベント処理"

    Public Event UserAnswerClick As EventHandler

    ''' <summary>解答イベント
    ''' 外部にイベントを返す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub pbpAnswer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbpAnswer.Click
        ' The sender passed on is the answer button, not this header.
        RaiseEvent UserAnswerClick(sender, e)
    End Sub


#End Region

End Class
