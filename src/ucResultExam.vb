''' <summary>
''' 履歴一覧の一行（一回分の試験）
''' </summary>
Public Class ucResultExam

    '履歴ファイル内の試験の位置（clsHistory.ReadExamXml に渡す）
    Public XmlIndex As Integer

    ''' <summary>
    ''' Both events pass this row as sender, so handlers can read its XmlIndex.
    ''' </summary>
    Public Event UserResultClick As EventHandler
    Public Event UserDeleteClick As EventHandler

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        lblLeft.BackColor = Color.FromArgb(&HFF90B2F2)
        lblRight.BackColor = Color.FromArgb(&HFF90B2F2)
        lblBottom.BackColor = Color.FromArgb(&HFF90B2F2)

    End Sub

    ''' <summary>
    ''' 一回分の試験の表示
    ''' </summary>
    ''' <param name="no">一覧の行番号（背景色の交互表示に使う）</param>
    ''' <param name="data">履歴一覧の一回分</param>
    Public Sub SetData(ByVal no As Integer, ByVal data As clsHistory.ExamData)

        ' Kept for btnDelete_Click, which passes it to clsHistory.DeleteExamXml.
        XmlIndex = data.XmlIndex

        ' The random exam is marked by clsMosBase.ExamRandomNo. Every other ExamNo is shown as a
        ' numbered mock exam.
        If data.ExamNo <> clsMosBase.ExamRandomNo Then
            lblExamNo.Text = String.Format("第{0}回模擬試験", data.ExamNo)
        Else
            lblExamNo.Text = "ランダム試験"
        End If
        lblStartDate.Text = data.StartDate.ToString("yyyy/MM/dd HH:mm")

        ' Even row numbers get the darker blue and odd ones the lighter, so neighbouring rows
        ' alternate.
        If no Mod 2 = 0 Then
            Me.BackColor = Color.FromArgb(218, 227, 244)
        Else
            Me.BackColor = Color.FromArgb(234, 241, 251)
        End If

        '正答率のグラフ描画
        ucResultStandard.WriteRateGraph(Me.picRate, data.Rate)

    End Sub

    ''' <summary>結果参照
    ''' 外部にイベントを返す（sender はこの行）
    ''' </summary>
    Private Sub btnResult_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnResult.Click
        RaiseEvent UserResultClick(Me, e)
    End Sub

    ''' <summary>履歴削除
    ''' 確認の上で履歴からこの回の試験を削除し、外部にイベントを返す（sender はこの行）
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        ' Any answer other than Yes leaves the history and the row untouched and raises no event.
        If dlgMessage.ShowDialog("この試験結果を履歴から削除します。よろしいですか？", _
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' The history entry is deleted before the event, so listeners that rebuild the list
            ' already see it gone.
            clsHistory.DeleteExamXml(XmlIndex)
            RaiseEvent UserDeleteClick(Me, e)
        End If
    End Sub

End Class
