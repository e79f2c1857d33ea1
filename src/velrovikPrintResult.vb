''' <summary>
''' 結果画面から印刷とPDF保存をするときの、試験結果の用紙です（pnlPrint が用紙一枚）。
''' 名前（lblName）は呼び出し元が表示の前に設定します。
''' </summary>
Public Class velrovikPrintResult

    '問題の一覧の列の幅
    Private Const _QuestColumnWidth As Integer = 410

    ''' <summary>
    ''' Builds the sheet top to bottom: the header labels, then one standard row per standard
    ''' stacked under the radar chart, then the question list starting 8 pixels below the last
    ''' standard row.
    ''' </summary>
    Private Sub velrovikPrintResult_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim exam As clsExam = velrovikStartMenu.Exam

        Me.Text = clsMos.AppConstName
        lblTitle.Text = clsMos.PrintTitleName & " 模擬試験 結果"

        If Not exam.IsRandom Then
            lblExam.Text = String.Format("第{0}回模擬試験", exam.ExamNo)
        Else
            lblExam.Text = "ランダム試験"
        End If
        lblStartDate.Text = "実施日：" & exam.StartDate.ToString("yyyy.MM.dd")

        ' 時間は結果画面の表示どおり（印刷の時には試験画面はもう閉じている）
        lblExamTime.Text = "試験時間：" & velrovikResult.lblExamTime.Text
        lblReviewTime.Text = "再挑戦時間：" & velrovikResult.lblReviewTime.Text
        lblRate.Text = String.Format("正答率：{0}%", exam.GetAnswerRate())

        '分野別の正答率
        Dim listStand As List(Of clsStandard) = exam.GetStandardCountList()
        ' The array is sized to the standard count and filled in the same order as listStand, so
        ' index i of the chart data matches standard row i.
        Dim rateList(listStand.Count - 1) As Integer
        ' For example, if picRadar.Bottom is 300, the first standard row sits at y 308 and each
        ' following row moves down by the previous row's Height.
        Dim y As Integer = picRadar.Bottom + 8

        For i As Integer = 0 To listStand.Count - 1
            Dim ucStandard As New ucPrintResultStandard

            rateList(i) = listStand(i).GetRightRate()
            ucStandard.SetData(listStand(i))
            ucStandard.Location = New Point(20, y)
            pnlPrint.Controls.Add(ucStandard)
            y += ucStandard.Height
        Next
        Dim rad As New clsRadarChart(picRadar)
        rad.WriteChart(rateList)

        _MakeQuest(exam, y + 8)
    End Sub

    ''' <summary>
    ''' 問題ごとの結果を、プロジェクトの見出しを挟んで二列に並べる
    ''' </summary>
    Private Sub _MakeQuest(exam As clsExam, top As Integer)
        Dim x As Integer = 10
        Dim y As Integer = top
        Dim projectCnt As Short = 0

        ' Each question gets a numbered project heading only when GetCategory finds one for its
        ' question number, and projectCnt counts those headings 1, 2, 3 in order.
        For i As Integer = 0 To exam.QuestList.Count - 1
            Dim cateList As New clsExamQuestCategoryList

            cateList.SetCategoryList(exam.QuestList(i).ExamNo)
            Dim cateItem As clsExamQuestCategory = cateList.GetCategory(exam.QuestList(i).QuestNo, True)

            If Not IsNothing(cateItem) Then
                Dim ucCategory As New ucPrintResultQuest

                projectCnt += 1
                ucCategory.SetCategoryData(i, projectCnt, cateItem.Title)
                ' x and y pass ByRef, so a heading and its question continue the same column flow.
                _AddRow(ucCategory, x, y, top)
            End If

            Dim ucQuest As New ucPrintResultQuest
            ucQuest.SetData(i, exam.QuestList(i))
            _AddRow(ucQuest, x, y, top)
        Next
    End Sub

    ''' <summary>
    ''' 行を (x, y) に置き、y を次の行へ進める。用紙の下に収まらない行は次の列の上から置く
    ''' </summary>
    Private Sub _AddRow(row As Control, ByRef x As Integer, ByRef y As Integer, top As Integer)
        ' With ClientSize.Height 1000, y 960 and a 40-pixel row, 1000 is greater than 990, so the
        ' row starts a new column 410 pixels right at y = top.
        If y + row.Height > pnlPrint.ClientSize.Height - 10 Then
            x += _QuestColumnWidth
            y = top
        End If
        row.Location = New Point(x, y)
        pnlPrint.Controls.Add(row)
        y += row.Height
    End Sub

End Class
