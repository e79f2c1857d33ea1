' Drives task navigation and answer-file handling on the exam form. SetTask, the overview buttons
' and RefreshNextPriv all read and move the shared index _QuestCurrentNum into
' _QuestContainerList, highlight one "upt" tab panel and decide which Prev/Next buttons show;
' callers change the index first and then let RefreshNextPriv recompute the buttons. The scoring
' handler marks each relevant container, mirrors the result on its tab panel and lays out one
' result tile per task in a modal dialog. The remaining methods move user answer files between the
' study folder and a "backup" folder under the history folder, and delete temporary PDF/DOC
' output.
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports log4net

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps the index by one; in the Pertask, Mark and Miss review modes one more is subtracted,
    ''' so at index 3 a forward call stays at 3 and a back call lands at 1.
    ''' </summary>
    Private Sub SetTask(Optional ByVal isBack As Boolean = False)
        If isBack Then
            _QuestCurrentNum -= 1
        Else
            _QuestCurrentNum += 1
        End If
        If ReviewMode = ReviewModes.Pertask Or
            ReviewMode = ReviewModes.Mark Or
            ReviewMode = ReviewModes.Miss Then
            _QuestCurrentNum -= 1
        End If


        ' A negative index matches neither branch below, so nothing is shown; an index at or past
        ' the list end is also ignored.
        If _QuestContainerList.Count > _QuestCurrentNum Then
            Dim currentContainer As clsExamQuestContainer
            ' For a positive index, containers are matched by Task number; the zero branch below
            ' matches by QuestNo instead.
            If _QuestCurrentNum > 0 Then
                currentContainer = _QuestContainerList.Item(_QuestCurrentNum)
                ' The Task number names the tab panel to highlight: Task 3 selects the control
                ' "upt3".
                Dim currentQuesNo As Integer = currentContainer.ExamQuest.Task
                For index As Integer = 0 To _QuestContainerList.Count - 1
                    If _QuestContainerList.Item(index).ExamQuest.Task =
                       currentContainer.ExamQuest.Task Then
                        Dim tmpQuestContainer As clsExamQuestContainer =
                            _QuestContainerList.Item(index)
                        ' A match is shown only if it belongs to the current project and exam and
                        ' the list is longer than _QuestStartNum - Task + 1.
                        If _NowQuest.ProjectNo = tmpQuestContainer.ExamQuest.ProjectNo AndAlso
                            _NowQuest.ExamNo = tmpQuestContainer.ExamQuest.ExamNo AndAlso
                            _QuestContainerList.Count >
                            _QuestStartNum - tmpQuestContainer.ExamQuest.Task + 1 Then
                            allActiveOff()

                            ' Outside the three review modes the index jumps to the matching
                            ' container; because the loop keeps running, the last match in the
                            ' list wins.
                            If ReviewMode = ReviewModes.Pertask Or
                           ReviewMode = ReviewModes.Mark Or
                           ReviewMode = ReviewModes.Miss Then
                            Else
                                _QuestCurrentNum = index

                            End If
                            lblExam.Text = tmpQuestContainer.ExamQuest.Text

                            ' The panel must exist under this name; Me.Controls returns Nothing
                            ' otherwise, and the next line then throws.
                            Dim upt As ucPictureTabPanel =
                CType(Me.Controls(String.Concat("upt", currentQuesNo)), ucPictureTabPanel)
                            upt.Active = True
                            upt.BackColor = Color.FromArgb(204, 120, 0)
                            upt.ForeColor = Color.White
                            upt.Saiten.ForeColor = Color.White

                            upt.pnlButtom.Visible = False

                            ' The Prev/Next buttons are recomputed for the new index, and only
                            ' then are the overview buttons hidden.
                            RefreshNextPriv(_QuestCurrentNum)
                            pbpPreOverview.Visible = False
                            pbpNextOverview.Visible = False

                            ' The label font is replaced by a bold copy, and the replaced font is
                            ' disposed after the assignment.
                            Dim tmpFont As Font = upt.Label.Font
                            Dim fnt As New Font(tmpFont, FontStyle.Bold)
                            upt.Label.Font = fnt
                            tmpFont.Dispose()
                        End If
                    End If
                Next
            ElseIf _QuestCurrentNum = 0 Then
                ' Same highlighting as the positive branch, but matching is by QuestNo and the
                ' index is always moved to the last match.
                currentContainer = _QuestContainerList.Item(_QuestCurrentNum)
                Dim currentQuesNo As Integer = currentContainer.ExamQuest.Task
                For index As Integer = 0 To _QuestContainerList.Count - 1
                    If _QuestContainerList.Item(index).ExamQuest.QuestNo =
                       currentContainer.ExamQuest.QuestNo Then
                        Dim tmpQuestContainer As clsExamQuestContainer =
                            _QuestContainerList.Item(index)
                        If _NowQuest.ProjectNo = tmpQuestContainer.ExamQuest.ProjectNo AndAlso
                            _NowQuest.ExamNo = tmpQuestContainer.ExamQuest.ExamNo AndAlso
                            _QuestContainerList.Count > _QuestStartNum - tmpQuestContainer.ExamQuest.Task + 1 Then
                            allActiveOff()

                            _QuestCurrentNum = index
                            lblExam.Text = tmpQuestContainer.ExamQuest.Text

                            Dim upt As ucPictureTabPanel =
                CType(Me.Controls(String.Concat("upt", currentQuesNo)), ucPictureTabPanel)
                            upt.Active = True
                            upt.BackColor = Color.FromArgb(204, 120, 0)
                            upt.ForeColor = Color.White
                            upt.Saiten.ForeColor = Color.White

                            upt.pnlButtom.Visible = False

                            RefreshNextPriv(_QuestCurrentNum)
                            pbpPreOverview.Visible = False
                            pbpNextOverview.Visible = False

                            Dim tmpFont As Font = upt.Label.Font
                            Dim fnt As New Font(tmpFont, FontStyle.Bold)
                            upt.Label.Font = fnt
                            tmpFont.Dispose()
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when a next container exists and shares both ProjectNo and ExamNo with the
    ''' current one; it returns False at the last container or when either number differs.
    ''' </summary>
    Private Function IsNextTaskOtherProject() As Boolean
        If _QuestContainerList.Count = _QuestCurrentNum + 1 Then
            Return False
        End If
        Dim currentContainer As clsExamQuestContainer =
            _QuestContainerList.Item(_QuestCurrentNum)
        '次のタスク
        Dim nextContainer As clsExamQuestContainer =
            _QuestContainerList.Item(_QuestCurrentNum + 1)

        If Not currentContainer.ExamQuest.ProjectNo =
            nextContainer.ExamQuest.ProjectNo Then
            Return False
        End If
        If Not currentContainer.ExamQuest.ExamNo =
            nextContainer.ExamQuest.ExamNo Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shows the category text of the current question on the first tab and hides all task controls
    ''' except the next-overview button; _QuestCurrentNum is left unchanged.
    ''' </summary>
    Private Sub PbpPreOverview_Click(sender As Object, e As EventArgs) Handles pbpPreOverview.Click
        allActiveOff()

        Dim currentContainer As clsExamQuestContainer =
            _QuestContainerList.Item(_QuestCurrentNum)
        ' The category is looked up by the current container's QuestNo, so its Text is the
        ' overview for the group that question belongs to.
        Dim category As clsExamQuestCategory = _QuestCategoryList.GetCategory(currentContainer.ExamQuest.QuestNo, False)

        lblExam.Text = category.Text

        upt1.Active = True
        upt1.BackColor = Color.FromArgb(204, 120, 0)
        upt1.ForeColor = Color.White
        upt1.Saiten.ForeColor = Color.White

        pbpPreTask.Visible = False
        pbpNextTask.Visible = False
        pbpPreOverview.Visible = False
        pbpNextOverview.Visible = True
        pbpHusen.Visible = False
        pbpKanryo.Visible = False
        pbpAnime.Visible = False
        AnimeBorder.Visible = False

        Dim tmpFont As Font = upt1.Label.Font
        Dim fnt As New Font(tmpFont, FontStyle.Bold)
        upt1.Label.Font = fnt
        tmpFont.Dispose()

        upt1.pnlButtom.Visible = False
    End Sub

    ''' <summary>
    ''' Leaves the overview: the panel number is computed before the index moves, e.g. current 4 and
    ''' start 4 give "upt2", then the index advances to 5 and that container's text is shown.
    ''' </summary>
    Private Sub pbpNextOverview_Click(sender As Object, e As EventArgs) Handles pbpNextOverview.Click
        '全てのチェックをOFF
        allActiveOff()

        Dim upt As ucPictureTabPanel =
      CType(Me.Controls(String.Concat("upt", (_QuestCurrentNum - _QuestStartNum + 2))), ucPictureTabPanel)
        upt.Active = True
        upt.BackColor = Color.FromArgb(204, 120, 0)
        upt.ForeColor = Color.White
        upt.Saiten.ForeColor = Color.White

        upt.pnlButtom.Visible = False

        Dim tmpFont As Font = upt.Label.Font
        Dim fnt As New Font(tmpFont, FontStyle.Bold)
        upt.Label.Font = fnt
        tmpFont.Dispose()

        ' This increment has no bounds check, so the handler relies on a container existing after
        ' the current one.
        _QuestCurrentNum += 1
        Dim currentContainer As clsExamQuestContainer =
            _QuestContainerList.Item(_QuestCurrentNum)
        lblExam.Text = currentContainer.ExamQuest.Text

        RefreshNextPriv(_QuestCurrentNum)
    End Sub

    ''' <summary>
    ''' Stores the index and decides the visibility of Prev/Next; every navigation path above ends
    ''' by calling this.
    ''' </summary>
    Public Sub RefreshNextPriv(ByVal currentNum As Integer)
        _QuestCurrentNum = currentNum
        pbpPreTask.Visible = True
        pbpNextTask.Visible = True

        ' The container index is compared with the category's EndQuestNo to give Next its first
        ' value; the block below may still override it.
        If _QuestCurrentNum < _ClsQuestCategory.EndQuestNo Then
            pbpNextTask.Visible = True
        Else
            pbpNextTask.Visible = False
        End If

        If Not _QuestCurrentNum < _QuestStartNum Then
            Dim tmpSt As ArrayList = New ArrayList
            For i As Integer =
                _QuestCategoryList.GetCategory(_QuestContainerList(_QuestStartNum).ExamQuest.QuestNo, False).StartQuestNo To _
                _QuestCategoryList.GetCategory(_QuestContainerList(_QuestStartNum).ExamQuest.QuestNo, False).EndQuestNo
                tmpSt.Add(i)
            Next
            ' Collects, in list order, the QuestNo of every container whose QuestNo lies in the
            ' current question's category range and whose ExamNo matches the current one.
            Dim tmpPq As ArrayList = New ArrayList
            For i As Integer = 0 To _QuestContainerList.Count - 1
                If _QuestCategoryList.GetCategory(_QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo, False).StartQuestNo <= _QuestContainerList(i).ExamQuest.QuestNo AndAlso
                    _QuestCategoryList.GetCategory(_QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo, False).EndQuestNo >= _QuestContainerList(i).ExamQuest.QuestNo AndAlso
                    _QuestContainerList(_QuestCurrentNum).ExamQuest.ExamNo = _QuestContainerList(i).ExamQuest.ExamNo Then
                    tmpPq.Add(_QuestContainerList(i).ExamQuest.QuestNo)
                End If
            Next
            ' A category holding one question gets neither Prev nor Next.
            If tmpPq.Count = 1 Then
                pbpPreTask.Visible = False
                pbpNextTask.Visible = False
            Else
                ' Finds the current QuestNo's position in that list; a missing QuestNo leaves 0,
                ' which hides Prev. With {5,6,7} and current 6 the position is 1, so both buttons
                ' show; with 7, Next is hidden.
                Dim currentQuesNoIndex As Integer = 0
                For j As Integer = 0 To tmpPq.Count - 1
                    If CType(tmpPq(j), Integer) = _QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo Then
                        currentQuesNoIndex = j
                    End If
                Next
                If currentQuesNoIndex = 0 Then
                    pbpPreTask.Visible = False
                End If
                If currentQuesNoIndex < tmpPq.Count - 1 Then
                    pbpNextTask.Visible = True
                Else
                    pbpNextTask.Visible = False
                End If
            End If
        Else
            ' Before the start index only Prev is forced off; Next keeps the value chosen above.
            pbpPreTask.Visible = False
        End If

        pbpNextOverview.Visible = False
        pbpPreOverview.Visible = False
        pbpHusen.Visible = True
        pbpKanryo.Visible = True

        ' The answer-animation button and its border appear only when the exam allows answers;
        ' they are never hidden here.
        If _StartMenu.Exam.UseAnswer Then
            pbpAnime.Visible = True
            AnimeBorder.Visible = True
        End If
        ' The three per-task review modes always hide both navigation buttons, whatever was
        ' decided above.
        If ReviewMode = ReviewModes.Pertask Or
            ReviewMode = ReviewModes.Mark Or
            ReviewMode = ReviewModes.Miss Then
            pbpPreTask.Visible = False
            pbpNextTask.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The timer pauses for the whole handler and restarts whether or not _CanClose allows the
    ''' dialog.
    ''' </summary>
    Private Sub PbpAnime_Click(sender As Object, e As EventArgs) Handles pbpAnime.Click
        logger.Info("F02E18")
        ExamTime.Pause()
        If _CanClose() Then
            ' Office input is disabled and TopMost dropped so the modal answer dialog can sit
            ' above the form; both are restored after the dialog closes.
            _OfcApp.Enabled = False
            Me.TopMost = False
            Using wnd As New dlgAnswer(_QuestContainerList.Item(_QuestCurrentNum).QuestIndex, True)
                wnd.ShowDialog()
            End Using
            _OfcApp.Enabled = True
            _setForegroundOfficeWindow()
        End If
        ExamTime.Restart()
    End Sub

    ''' <summary>
    ''' Scores tasks and shows one result tile per task. The PbpSaiten_Click flag on the exam stays
    ''' True while this runs and is reset at the end.
    ''' </summary>
    Private Sub PbpSaiten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbpSaiten.Click
        logger.Info("F02E19")
        ExamTime.Pause()
        _StartMenu.Exam.PbpSaiten_Click = True
        If _CanClose() Then
            ' Exam 1 question 30 and exam 4 question 35 are never saved; _moveUserFile skips the
            ' same pair.
            If Not (_NowQuest.ExamNo = 1 And _NowQuest.QuestNo = 30) And
                        Not (_NowQuest.ExamNo = 4 And _NowQuest.QuestNo = 35) Then
                _saveUserFile()
            End If
            _OfcApp.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The scale factor is relative to 96 DPI; at 120 DPI it is 1.25, so both margins
            ' become CInt(20 / 1.25) = 16.
            Dim dpi As clsCommon.Dpi = clsCommon.GetDpi
            Dim xScalingFactor As Double = dpi.x / 96
            Dim xAdjust1 As Integer = CInt(20 / xScalingFactor)
            Dim xAdjust2 As Integer = CInt(20 / xScalingFactor)
            Dim idx As Integer = 0
            Dim dlg As New dlgResultQuestes
            ' Three cases. Per-task, Mark and Miss reviews score only the current question. Other
            ' reviews score every container of the current project and exam. A normal run scores
            ' the containers from _QuestStartNum through _QuestStartNum + _QuestEndNum.
            If IsReview AndAlso (ReviewMode = ReviewModes.Pertask Or
            ReviewMode = ReviewModes.Mark Or
            ReviewMode = ReviewModes.Miss) Then
                For index As Integer = 0 To _QuestContainerList.Count - 1
                    Dim isTarget As Boolean = False
                    ' In random order a question is found by ProjectIndex plus QuestNo; otherwise
                    ' QuestIndex must equal QuestNo - 1, e.g. QuestNo 4 matches QuestIndex 3.
                    If _StartMenu.Exam.IsRandom Then
                        isTarget = _QuestContainerList.Item(index).ExamQuest.ProjectIndex = _NowQuest.ProjectIndex _
                            AndAlso
                        _QuestContainerList.Item(index).ExamQuest.QuestNo = _NowQuest.QuestNo
                    Else
                        isTarget = _QuestContainerList.Item(index).QuestIndex = _NowQuest.QuestNo - 1
                    End If
                    If isTarget Then
                        Dim container As clsExamQuestContainer = _QuestContainerList.Item(index)
                        If container.ExamQuest.ProjectNo = _NowQuest.ProjectNo Then
                            Dim questFilePathTmp = Path.Combine(
                                 System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory),
                                 clsMos._StudyDocumentsFolderName,
                                 clsMos._StudyFolderName)

                            Dim questFileNameTmp As String = Path.Combine(questFilePathTmp, clsMosBase.ExamFileName(_NowQuest.FileName, _NowQuest.ExamNo, _NowQuest.QuestNo))

                            '結果を正不正判定する
                            container.ExamQuest.OfficeResult.SetMark(_IsTimeOutChecked)
                            _OfcApp.Enabled = False
                            Dim upt As ucPictureTabPanel =
                   CType(Me.Controls(String.Concat("upt", container.ExamQuest.Task)), ucPictureTabPanel)

                            Dim c1 As ucResultQuestDialog = New ucResultQuestDialog()

                            Dim xAdjust = xAdjust1
                            ' At 125% and 150% the tile's x is fixed to CInt(29 * 1.25) = 36 or
                            ' CInt(32 * 1.5) = 48, and the same value becomes the right margin
                            ' used for the dialog width.
                            If xScalingFactor = 1.25 Then
                                xAdjust = CInt(29 * xScalingFactor)
                                xAdjust2 = xAdjust
                            ElseIf xScalingFactor = 1.5 Then
                                xAdjust = CInt(32 * xScalingFactor)
                                xAdjust2 = xAdjust
                            End If

                            c1.Location = New Point(xAdjust, 36)
                            c1.Label1.Text = String.Format("{0}", container.ExamQuest.Task)
                            c1.picResult.SizeMode = PictureBoxSizeMode.StretchImage
                            ' Each tile starts as a miss with "×" on the tab panel and switches to
                            ' the right image and "〇" only when the result is Right; review
                            ' branches read ReviewResult, the normal branch reads Result.
                            c1.picResult.Image = clsCommon.GetImageFromFile("btn_result_quest_case_miss.png")
                            upt.Saiten.Visible = True
                            upt.Saiten.Text = "×"
                            If container.ExamQuest.ReviewResult = clsResult.ResultTypes.Right Then
                                c1.picResult.Image = clsCommon.GetImageFromFile("btn_result_quest_case_right.png")
                                upt.Saiten.Text = "〇"
                            End If
                            c1.Label1.Width = 48
                            c1.Label1.TextAlign = ContentAlignment.MiddleCenter
                            ' Tag records the tile's order of creation, counting from 0.
                            c1.Tag = idx
                            ' The next tile starts one pixel before this one's right edge, so
                            ' neighbouring tiles share a border pixel.
                            xAdjust1 += c1.Width - 1
                            idx += 1
                            dlg.Controls.Add(c1)
                        End If
                    End If
                Next
            ElseIf IsReview Then
                For index As Integer = 0 To _QuestContainerList.Count - 1
                    Dim container As clsExamQuestContainer = _QuestContainerList.Item(index)
                    If container.ExamQuest.ProjectNo = _NowQuest.ProjectNo AndAlso container.ExamQuest.ExamNo =
                        _NowQuest.ExamNo Then
                        '結果を正不正判定する
                        container.ExamQuest.OfficeResult.SetMark(_IsTimeOutChecked)
                        _OfcApp.Enabled = False
                        Dim upt As ucPictureTabPanel =
                   CType(Me.Controls(String.Concat("upt", container.ExamQuest.Task)), ucPictureTabPanel)

                        Dim c1 As ucResultQuestDialog = New ucResultQuestDialog()

                        Dim xAdjust = xAdjust1
                        ' Here the scaled offset applies only when _QuestEndNum is 0, i.e. when a
                        ' single tile is expected.
                        If _QuestEndNum = 0 Then
                            If xScalingFactor = 1.25 Then
                                xAdjust = CInt(29 * xScalingFactor)
                                xAdjust2 = xAdjust
                            ElseIf xScalingFactor = 1.5 Then
                                xAdjust = CInt(32 * xScalingFactor)
                                xAdjust2 = xAdjust
                            End If
                        End If
                        c1.Location = New Point(xAdjust, 36)
                        c1.Label1.Text = String.Format("{0}", container.ExamQuest.Task)
                        c1.picResult.SizeMode = PictureBoxSizeMode.StretchImage
                        c1.picResult.Image = clsCommon.GetImageFromFile("btn_result_quest_case_miss.png")
                        upt.Saiten.Visible = True
                        upt.Saiten.Text = "×"
                        If container.ExamQuest.ReviewResult = clsResult.ResultTypes.Right Then
                            c1.picResult.Image = clsCommon.GetImageFromFile("btn_result_quest_case_right.png")
                            upt.Saiten.Text = "〇"
                        End If
                        c1.Label1.Width = 48
                        c1.Label1.TextAlign = ContentAlignment.MiddleCenter
                        c1.Tag = idx
                        xAdjust1 += c1.Width - 1
                        idx += 1
                        dlg.Controls.Add(c1)

                    End If
                Next
            Else
                ' The bound is inclusive, so _QuestEndNum + 1 containers are scored, offset by
                ' _QuestStartNum.
                For index As Integer = 0 To _QuestEndNum
                    Dim container As clsExamQuestContainer = _QuestContainerList.Item(index + _QuestStartNum)

                    '結果を正不正判定する
                    container.ExamQuest.OfficeResult.SetMark(_IsTimeOutChecked)
                    _OfcApp.Enabled = False
                    Dim upt As ucPictureTabPanel =
                   CType(Me.Controls(String.Concat("upt", container.ExamQuest.Task)), ucPictureTabPanel)


                    Dim c1 As ucResultQuestDialog = New ucResultQuestDialog()

                    Dim xAdjust = xAdjust1
                    If _QuestEndNum = 0 Then
                        If xScalingFactor = 1.25 Then
                            xAdjust = CInt(29 * xScalingFactor)
                            xAdjust2 = xAdjust
                        ElseIf xScalingFactor = 1.5 Then
                            xAdjust = CInt(32 * xScalingFactor)
                            xAdjust2 = xAdjust
                        End If
                    End If
                    c1.Location = New Point(xAdjust, 36)
                    c1.Label1.Text = String.Format("{0}", container.ExamQuest.Task)
                    c1.picResult.SizeMode = PictureBoxSizeMode.StretchImage
                    c1.picResult.Image = clsCommon.GetImageFromFile("btn_result_quest_case_miss.png")
                    upt.Saiten.Visible = True
                    upt.Saiten.Text = "×"
                    If container.ExamQuest.Result = clsResult.ResultTypes.Right Then
                        c1.picResult.Image = clsCommon.GetImageFromFile("btn_result_quest_case_right.png")
                        upt.Saiten.Text = "〇"
                    End If
                    c1.Label1.Width = 48
                    c1.Label1.TextAlign = ContentAlignment.MiddleCenter
                    c1.Tag = idx
                    xAdjust1 += c1.Width - 1
                    idx += 1
                    dlg.Controls.Add(c1)
                Next
            End If
            ' Width is the running x after the last tile, plus the right margin, plus 16 scaled;
            ' at 100% with three tiles of width W that is 20 + 3(W - 1) + 20 + 16.
            dlg.Width = CInt(xAdjust1 + xAdjust2 + 16 * xScalingFactor)

            ' Centres the title over the computed width; at 100% the designer position is kept.
            Dim x As Integer = CInt(dlg.Width / 2 - dlg.Label1.Width / 2) + 2
            If Not xScalingFactor = 1 Then
                dlg.Label1.Location = New Point(x, 6)
            End If
            dlg.Label1.TextAlign = ContentAlignment.MiddleCenter
            dlg.Button1.ImageAlign = ContentAlignment.MiddleCenter
            dlg.TopMost = True
            dlg.ShowDialog()
            dlg.Dispose()
            _setForegroundOfficeWindow()
        End If
        ' Cursor, Office input and the timer are restored on both paths, including when _CanClose
        ' refused.
        _StartMenu.Exam.PbpSaiten_Click = False
        Me.Cursor = Cursors.Default
        _OfcApp.Enabled = True
        ExamTime.Restart()

    End Sub

    ''' <summary>
    ''' Moves the current study file into the history "backup" folder and then deletes every
    ''' subfolder of the Desktop study-documents folder.
    ''' </summary>
    Private Sub _moveUserFile()
        ' Normally the file name is built from the category number; the review modes below rebuild
        ' it with ExamFileName and the question number.
        Dim userStudyFileNameNew As String = clsMosBase.ExamFileNameNew(_StartMenu.StudyFolder.Path, _NowQuest.FileName, _NowQuest.ExamNo, _ClsQuestCategory.CategoryNo)

        Dim userStudyFileNewPath As String = Path.Combine(_StartMenu.StudyFolder.Path, userStudyFileNameNew)

        Dim userStudyFileHistoryPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath(),
                "backup")
        If ReviewMode = ReviewModes.Pertask _
            Or ReviewMode = ReviewModes.Mark _
            Or ReviewMode = ReviewModes.Miss Then
            userStudyFileNameNew = clsMosBase.ExamFileName(_NowQuest.FileName, _NowQuest.ExamNo, _NowQuest.QuestNo)
            userStudyFileNewPath = Path.Combine(_StartMenu.StudyFolder.Path, userStudyFileNameNew)
            userStudyFileHistoryPath = Path.Combine(clsMosBase.GetHistoyFolderPath(),
                "backup")

        End If

        If Not Directory.Exists(userStudyFileHistoryPath) Then
            Directory.CreateDirectory(userStudyFileHistoryPath)
        End If

        If Not (_NowQuest.ExamNo = 1 And _NowQuest.QuestNo = 30) And
            Not (_NowQuest.ExamNo = 4 And _NowQuest.QuestNo = 35) Then
            Dim newfilePname As String = Path.Combine(userStudyFileHistoryPath,
                        userStudyFileNameNew)
            ' File.Copy does not overwrite, so an older backup of the same name is removed first.
            If IO.File.Exists(newfilePname) Then
                IO.File.Delete(newfilePname)
            End If
            IO.File.Copy(userStudyFileNewPath,
                    newfilePname)
            _OfcApp.CloseOffice(False)
            ' Office is closed and the code waits one second before the study file is deleted.
            Thread.Sleep(1000)

            IO.File.Delete(userStudyFileNewPath)
        End If

        Dim pdfdocPath As String = Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory),
                clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

        If Directory.Exists(pdfdocPath) Then
            ' The list includes nested folders; the Exists check is needed because a recursive
            ' delete of a parent has already removed its listed children.
            Dim files As String() = Directory.GetDirectories(pdfdocPath, "*", SearchOption.AllDirectories)
            If files.Length > 0 Then
                For index As Integer = 0 To files.Length - 1
                    If Directory.Exists(files(index)) Then
                        Directory.Delete(files(index),
                        True)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores backed-up files into the study folder, then empties and removes the backup folder.
    ''' </summary>
    Private Sub _removeUserFile()

        Dim userAnswerFileOldPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath(),
                    "backup")
        If Not Directory.Exists(userAnswerFileOldPath) Then Return
        Dim userAnswerDir As DirectoryInfo = New DirectoryInfo(userAnswerFileOldPath)

        Dim files() As FileInfo = userAnswerDir.GetFiles("*", SearchOption.AllDirectories)

        For Each f As FileInfo In files
            Dim fileName As String = f.Name
            ' Only the bare file name is used, so a file in a subfolder of the backup folder is
            ' looked for at the backup folder's top level.
            Dim userStudyFileNewPath As String = Path.Combine(_StartMenu.StudyFolder.Path,
                        fileName)
            Dim userAnswerFileOldPath2 As String = Path.Combine(userAnswerFileOldPath,
                        fileName)
            If IO.File.Exists(userAnswerFileOldPath2) Then
                ' An existing study file is never overwritten; the backup copy is deleted either
                ' way.
                If Not IO.File.Exists(userStudyFileNewPath) Then
                    IO.File.Copy(userAnswerFileOldPath2,
                             userStudyFileNewPath)
                End If
                IO.File.Delete(userAnswerFileOldPath2)
            End If
        Next
        _deleteAllFiles(userAnswerFileOldPath)
        ' Directory.Delete without the recursive flag throws unless the folder is empty by now,
        ' and _deleteAllFiles keeps .pdf and .doc files and leaves subfolders.
        Directory.Delete(userAnswerFileOldPath)
    End Sub

    ''' <summary>
    ''' First parks every study file that exists into backup, then restores the backup belonging to
    ''' the container at index.
    ''' </summary>
    Public Sub RefreshUserFile(ByVal index As Integer)
        '復活できる解答ファイルを元に戻す
        Dim userAnswerFileOldPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath(),
                      "backup")
        ' Tries all 40 combinations of exam 1–5 and number 1–8; each existing study file replaces
        ' its backup copy and is deleted once Office has closed the file.
        For excelIndx As Integer = 1 To 5
            For i As Integer = 1 To 8
                Dim filename As String = clsMosBase.ExamFileNameNew(_StartMenu.StudyFolder.Path,
                                        _NowQuest.FileName, CShort(excelIndx), CShort(i))
                Dim studyFileName As String = Path.Combine(_StartMenu.StudyFolder.Path,
                         filename)
                Dim examFileBackupold As String = Path.Combine(userAnswerFileOldPath,
                                filename)
                If IO.File.Exists(studyFileName) Then
                    If IO.File.Exists(examFileBackupold) Then
                        IO.File.Delete(examFileBackupold)
                    End If
                    If Not Directory.Exists(userAnswerFileOldPath) Then
                        Directory.CreateDirectory(userAnswerFileOldPath)
                    End If

                    IO.File.Copy(studyFileName,
                                examFileBackupold)

                    _OfcApp.CloseFile()


                    IO.File.Delete(studyFileName)
                End If
            Next
        Next
        Dim container As clsExamQuestContainer = _QuestContainerList.Item(index)

        Dim userStudyFileNameNew As String = clsMosBase.ExamFileNameNew(_StartMenu.StudyFolder.Path, container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.ProjectNo)

        Dim userStudyFileNewPath As String = Path.Combine(_StartMenu.StudyFolder.Path, userStudyFileNameNew)

        Dim userAnswerFileOldPath2 As String = Path.Combine(userAnswerFileOldPath,
                          userStudyFileNameNew)
        If IO.File.Exists(userAnswerFileOldPath2) Then
            ' This copy does not overwrite, so it throws if the target study file still exists.
            IO.File.Copy(userAnswerFileOldPath2,
                        userStudyFileNewPath)
        End If
    End Sub

    ''' <summary>
    ''' Moves each container's study file into backup, keeping any backup already there; the first
    ''' copy stored under a name wins.
    ''' </summary>
    Private Sub _removeUserFileForReview()
        Dim reviewFileHistoryPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath,
                          "backup")
        If Not Directory.Exists(reviewFileHistoryPath) Then
            Directory.CreateDirectory(reviewFileHistoryPath)
        End If

        For index As Integer = 0 To _QuestContainerList.Count - 1
            Dim container As clsExamQuestContainer = _QuestContainerList.Item(index)
            ' The category list must be loaded for the container's exam before GetCategory,
            ' because containers may come from different exams.
            _QuestCategoryList.SetCategoryList(container.ExamQuest.ExamNo)
            Dim category As clsExamQuestCategory = _QuestCategoryList.GetCategory(container.ExamQuest.QuestNo, False)

            Dim userStudyFileNameNew As String = clsMosBase.ExamFileName(container.ExamQuest.FileName, container.ExamQuest.ExamNo, category.CategoryNo)

            Dim userStudyFilePathNew As String = Path.Combine(_StartMenu.StudyFolder.Path, userStudyFileNameNew)

            Dim userStudyFileNewPathFile As String = Path.Combine(reviewFileHistoryPath,
                              userStudyFileNameNew)
            If File.Exists(userStudyFilePathNew) AndAlso File.Exists(userStudyFilePathNew) AndAlso Not File.Exists(userStudyFileNewPathFile) Then
                File.Copy(userStudyFilePathNew, userStudyFileNewPathFile)
                File.Delete(userStudyFilePathNew)
            End If


        Next

    End Sub

    ''' <summary>
    ''' Ends the glcnd.exe process, waits one second, then deletes every .pdf and .doc file anywhere
    ''' under the study folder.
    ''' </summary>
    Private Sub _deleteTmpFiles()
        '－－－glcnd.exe関連処理
        Dim param1 As String = "glcnd.exe"
        NativeMethods.ECISKUtilKillProcess(param1)

        System.Threading.Thread.Sleep(1000)
        '－－－glcnd.exe関連処理

        Dim pdflist = Directory.GetFiles(_StartMenu.StudyFolder.Path, "*.pdf", SearchOption.AllDirectories)
        For Each tmp As String In pdflist
            File.Delete(tmp)
        Next

        ' With a three-letter extension, Directory.GetFiles also matches longer extensions
        ' starting with it, so "*.doc" removes .docx files too.
        Dim filelosts = Directory.GetFiles(_StartMenu.StudyFolder.Path, "*.doc", SearchOption.AllDirectories)
        For Each tmp As String In filelosts
            File.Delete(tmp)
        Next

    End Sub

    ''' <summary>
    ''' Deletes every file below path, at any depth, except names ending in ".pdf" or ".doc"; the
    ''' check is case-sensitive, so "a.PDF" and "a.docx" are deleted. Folders are left in place.
    ''' </summary>
    Private Sub _deleteAllFiles(ByVal path As String)

        Dim infofiles = Directory.GetFiles(path, "*", SearchOption.AllDirectories)
        For Each tmp As String In infofiles
            If Not tmp.EndsWith(".pdf") And Not tmp.EndsWith(".doc") Then
                File.Delete(tmp)
            End If
        Next
    End Sub

    ''' <summary>履歴フォルダのファイルをバックアップフォルダにコピーする</summary>
    Private Sub _removeHistoryFileToBackup()
        ' The backup folder is created first so the copies below have a target.
        Dim reviewFileHistoryPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath(),
                          "backup")
        If Not Directory.Exists(reviewFileHistoryPath) Then
            Directory.CreateDirectory(reviewFileHistoryPath)
        End If


        ' timeStr is a form field: it takes the stored start string if there is one, otherwise the
        ' start time formatted as a 14-digit yyyyMMddHHmmss stamp.
        If _StartMenu.Exam.StartDateStr Is Nothing Then
            timeStr = _StartMenu.Exam.StartDate.ToString("yyyyMMddHHmmss")
        Else
            timeStr = _StartMenu.Exam.StartDateStr
        End If

        For index As Integer = 0 To _QuestContainerList.Count - 1
            Dim container As clsExamQuestContainer = _QuestContainerList.Item(index)
            _QuestCategoryList.SetCategoryList(container.ExamQuest.ExamNo)
            Dim category As clsExamQuestCategory = _QuestCategoryList.GetCategory(container.ExamQuest.QuestNo, False)

            ' The source is the review file for this exam and project inside the history subfolder
            ' named by timeStr.
            Dim examCandUserStudyFilePathNew As String = Path.Combine(
                    Path.Combine(clsMosBase.GetHistoyFolderPath,
                    timeStr),
                    clsMosBase.ExamReviewFileName(container.ExamQuest.ExamNo, container.ExamQuest.ProjectNo, timeStr))

            ' The target uses the same ExamFileName-by-category name as _removeUserFileForReview,
            ' so whichever of the two runs first fills the slot and the other skips it.
            Dim userStudyFileNewPathFile As String = Path.Combine(reviewFileHistoryPath,
                              clsMosBase.ExamFileName(container.ExamQuest.FileName, container.ExamQuest.ExamNo, category.CategoryNo))
            If File.Exists(examCandUserStudyFilePathNew) AndAlso File.Exists(examCandUserStudyFilePathNew) AndAlso Not File.Exists(userStudyFileNewPathFile) Then
                File.Copy(examCandUserStudyFilePathNew, userStudyFileNewPathFile)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Ensures the "reviewbackup" folder exists under the history folder; nothing is written into
    ''' it here.
    ''' </summary>
    Private Sub CreateDirectory_ReviewBackup()
        Dim reviewPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath(), "reviewbackup")
        If Not Directory.Exists(reviewPath) Then
            Directory.CreateDirectory(reviewPath)
        End If
    End Sub

End Class
