' Builds the exam result screen from the exam held by the start menu form and lets the user start
' a retry, print, save or leave. On load it draws a radar chart of per-standard correct rates, a
' bar graph of the overall answer rate, a docked list of per-standard rows, and a question list in
' which category headers and question rows are stacked by hand. The question list wires a review
' check-box tree: the exam header collects every check box, and each category header collects the
' questions that follow it. The retry buttons set the shared velrovikExam.ReviewMode, switch forms
' through the start menu's ChangeForm, then pause and restart the exam timer. The print button
' sends the off-screen print form to a printer, renders it into a one-page PDF, or writes a single
' CSV data row. A resize timer waits until the size stops changing and then spreads the standard
' rows over the panel height.
Imports System.IO
Imports log4net
Imports PdfSharp

Public Class velrovikResult
    Inherits Form

    ''' <summary>
    ''' Set in Load from the start menu form. Every handler reaches the exam data through it, so
    ''' nothing here can run before Load.
    ''' </summary>
    Private _StartMenu As velrovikStartMenu

    ''' <summary>
    ''' These four sizes are read in the constructor after InitializeComponent, so they hold the
    ''' designer sizes from before any resize.
    ''' </summary>
    Private _InitRateWidth As Integer
    Private _InitStandartListWidth As Integer

    Private _InitRateHeight As Integer
    Private _InitQuestListHeight As Integer

    ''' <summary>
    ''' Category headers created by _MakeQuest. It is rebuilt there so that RefreshCheck runs only
    ''' after each header has all of its question check boxes.
    ''' </summary>
    Private ucRQCHeaderList As New List(Of ucResultQuestCategoryHeader)

    ''' <summary>
    ''' Nine project flags, indexed by a question's ProjectIndex (random exam) or ProjectNo
    ''' (standard exam); a value of 9 or more throws ArgumentOutOfRangeException. Nothing in this
    ''' class sets a flag back to False, so projects flagged on one click stay flagged for later
    ''' clicks on the same form instance.
    ''' </summary>
    Private _ListProject As New List(Of Boolean)(New Boolean() {False, False, False, False, False, False, False, False, False})

    ''' <summary>
    ''' Each button handler writes one info entry to this named logger before it acts.
    ''' </summary>
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LF04")
    ''' <summary>
    ''' InitializeComponent must run first because the theme colours, the image pairs for picture
    ''' buttons and check boxes, and the recorded panel sizes all touch designer controls.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        lblQuestListRightLine.BackColor = Color.FromArgb(-7294222)

        Icon = clsMosBase.GetMainIcon()
        Text = clsMos.AppConstName

        pnlHeader.BackColor = Color.White
        picTitle.Image = clsCommon.GetImageFromFile("bg_result_title.png")
        pnlBody.BackColor = Color.FromArgb(-2300171)
        lblHeadLine.BackColor = Color.FromArgb(-7294238)
        pnlStatus.BackgroundImage = clsCommon.GetImageFromFile("bg_result_status.png")

        picRateScale.Image = clsCommon.GetImageFromFile("img_graph_scale_lerge.png")
        pnlRate.BackColor = Color.White
        lblRateHeader.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblRateHeaderFooterLine.BackColor = Color.FromArgb(-7294222)
        lblRateLeftLine.BackColor = Color.FromArgb(-7294222)
        lblRateRightLine.BackColor = Color.FromArgb(-7294222)
        lblRateFooterLine.BackColor = Color.FromArgb(-7294222)

        pnlStandardList.BackColor = Color.White
        lblStandardListLeftLine.BackColor = Color.FromArgb(-7294222)
        lblStandardListRightLine.BackColor = Color.FromArgb(-7294222)
        lblStandardListFooterLine.BackColor = Color.FromArgb(-7294222)

        lblQuestListLine.BackColor = Color.FromArgb(-7294222)

        pnlFooter.BackgroundImage = clsCommon.GetImageFromFile("bg_footer.png")
        pbpReviewProject.SetImageFiles("btn_to_review_project.png", "btn_to_review_project_on.png", False)
        pbpReviewTask.SetImageFiles("btn_to_review_task.png", "btn_to_review_task_on.png", False)
        pbpReviewTag.SetImageFiles("btn_to_review_no_check.png", "btn_to_review_no_check_on.png", False)
        pbpReviewMiss.SetImageFiles("btn_to_review_miss.png", "btn_to_review_miss_on.png", False)
        pbpPrint.SetImageFiles("btn_to_print.png", "btn_to_print_on.png", False)
        pbpStartMenu.SetImageFiles("btn_kekka_startback.png", "btn_kekka_startback_on.png", False)
        pbpHistory.SetImageFiles("btn_to_history.png", "btn_to_history_on.png", False)
        pbpExit.SetImageFiles("btn_exit.png", "btn_exit_on.png", False)

        pcpUseTimeCount.SetImageFiles("bg_small_checkbox.png", "bg_small_checkbox_on.png")
        pcpUseResult.SetImageFiles("bg_small_checkbox.png", "bg_small_checkbox_on.png")
        pcpUseAnswer.SetImageFiles("bg_small_checkbox.png", "bg_small_checkbox_on.png")

        ' Captured before any resize, so these are the layout sizes set in the designer.
        _InitRateWidth = pnlRate.Width
        _InitStandartListWidth = pnlStandardList.Width

        _InitRateHeight = pnlRate.Height
        _InitQuestListHeight = pnlQuestList.Height

        pnlQuestList.SyncMouseWheel(True)
    End Sub

    ''' <summary>
    ''' The order matters. _StartMenu must be set before the builders, because each of them reads
    ''' _StartMenu.Exam. _MakeStandard must run before AdjustFont so the controls named in
    ''' resizelist already exist. ReflashQuest runs after AdjustFont so the rows are restacked using
    ''' their updated heights.
    ''' </summary>
    Private Sub velrovikResult_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '   解答結果の画面とする。
        _StartMenu = velrovikStartMenu

        Dim rad As clsRadarChart
        Dim ListStand As List(Of clsStandard) = _StartMenu.Exam.GetStandardCountList()

        ' The array has one slot per standard, e.g. 5 standards give RateList(4), which is 5
        ' elements. With no standards the bound is -1, which gives an empty array.
        Dim RateList(ListStand.Count - 1) As Integer

        For i As Integer = 0 To RateList.Length - 1
            RateList(i) = ListStand(i).GetRightRate()
        Next

        rad = New clsRadarChart(picRadar)
        rad.WriteChart(RateList)

        _MakeStandard()

        _MakeQuest()

        _MakeExam()

        ' These names are passed to AdjustFont. The ucResultStandardN strings must match exactly
        ' the names given in _MakeStandard.
        Dim resizelist = New List(Of String)

        resizelist.Add(lblStartDate.Name)
        resizelist.Add(lblExamTime.Name)
        resizelist.Add(lblReviewTime.Name)

        Dim ucRS(clsMos.StandardList.Length - 1) As ucResultStandard
        Dim lp As Integer

        ' Counts down, so with 3 standards the names are added as ucResultStandard3,
        ' ucResultStandard2, ucResultStandard1.
        For lp = ucRS.Length - 1 To 0 Step -1
            resizelist.Add("ucResultStandard" + (lp + 1).ToString())
        Next

        clsCommon.AdjustFont(Me, resizelist)

        ReflashQuest()

        ' Called directly instead of by the timer. LastWidth and LastHeight start at 0, so this
        ' first call only records the size. The rows are sized on a later tick of timRefresh, once
        ' two ticks in a row see the same size.
        timRefresh_Tick(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Fills the start date, the exam time and review time texts, the three option boxes, and the
    ''' overall-rate bar graph.
    ''' </summary>
    Private Sub _MakeExam()

        '   タイマー計算用のクラス
        Dim tmr As New clsExamTimer(True)

        '   試験開始日時
        lblStartDate.Text = _StartMenu.Exam.StartDate.ToString("yyyy.MM.dd")

        '   経過時間計算
        If _StartMenu.Exam.NoUseTimeCount Then
            '   時間をカウントしない場合
            lblExamTime.Text = "--:--:--"
        Else
            ' The elapsed exam time is shown only when time counting is on.
            tmr.UseTime = _StartMenu.Exam.ExamTime
            lblExamTime.Text = tmr.GetResultTimeString
        End If

        '   再挑戦
        If _StartMenu.Exam.NoUseTimeCount = True Or velrovikExam.IsReview = False Then
            '   時間をカウントしない場合
            lblReviewTime.Text = "--:--:--"
        Else
            tmr.UseTime = _StartMenu.Exam.ReviewTime
            lblReviewTime.Text = tmr.GetResultTimeString
        End If

        ' The first box mirrors NoUseTimeCount directly, so it is checked when time counting is
        ' off.
        pcpUseTimeCount.Checked = _StartMenu.Exam.NoUseTimeCount
        pcpUseResult.Checked = _StartMenu.Exam.UseResult
        pcpUseAnswer.Checked = _StartMenu.Exam.UseAnswer


        Dim bar As New clsBarGraph(picRate)

        bar.BackgroundColor = Color.FromArgb(255, 222, 171)
        bar.GridColor = Color.FromArgb(248, 156, 11)
        bar.BarTexture = clsCommon.GetImageFromFile("bg_graph_large.png")

        ' The array bound is 9, so it holds 10 images. Slot i holds the digit-i image, and
        ' SetNumberImageList receives them in that order together with the ImageParsantage image.
        Dim ImageNumberList(9) As System.Drawing.Image
        ImageNumberList(0) = clsCommon.GetImageFromFile("img_num0_large.png")
        ImageNumberList(1) = clsCommon.GetImageFromFile("img_num1_large.png")
        ImageNumberList(2) = clsCommon.GetImageFromFile("img_num2_large.png")
        ImageNumberList(3) = clsCommon.GetImageFromFile("img_num3_large.png")
        ImageNumberList(4) = clsCommon.GetImageFromFile("img_num4_large.png")
        ImageNumberList(5) = clsCommon.GetImageFromFile("img_num5_large.png")
        ImageNumberList(6) = clsCommon.GetImageFromFile("img_num6_large.png")
        ImageNumberList(7) = clsCommon.GetImageFromFile("img_num7_large.png")
        ImageNumberList(8) = clsCommon.GetImageFromFile("img_num8_large.png")
        ImageNumberList(9) = clsCommon.GetImageFromFile("img_num9_large.png")

        Dim ImageParsantage As System.Drawing.Image = clsCommon.GetImageFromFile("img_nump_large.png")

        bar.SetNumberImageList(ImageNumberList, ImageParsantage)

        ' The bar shows the overall rate from GetAnswerRate, the same value the CSV writes in its
        ' second column.
        bar.WriteGraph(_StartMenu.Exam.GetAnswerRate)

    End Sub


    ''' <summary>
    ''' Creates one ucResultStandard per entry of clsMos.StandardList, with data from the exam's
    ''' standard count list. That list must have at least as many entries, or ListStand(lp) throws.
    ''' </summary>
    Private Sub _MakeStandard()

        Dim ucRS(clsMos.StandardList.Length - 1) As ucResultStandard
        Dim lp As Integer

        '   分野別統計一覧
        Dim ListStand As List(Of clsStandard) = _StartMenu.Exam.GetStandardCountList

        ' With Dock Top, the control added last sits highest. Adding from the last index down to 0
        ' therefore puts standard 0 at the top, and the header added after the loop ends up above
        ' every row.
        For lp = ucRS.Length - 1 To 0 Step -1
            ucRS(lp) = New ucResultStandard()
            ucRS(lp).SetData(ListStand(lp))
            ucRS(lp).Dock = DockStyle.Top
            ucRS(lp).TabIndex = lp + 1
            ' The names are 1-based, e.g. index 0 becomes ucResultStandard1. Load and AdjustFont
            ' look the controls up by these names.
            ucRS(lp).Name = "ucResultStandard" + (lp + 1).ToString

            pnlStandardList.Controls.Add(ucRS(lp))
        Next


        Dim UcRSHeader As New ucResultStandardHeader
        UcRSHeader.Dock = DockStyle.Top
        UcRSHeader.TabIndex = 0
        pnlStandardList.Controls.Add(UcRSHeader)

    End Sub


    ''' <summary>
    ''' Lays out the question list by hand. The exam header goes in pnlQuestListHeader. Then, for
    ''' each question in turn, an optional category header and the question row go in pnlQuestList,
    ''' each placed at the running offset BodyLeng.
    ''' </summary>
    Private Sub _MakeQuest()

        ' Starts at 0 and grows by each added control's height. Example: a category header 30 high
        ' puts the first question at y 30; if that question is 50 high, the next control goes at y
        ' 80.
        Dim BodyLeng As Integer

        Dim ucQuest As ucResultQuest


        '   解答タイトル
        Dim UcRQExamHeader As New ucResultQuestExamHeader
        UcRQExamHeader.Location = New Point(0, 0)
        UcRQExamHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        If Not _StartMenu.Exam.IsRandom Then
            UcRQExamHeader.lblText.Text = String.Format("第{0}回模擬試験", _StartMenu.Exam.ExamNo)
        Else
            UcRQExamHeader.lblText.Text = String.Format("ランダム試験", _StartMenu.Exam.ExamNo)
        End If

        '   クライアント領域
        Dim Dpi As clsCommon.Dpi = clsCommon.GetDpi

        ' Scale relative to 96 dpi: 1.0 at 96 dpi and 1.5 at 144 dpi. Button positions are only
        ' moved at these exact values; any other scale keeps the designer positions.
        Dim DpiX As Single = Dpi.x / 96 '   倍率
        Dim X As Integer

        If DpiX = 1.0 Then
            UcRQExamHeader.pbpAnswer.Location = New Point(3, 7)
        End If

        UcRQExamHeader.Width = pnlQuestListHeader.ClientSize.Width

        pnlQuestListHeader.Controls.Add(UcRQExamHeader)
        ' The exam header, every category header and every question row route their answer button
        ' to ucQuestAnswer_Click.
        AddHandler UcRQExamHeader.UserAnswerClick, AddressOf ucQuestAnswer_Click

        ucRQCHeaderList = New List(Of ucResultQuestCategoryHeader)

        Dim QuestCategoryHeader As ucResultQuestCategoryHeader = Nothing

        Dim CategoriCnt As Integer = 0

        For i As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1

            '   該当問題の分野を取得
            Dim cateList As New clsExamQuestCategoryList

            cateList.SetCategoryList(_StartMenu.Exam.QuestList(i).ExamNo)
            ' A non-Nothing result starts a new category header before this question. Nothing
            ' means the question joins the most recent header, or no header if none has been made
            ' yet.
            Dim cateItem As clsExamQuestCategory = cateList.GetCategory(_StartMenu.Exam.QuestList(i).QuestNo, True)

            If Not IsNothing(cateItem) Then
                ' A 1-based count of the headers created so far. It is passed to SetData together
                ' with the index i of the header's first question.
                CategoriCnt = CategoriCnt + 1
                '   ヘッダーへ追加する
                QuestCategoryHeader = New ucResultQuestCategoryHeader

                QuestCategoryHeader.Location = New Point(0, BodyLeng)
                QuestCategoryHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                QuestCategoryHeader.Width = pnlQuestList.ClientSize.Width

                QuestCategoryHeader.SetData(i, cateItem, CategoriCnt)
                BodyLeng = BodyLeng + QuestCategoryHeader.Height

                If DpiX = 1.5 Then
                    QuestCategoryHeader.pbpAnswer.Location = New Point(17, 3)
                End If

                pnlQuestList.Controls.Add(QuestCategoryHeader)
                ucRQCHeaderList.Add(QuestCategoryHeader)

                AddHandler QuestCategoryHeader.UserAnswerClick, AddressOf ucQuestAnswer_Click

                ' The header's review check box becomes a child of the exam header, just as every
                ' question row's box does below.
                QuestCategoryHeader.ParentHeader = UcRQExamHeader
                UcRQExamHeader.ChildReviewList.Add(QuestCategoryHeader.pcpReview)

            End If

            Dim cateListTmp As New clsExamQuestCategoryList

            '   問題
            ucQuest = New ucResultQuest()
            ucQuest.Location = New Point(1, BodyLeng)
            ucQuest.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            ' The fourth argument is True for every question except the last; e.g. with 20
            ' questions it is False only at i = 19.
            ucQuest.SetData(i, i, _StartMenu.Exam.QuestList(i), (i < _StartMenu.Exam.QuestList.Count - 1))
            ucQuest.Width = pnlQuestList.ClientSize.Width - 0
            BodyLeng = BodyLeng + ucQuest.Height

            ' The answer button is placed 8 pixels left of picStandardNo, but only at 1.5 scale.
            X = ucQuest.picStandardNo.Location.X - 8

            If DpiX = 1.5 Then
                ucQuest.pbpAnswer.Location = New Point(X, 2)
            End If

            pnlQuestList.Controls.Add(ucQuest)

            AddHandler ucQuest.UserAnswerClick, AddressOf ucQuestAnswer_Click

            ' Every question's check box goes to the exam header. It also goes to the current
            ' category header when there is one, so questions before the first category header
            ' belong only to the exam header.
            UcRQExamHeader.ChildReviewList.Add(ucQuest.pcpReview)
            If Not IsNothing(QuestCategoryHeader) Then
                '   第２階層にアイテムを入れる
                ucQuest.ParentHeader = QuestCategoryHeader
                QuestCategoryHeader.ChildReviewList.Add(ucQuest.pcpReview)
            End If

        Next


        ' Runs after the loop so that each header computes its state from its complete child list.
        For Each UcRQCHedder As ucResultQuestCategoryHeader In ucRQCHeaderList
            UcRQCHedder.RefreshCheck()
        Next

    End Sub


    ''' <summary>
    ''' While this form is visible, a close request closes the start menu form instead and cancels
    ''' this close. Once the form is no longer visible, the close goes through.
    ''' </summary>
    Private Sub velrovikResult_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.Visible Then
            _StartMenu.Close()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the reviewbackup folder under the history folder, with all of its contents. If the
    ''' folder does not exist, it does nothing.
    ''' </summary>
    Private Sub DeleteDirectory_ReviewBackup()
        Dim path As String = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "reviewbackup")

        If System.IO.Directory.Exists(path) Then
            System.IO.Directory.Delete(path, True)
        End If
    End Sub

    ''' <summary>
    ''' Retry by project. A random exam groups questions by ProjectIndex and a standard exam by
    ''' ProjectNo; the two branches are otherwise the same. Each checked question flags its project
    ''' in _ListProject, and then every question of a flagged project is checked. Example: questions
    ''' 1 to 3 share project 2 and only question 2 is checked, so _ListProject(2) becomes True and
    ''' questions 1 to 3 all end up checked.
    ''' </summary>
    Private Sub pbpReviewProject_Click(sender As Object, e As EventArgs) Handles pbpReviewProject.Click

        logger.Info("F04E01")  '   ボタン押下のログ

        '   見直し
        Dim IsCheck As Boolean

        'プルダウンの前回選択プロジェクトIDをクリア
        Dim strOld As New List(Of Integer)(New Integer() {})

        If _StartMenu.Exam.IsRandom = True Then
            '   ランダム試験の場合
            For i As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1
                If _StartMenu.Exam.QuestList(i).Check Then
                    _ListProject(_StartMenu.Exam.QuestList(i).ProjectIndex) = True
                    IsCheck = True
                End If
            Next
            For i As Integer = 0 To _ListProject.Count - 1

                If _ListProject(i) Then
                    '   前回選択不正解プロジェクトのチェックボックスをチェックにする

                    For j As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1

                        If i = _StartMenu.Exam.QuestList(j).ProjectIndex Then
                            '   問題Noが一致する場合
                            _StartMenu.Exam.QuestList(j).Check = True

                        End If
                    Next
                End If
            Next

            '   プロジェクト別再挑戦選択
            If IsCheck Then
                ' ReviewMode is a shared value set before the switch, so the exam form can read
                ' it. The exam timer is paused and then restarted after ChangeForm.
                velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project

                _StartMenu.ChangeForm(Me, GetType(velrovikExam))

                velrovikExam.ExamTime.Pause()
                velrovikExam.ExamTime.Restart()
            Else
                ' Reached when no question had Check set. If IsCheckOnExist still reports a
                ' selection, each checked question's project is expanded once, and strOld holds
                ' the projects already done so they are skipped.
                If _StartMenu.Exam.IsCheckOnExist = True Then
                    '   プロジェクト選択

                    Dim k As Integer
                    k = 0

                    For i As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1

                        If _StartMenu.Exam.QuestList(i).Check = True Then
                            '   前回選択プロジェクトで、プロジェクト重複チェック
                            Dim OldIndex As Integer
                            ' IndexOf returns -1 for a project not yet expanded; e.g. two checked
                            ' questions in project 4 expand it only on the first.
                            OldIndex = strOld.IndexOf(_StartMenu.Exam.QuestList(i).ProjectIndex)

                            If OldIndex = -1 Then
                                '   プロジェクト重複なし
                                For j As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1

                                    If _StartMenu.Exam.QuestList(i).ProjectIndex = _StartMenu.Exam.QuestList(j).ProjectIndex Then
                                        '   問題Noが一致する場合
                                        _StartMenu.Exam.QuestList(j).Check = True

                                    End If
                                Next
                                strOld.Add(_StartMenu.Exam.QuestList(i).ProjectIndex)
                            End If
                        End If
                    Next

                    '   プロジェクト別再挑戦選択
                    velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project

                    _StartMenu.ChangeForm(Me, GetType(velrovikExam))

                    velrovikExam.ExamTime.Pause()
                    velrovikExam.ExamTime.Restart()
                Else
                    '   チェックなし
                    dlgMessage.ShowDialog("再挑戦するプロジェクトを選択してください。", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Else
            '   標準模擬試験の場合
            For i As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1
                If _StartMenu.Exam.QuestList(i).Check Then
                    _ListProject(_StartMenu.Exam.QuestList(i).ProjectNo) = True
                    IsCheck = True
                End If
            Next
            For i As Integer = 0 To _ListProject.Count - 1

                If _ListProject(i) Then
                    '   前回選択不正解プロジェクトのチェックボックスをチェックにする

                    For j As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1

                        If i = _StartMenu.Exam.QuestList(j).ProjectNo Then
                            '   問題Noが一致する場合
                            _StartMenu.Exam.QuestList(j).Check = True

                        End If
                    Next
                End If
            Next

            '   プロジェクト別再挑戦選択
            If IsCheck Then
                velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project

                _StartMenu.ChangeForm(Me, GetType(velrovikExam))

                velrovikExam.ExamTime.Pause()
                velrovikExam.ExamTime.Restart()
            Else
                If _StartMenu.Exam.IsCheckOnExist = True Then
                    '   プロジェクト選択

                    Dim k As Integer
                    k = 0

                    For i As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1

                        If _StartMenu.Exam.QuestList(i).Check = True Then
                            '   前回選択プロジェクトで、プロジェクト重複チェック
                            Dim OldIndex As Integer
                            ' CInt turns ProjectNo into an Integer so that IndexOf and Add match
                            ' strOld's List(Of Integer) element type.
                            OldIndex = strOld.IndexOf(CInt(_StartMenu.Exam.QuestList(i).ProjectNo))

                            If OldIndex = -1 Then
                                '   プロジェクト重複なし
                                For j As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1

                                    If _StartMenu.Exam.QuestList(i).ProjectNo = _StartMenu.Exam.QuestList(j).ProjectNo Then
                                        '   問題Noが一致する場合
                                        _StartMenu.Exam.QuestList(j).Check = True

                                    End If
                                Next
                                strOld.Add(CInt(_StartMenu.Exam.QuestList(i).ProjectNo))
                            End If
                        End If
                    Next

                    '   プロジェクト別再挑戦選択
                    velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project

                    _StartMenu.ChangeForm(Me, GetType(velrovikExam))

                    velrovikExam.ExamTime.Pause()
                    velrovikExam.ExamTime.Restart()
                Else
                    '   チェックなし
                    dlgMessage.ShowDialog("再挑戦するプロジェクトを選択してください。", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Retry only the checked questions. This needs at least one selection according to
    ''' IsCheckOnExist; otherwise a message is shown and the form stays.
    ''' </summary>
    Private Sub pbpReviewTask_Click(sender As Object, e As EventArgs) Handles pbpReviewTask.Click
        logger.Info("F04E02")  '   ボタン押下のログ

        '   タスク別再挑戦
        If _StartMenu.Exam.IsCheckOnExist = True Then
            '   パラメータをパスする
            velrovikExam.ReviewMode = velrovikExam.ReviewModes.Pertask

            _StartMenu.ChangeForm(Me, GetType(velrovikExam))

            velrovikExam.ExamTime.Pause()
            velrovikExam.ExamTime.Restart()
        Else
            '   チェックなし
            dlgMessage.ShowDialog("再挑戦する問題を選択してください。", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Retry the marked questions. This needs IsMarkExist; otherwise the user is told that no
    ''' question is marked.
    ''' </summary>
    Private Sub pbpReviewTag_Click(sender As Object, e As EventArgs) Handles pbpReviewTag.Click

        logger.Info("F04E03")  '   ボタン押下のログ

        '   印別再挑戦
        If _StartMenu.Exam.IsMarkExist = True Then
            '   パラメータをパスする
            velrovikExam.ReviewMode = velrovikExam.ReviewModes.Mark

            _StartMenu.ChangeForm(Me, GetType(velrovikExam))

            velrovikExam.ExamTime.Pause()
            velrovikExam.ExamTime.Restart()
        Else
            dlgMessage.ShowDialog("付箋が付いている問題はありません。", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Retry the wrong answers. It is refused when IsAllRight reports that every answer was
    ''' correct.
    ''' </summary>
    Private Sub pbpReviewMiss_Click(sender As Object, e As EventArgs) Handles pbpReviewMiss.Click

        logger.Info("F04E04")  '   ボタン押下のログ

        '   不正解肢再挑戦
        If _StartMenu.Exam.IsAllRight = False Then

            ' パラメータをパスする
            velrovikExam.ReviewMode = velrovikExam.ReviewModes.Miss

            _StartMenu.ChangeForm(Me, GetType(velrovikExam))

            velrovikExam.ExamTime.Pause()
            velrovikExam.ExamTime.Restart()
        Else
            dlgMessage.ShowDialog("すべて正解です。不正解の問題はありません。", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Asks for a question number, then finds the list index with that QuestNo. Example: QuestNos
    ''' 11 to 20 and input 13 give FoundIndex 2. If nothing matches, FoundIndex stays 0 and the run
    ''' starts at the first question.
    ''' </summary>
    Private Sub pbpReviewNumber_Click(sender As Object, e As EventArgs)

        Dim dlg As New dlgInputQuestNo

        ' The count is narrowed to Short, so a list longer than 32767 would overflow.
        dlg.ShowDialog(CType(_StartMenu.Exam.QuestList.Count, Short))
        ' Processes pending window messages before reading the result, so the screen catches up
        ' after the modal dialog closes.
        My.Application.DoEvents()

        If dlg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            '   開始問題Indexを初期化
            Dim FoundIndex As Integer
            FoundIndex = 0

            '   問題No
            For i As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1

                If dlg.QuestNo = _StartMenu.Exam.QuestList(i).QuestNo Then
                    FoundIndex = i
                    Exit For
                End If
            Next

            '   問題番号出題
            velrovikExam.ReviewMode = velrovikExam.ReviewModes.Number
            _StartMenu.Exam.StartQuestIndex = FoundIndex

            _StartMenu.ChangeForm(Me, GetType(velrovikExam))
        End If

    End Sub


    ''' <summary>
    ''' Output of the result. The printer check comes first. The name dialog's result then selects
    ''' the path: Yes prints, Retry writes CSV, No writes PDF, and any other result does nothing.
    ''' </summary>
    Private Sub pbpPrint_Click(sender As Object, e As EventArgs) Handles pbpPrint.Click

        logger.Info("F04E05")  '   ボタン押下のログ

        Dim print As New clsPrint

        If clsPrint.IsSetPrinter = False Then
            dlgMessage.ShowDialog("プリンタがセットアップされていません。", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim dlg As New dlgInputName

        dlg.ShowDialog()
        My.Application.DoEvents()

        If dlg.DialogResult = Windows.Forms.DialogResult.Yes Then

            logger.Info("F04E06")  '   ボタン押下のログ

            Me.Cursor = Cursors.WaitCursor

            Dim uname As String = dlg.tbxName.Text

            velrovikPrintResult.lblName.Text = uname

            ' The print form is shown but placed off-screen by its own width and height, so its
            ' controls are created and laid out without being seen before pnlPrint is printed.
            velrovikPrintResult.Visible = False
            velrovikPrintResult.Opacity = 0
            velrovikPrintResult.Show()
            velrovikPrintResult.Left = velrovikPrintResult.Width * -1
            velrovikPrintResult.Top = velrovikPrintResult.Height * -1
            velrovikPrintResult.SendToBack()
            velrovikPrintResult.Opacity = 100

            Me.Cursor = Cursors.Default

            print.PrintControl(velrovikPrintResult.pnlPrint)

            velrovikPrintResult.Close()
        ElseIf dlg.DialogResult = Windows.Forms.DialogResult.Retry Then
            '   CSV出力ボタンが押された場合は、csv出力処理を行う

            logger.Info("F04E07")  '   ボタン押下のログ

            Me.Cursor = Cursors.WaitCursor

            Dim uname As String = dlg.tbxName.Text

            'SaveFileDialogクラスのインスタンスを作成
            Dim sfd As New System.Windows.Forms.SaveFileDialog()

            '[ファイルの種類]に表示される選択肢を指定する
            sfd.Filter = "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            sfd.Title = "保存先のファイルを選択してください"
            sfd.RestoreDirectory = True
            '既に存在するファイル名を指定したとき警告する
            'デフォルトでTrueなので指定する必要はない
            sfd.OverwritePrompt = True
            '存在しないパスが指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            sfd.CheckPathExists = True

            ' The normal cursor is restored while the save dialog is open. The wait cursor returns
            ' only while the file is written.
            Me.Cursor = Cursors.Default

            If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor

                setExamResultCsv("", uname, sfd.FileName, "Select")

                Me.Cursor = Cursors.Default
            End If

        ElseIf dlg.DialogResult = Windows.Forms.DialogResult.No Then
            '   PDF出力ボタンが押された場合は、pdf出力処理を行う

            logger.Info("F04E08")  '   ボタン押下のログ

            Me.Cursor = Cursors.WaitCursor
            Dim uname As String = dlg.tbxName.Text

            velrovikPrintResult.lblName.Text = uname

            velrovikPrintResult.Visible = False
            velrovikPrintResult.Opacity = 0
            velrovikPrintResult.Show()
            velrovikPrintResult.Left = velrovikPrintResult.Width * -1
            velrovikPrintResult.Top = velrovikPrintResult.Height * -1
            velrovikPrintResult.SendToBack()
            velrovikPrintResult.Opacity = 100

            '   pdf変換してからPDF保存　START

            '   pdf変換
            Dim w As Integer = velrovikPrintResult.pnlPrint.ClientRectangle.Width
            Dim h As Integer = velrovikPrintResult.pnlPrint.ClientRectangle.Height

            ' The bitmap gets the panel's client size and the resolution of the panel's Graphics.
            ' DrawToBitmap then renders the panel into it.
            Dim g As System.Drawing.Graphics =
                velrovikPrintResult.pnlPrint.CreateGraphics()

            Dim MyBm As New Bitmap(w, h, g)

            velrovikPrintResult.pnlPrint.DrawToBitmap(MyBm, New Rectangle(0, 0, w, h))
            g.Dispose()

            Dim sfd As New System.Windows.Forms.SaveFileDialog()
            '[ファイルの種類]に表示される選択肢を指定する
            sfd.Filter = "PDFファイル(*.pdf)|*.pdf|すべてのファイル(*.*)|*.*"
            sfd.Title = "保存先のファイルを選択してください"
            sfd.RestoreDirectory = True
            '既に存在するファイル名を指定したとき警告する
            'デフォルトでTrueなので指定する必要はない
            sfd.OverwritePrompt = True
            '存在しないパスが指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            sfd.CheckPathExists = True


            Me.Cursor = Cursors.Default
            If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor

                Dim document = New PdfSharp.Pdf.PdfDocument

                Dim page = document.AddPage

                '------------------------------------
                Dim png As New MemoryStream
                ' The bitmap is encoded as PNG in memory, and XImage reads it from a fresh stream
                ' over those bytes.
                MyBm.Save(png, System.Drawing.Imaging.ImageFormat.Png)
                Dim ximg = PdfSharp.Drawing.XImage.FromStream(New MemoryStream(png.ToArray()))

                ' now two steps, create a new page, and render from your original to it
                ' note: image size is in pixels, page size must be in points

                page.Width = ximg.PixelWidth
                page.Height = ximg.PixelHeight
                Dim xgr = PdfSharp.Drawing.XGraphics.FromPdfPage(page)
                xgr.DrawImage(ximg, 0, 0, ximg.PixelWidth, ximg.PixelHeight)
                ' and save the new pdf
                document.Save(sfd.FileName)

                document.Dispose()
                '------------------------------------

                Me.Cursor = Cursors.Default
            End If

            ' The bitmap and the dialog are disposed, and the print form closed, whether or not
            ' the user saved.
            MyBm.Dispose()
            sfd.Dispose()

            velrovikPrintResult.Close()


        End If

    End Sub

    ''' <summary>
    ''' Writes one data row to the chosen path. saveType must be "Select"; for any other value the
    ''' path stays empty and the StreamWriter constructor throws. Columns in order: name, overall
    ''' rate, TextName, LevelName, exam kind, date, exam and retry times, three option flags, one
    ''' rate per standard, then keyword, mark and title for each question. Example tail with two
    ''' standards at 80 and 50 and one correct question: ",オフ,80%,50%,keyword,○,title".
    ''' </summary>
    Private Sub setExamResultCsv(strHistoryFolderPath As String, inputUserName As String, strSelectSavePath As String, saveType As String)

        '   試験結果履歴　一覧

        Dim CsvHeader As String = ""

        Dim CsvLine1 As String = ""
        Dim CsvLine4 As String = ""
        Dim CsvLine5 As String = ""
        Dim outdata As String = ""
        Dim CsvLine2 As String = ""
        Dim CsvLine6 As String = ""

        ' The rates are written with ToString plus a percent sign, so the number format follows
        ' the current culture.
        Dim RightRate As Double = _StartMenu.Exam.GetAnswerRate
        '   項2：試験日
        Dim ExamDay = _StartMenu.Exam.StartDate.ToString("yyyy/MM/dd")
        '   項3：経過時間
        Dim Tmr As New clsExamTimer(True)

        ' Both times are formatted here. They are swapped for placeholders further down when time
        ' counting is off.
        Tmr.UseTime = _StartMenu.Exam.ExamTime
        Dim examTime As String = Tmr.GetResultTimeString
        '   項4：再挑戦時間
        Tmr.UseTime = _StartMenu.Exam.ReviewTime
        Dim replayTime As String = Tmr.GetResultTimeString

        '   項5：試験回
        Dim examNo As Int16 = _StartMenu.Exam.ExamNo

        '   項6：問種１
        Dim examKind1 As String = "ランダム試験"

        If _StartMenu.Exam.IsRandom = False Then
            examKind1 = String.Format("第{0}回模擬試験", _StartMenu.Exam.ExamNo)
        End If

        Dim TimeCountFlag As String

        ' "オン" means the do-not-count-time option is set; that same flag later blanks both time
        ' columns.
        If _StartMenu.Exam.NoUseTimeCount Then
            TimeCountFlag = "オン"
        Else
            TimeCountFlag = "オフ"
        End If

        Dim GradingFlag As String
        If _StartMenu.Exam.UseResult = True Then
            GradingFlag = "オン"
        Else
            GradingFlag = "オフ"
        End If

        Dim AnswerAnimeFlag As String
        If _StartMenu.Exam.UseAnswer = True Then
            AnswerAnimeFlag = "オン"
        Else
            AnswerAnimeFlag = "オフ"
        End If

        Dim strCsvDirectoryFullPath As String = ""

        If saveType = "Select" Then

            strCsvDirectoryFullPath = strSelectSavePath

        End If

        ' False truncates an existing file. Encoding.UTF8 writes a byte-order mark at the start of
        ' the file.
        Using sw As New StreamWriter(strCsvDirectoryFullPath, False, System.Text.Encoding.UTF8)

            '   項7以降：分野別統計

            Dim ListStand As List(Of clsStandard) = _StartMenu.Exam.GetStandardCountList

            ' Standard titles and rates are built in the same loop, so the i-th title and the i-th
            ' rate refer to the same standard.
            For Each Stand As clsStandard In ListStand
                CsvLine4 = CsvLine4 & "," & Stand.Title
                CsvLine2 = CsvLine2 & "," & Stand.GetRightRate.ToString & "%"
            Next

            '   問別採点
            '   問ごとに３項目分繰り返し

            For Each Quest As clsExamQuest In _StartMenu.Exam.QuestList

                '   項8：問内容
                CsvLine5 = CsvLine5 & ",問題" & Quest.QuestNo.ToString & " 内容"
                '   項9：問採点
                CsvLine5 = CsvLine5 & ",問題" & Quest.QuestNo.ToString & " 採点"
                '   項10：出題範囲
                CsvLine5 = CsvLine5 & ",問題" & Quest.QuestNo.ToString & " 出題範囲"

                Dim ResultString As String = "×"

                ' Only a Result whose text is "Right" prints ○; any other value prints ×.
                If Quest.Result.ToString = "Right" Then
                    ResultString = "○"
                End If

                ' Keyword and title go through CsvField, so commas, quotes or line breaks in them
                ' do not shift the following columns.
                CsvLine6 = CsvLine6 & "," & CsvField(Quest.Keyword.ToString)

                CsvLine6 = CsvLine6 & "," & ResultString

                CsvLine6 = CsvLine6 & "," & CsvField(Quest.Title.ToString)

            Next

            CsvLine1 = CsvLine1 & "名前,正答率（総合）,試験科目,試験レベル,試験回,実施日,試験時間,再挑戦時間,試験時間をカウントしない,試験中に採点する,試験中に解答アニメを見る"

            CsvHeader = CsvHeader & CsvLine1 & CsvLine4 & CsvLine5

            Dim ExamTimeStr As String = examTime
            Dim RetryTimeStr As String = replayTime

            ' With time counting off, both time columns get the placeholder used on screen.
            If TimeCountFlag = "オン" Then
                ExamTimeStr = "--:--:--"
                RetryTimeStr = "--:--:--"
            End If

            outdata = outdata & CsvField(inputUserName) & ","
            outdata = outdata & RightRate.ToString & "%,"
            outdata = outdata & clsMos.TextName & ","
            outdata = outdata & clsMos.LevelName & ","
            outdata = outdata & examKind1 & ","
            outdata = outdata & ExamDay & ","
            outdata = outdata & ExamTimeStr & ","
            outdata = outdata & RetryTimeStr & ","
            outdata = outdata & TimeCountFlag & ","
            outdata = outdata & GradingFlag & ","
            outdata = outdata & AnswerAnimeFlag
            outdata = outdata & CsvLine2 & CsvLine6

            '   データ1行出力
            sw.WriteLine(outdata)

            sw.Close()

        End Using

    End Sub


    ''' <summary>
    ''' Returns the value unchanged unless it contains a comma, a double quote, CR or LF. In that
    ''' case it wraps the value in quotes and doubles each inner quote, e.g. a"b,c becomes "a""b,c".
    ''' Passing Nothing throws NullReferenceException.
    ''' </summary>
    Private Function CsvField(value As String) As String
        If value.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & value.Replace("""", """""") & """"
        End If
        Return value
    End Function

    Private Sub pbpStartMenu_Click(sender As Object, e As EventArgs) Handles pbpStartMenu.Click
        logger.Info("スタートメニューボタン押下")

        ' The backup folder is deleted after the form switch, and on every click.
        _StartMenu.ChangeForm(Me, GetType(velrovikStartMenu))

        '  解答見直しメニューから遷移した場合のみ
        DeleteDirectory_ReviewBackup()
    End Sub

    Private Sub pbpHistory_Click(sender As Object, e As EventArgs) Handles pbpHistory.Click
        logger.Info("試験履歴ボタン押下")

        _StartMenu.ChangeForm(Me, GetType(velrovikHistory))

        '  解答見直しメニューから遷移した場合のみ
        DeleteDirectory_ReviewBackup()
    End Sub

    ''' <summary>
    ''' Me.Close goes through FormClosing. While this form is visible, that closes the start menu
    ''' form and cancels this close. The backup folder is deleted after that call returns.
    ''' </summary>
    Private Sub pbpExit_Click(sender As Object, e As EventArgs) Handles pbpExit.Click
        logger.Info("終了ボタン押下")

        Me.Close()
        DeleteDirectory_ReviewBackup()
    End Sub

    ''' <summary>
    ''' Only starts the timer; the row layout is deferred until the size stops changing.
    ''' </summary>
    Private Sub velrovikResult_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        timRefresh.Enabled = True
    End Sub

    Private LastWidth As Integer
    Private LastHeight As Integer

    ''' <summary>
    ''' Two-tick settle check. A tick that sees a new size records it; the next tick with the same
    ''' size lays out the rows and stops the timer. Example: client height 400, header 40 and 6
    ''' standards give Floor(360 / 6) = 60 per row. If no header is found, its height counts as 0.
    ''' </summary>
    Private Sub timRefresh_Tick(sender As Object, e As EventArgs) Handles timRefresh.Tick

        If LastWidth = Me.Width And LastHeight = Me.Height Then
            Dim buf As Integer
            buf = 5

            Dim UcRSHeaderHeight As Integer
            Dim i As Integer

            UcRSHeaderHeight = 0
            For i = 0 To pnlStandardList.Controls.Count - 1

                ' Controls are matched by type name, so this finds the single header that
                ' _MakeStandard adds.
                If pnlStandardList.Controls(i).GetType.Name = GetType(ucResultStandardHeader).Name Then

                    UcRSHeaderHeight = pnlStandardList.Controls(i).Height
                    Exit For

                End If
            Next


            For i = 0 To pnlStandardList.Controls.Count - 1

                If pnlStandardList.Controls(i).GetType.Name = GetType(ucResultStandard).Name Then

                    pnlStandardList.Controls(i).Height =
                        Math.Floor((pnlStandardList.ClientSize.Height - UcRSHeaderHeight) / clsMos.StandardList.Length)

                End If

            Next

            timRefresh.Enabled = False
        Else
            LastWidth = Me.Width
            LastHeight = Me.Height
        End If

    End Sub

    ''' <summary>
    ''' The sender is the answer button, and its Parent.Parent is the row holding it. A question row
    ''' gives its QuestIndex and a category header gives its StartQuestIndex; the exam header leaves
    ''' 0. After the modal answer dialog closes, each question row that the dialog has an entry for
    ''' copies that check state, and then every category header recomputes.
    ''' </summary>
    Private Sub ucQuestAnswer_Click(sender As Object, e As EventArgs)

        logger.Info("問題別解答アニメボタン押下")

        Dim ParentUserControl As Control
        Dim QuestIndex As Integer = 0

        Dim SenderPictureButtonPanel As ucPictureButtonPanel
        SenderPictureButtonPanel = CType(sender, ucPictureButtonPanel)

        ' This relies on the button sitting one container below its row control; any other nesting
        ' would give the wrong control.
        ParentUserControl = SenderPictureButtonPanel.Parent.Parent

        Select Case ParentUserControl.GetType.Name
            Case GetType(ucResultQuest).Name
                Dim Quest As ucResultQuest
                Quest = CType(SenderPictureButtonPanel.Parent.Parent, ucResultQuest)

                QuestIndex = Quest.QuestIndex
            Case GetType(ucResultQuestCategoryHeader).Name
                Dim UcRQCH As ucResultQuestCategoryHeader = CType(SenderPictureButtonPanel.Parent.Parent, ucResultQuestCategoryHeader)
                QuestIndex = UcRQCH.StartQuestIndex
            Case GetType(ucResultQuestExamHeader).Name

        End Select

        '   該当問題で表示
        Using dlg As New dlgAnswer(QuestIndex, False)
            dlg.ShowDialog()

            For Each ucC As Control In pnlQuestList.Controls

                If ucC.GetType.Name = GetType(ucResultQuest).Name Then

                    Dim UcRQ As ucResultQuest = CType(ucC, ucResultQuest)

                    '   該当問題の解答アニメに値があった場合
                    If dlg.IsQueskCheckExist(UcRQ.QuestIndex) Then
                        UcRQ.pcpReview.Checked = dlg.QuestCecked(UcRQ.QuestIndex)
                    End If

                End If

            Next

        End Using


        For Each ucC As Control In pnlQuestList.Controls

            If ucC.GetType.Name = GetType(ucResultQuestExamHeader).Name Then
                '   ヘッダー
                Dim UcRQEH As ucResultQuestExamHeader = CType(ucC, ucResultQuestExamHeader)

            ElseIf ucC.GetType.Name = GetType(ucResultQuestCategoryHeader).Name Then

                Dim UcRQCH As ucResultQuestCategoryHeader = CType(ucC, ucResultQuestCategoryHeader)
                UcRQCH.RefreshCheck()

            End If

        Next

    End Sub

    ''' <summary>
    ''' Restacks the question list in Controls order, which is the add order from _MakeQuest.
    ''' Category headers go at x 0 and question rows at x 1 after UpdateHeight. Example: a header 30
    ''' high and a question whose height is updated to 70 put the question at y 30 and the next
    ''' control at y 100.
    ''' </summary>
    Private Sub ReflashQuest()
        Dim Length As Integer = 0
        Dim Child As Object

        Dim UCRQCH As ucResultQuestCategoryHeader
        Dim UCRQU As ucResultQuest

        For Each Child In pnlQuestList.Controls
            If TypeOf Child Is ucResultQuestCategoryHeader Then
                UCRQCH = CType(Child, ucResultQuestCategoryHeader)
                If UCRQCH IsNot Nothing Then
                    UCRQCH.Location = New Point(0, Length)
                    Length += UCRQCH.Height
                End If
            End If

            If TypeOf Child Is ucResultQuest Then
                UCRQU = CType(Child, ucResultQuest)
                If UCRQU IsNot Nothing Then
                    UCRQU.UpdateHeight()
                    UCRQU.Location = New Point(1, Length)
                    Length += UCRQU.Height
                End If
            End If
        Next

    End Sub

End Class
