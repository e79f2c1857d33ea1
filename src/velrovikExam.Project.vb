' Rebuilds the exam form for one project: RefreshProject works out the start and current list
' indices, draws up to seven task tabs, places the next buttons, chooses a working document and
' opens it in Office, while _QuestEnd shuts the document down. RefreshProject moves data from the
' container list (_QuestContainerList) through the category list (_QuestCategoryList and
' _ClsQuestCategory). It leaves _QuestStartNum, _QuestCurrentNum, _QuestCurrentCnt and
' _QuestEndNum behind as shared state for the rest of the form. IsReview, ReviewMode, ReviewClick
' and the exam's IsRandom flag pick the branch at each stage. The steps run in a fixed order:
' indices, then the backup, tabs, layout, file paths, closing the old file, starting Office if
' needed, and opening the new file. _QuestEnd calls BeforeClose before closing the file and
' AfterClose after clearing the Word helper files.
#Region " Imports "

Imports System.IO

#End Region

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

#Region " 変数 "

#End Region


#Region " プロジェクト更新 "

    ''' <summary>
    ''' startNum is a zero-based index into _QuestContainerList and must be in range, because it is
    ''' indexed straight away. The Office window stays disabled from here until the last line, so
    ''' the user cannot act on it while tabs and documents change.
    ''' </summary>
    Public Sub RefreshProject(startNum As Integer)
        Me._OfcApp.Enabled = False
        Me._QuestContainerIndex = startNum
        Dim questContainer As clsExamQuestContainer = Me._QuestContainerList(startNum)

        'ランダムの場合 問題順序を再度セット
        If _StartMenu.Exam.IsRandom Then
            ' In random order, list positions do not follow QuestNo. The category list is rebuilt
            ' for this container's exam so that the project's first question can be found by
            ' searching the list.
            _QuestCategoryList = New clsExamQuestCategoryList
            _QuestCategoryList.SetCategoryList(questContainer.ExamQuest.ExamNo)
            _ClsQuestCategory = _QuestCategoryList.GetCategory(questContainer.ExamQuest.QuestNo, False)
            ' If no container matches, count stays 0, so the start and current indices fall back
            ' to the first list entry.
            Dim count = 0
            For value As Integer = 0 To _QuestContainerList.Count - 1
                ' Matching needs both QuestNo and ExamNo, because QuestNo values can repeat across
                ' exams in a mixed list.
                If _ClsQuestCategory.StartQuestNo = _QuestContainerList(value).ExamQuest.QuestNo AndAlso questContainer.ExamQuest.ExamNo = _QuestContainerList(value).ExamQuest.ExamNo Then
                    count = value
                    Exit For
                End If
            Next
            Me._QuestStartNum = count
            Me._QuestCurrentNum = count
        ElseIf IsReview = False Then
            ' This branch assumes list position equals QuestNo - 1. Example: startNum 11 looks up
            ' QuestNo 12; if that category starts at QuestNo 10, the start and current indices
            ' become 9.
            Me._QuestStartNum = _QuestCategoryList.GetCategory(startNum + 1, False).StartQuestNo - 1
            Me._QuestCurrentNum = _QuestCategoryList.GetCategory(startNum + 1, False).StartQuestNo - 1
        End If
        ' These review modes treat each entry on its own, so they override the indices above with
        ' startNum itself.
        If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
            Me._QuestStartNum = startNum
            Me._QuestCurrentNum = startNum
        ElseIf ReviewMode = ReviewModes.Project AndAlso _StartMenu.Exam.IsRandom = False Then
            ' Project review keeps the list in order but may skip entries. The start becomes the
            ' first container of the same ProjectNo whose Task is 1, while current still comes
            ' from the category's StartQuestNo.
            Dim count = 0
            For value As Integer = 0 To _QuestContainerList.Count - 1
                If _QuestContainerList(startNum).ExamQuest.ProjectNo = _QuestContainerList(value).ExamQuest.ProjectNo AndAlso _QuestContainerList(value).ExamQuest.Task = 1 Then
                    count = value
                    Exit For
                End If
            Next
            Me._QuestStartNum = count
            Me._QuestCurrentNum = _QuestCategoryList.GetCategory(startNum + 1, False).StartQuestNo - 1
        End If

        ' The backup is written only after the indices are settled, so it records the final
        ' _QuestStartNum.
        If ReviewClick Then
            Dim backup As New clsBackup()
            backup.WriteBackupXml(_StartMenu.Exam, _QuestContainerList, ReviewMode, _QuestStartNum)
        End If

        ' Both loops count Task 1 entries, one per project start: first over the whole list, then
        ' up to and including _QuestStartNum, which must therefore be a valid index.
        Dim questCnt As Integer = 0
        For cnt As Integer = 0 To _QuestContainerList.Count - 1
            Dim quest As clsExamQuestContainer = Me._QuestContainerList.Item(cnt)
            If quest.ExamQuest.Task = 1 Then
                questCnt = questCnt + 1
            End If
        Next
        Dim currentQuestCnt As Integer = 0
        For cnt As Integer = 0 To Me._QuestStartNum
            Dim quest As clsExamQuestContainer = Me._QuestContainerList.Item(cnt)
            If quest.ExamQuest.Task = 1 Then
                currentQuestCnt = currentQuestCnt + 1
            End If
        Next
        ' The category list is rebuilt in every mode, so the label, title and tab tests below all
        ' use the selected container's exam.
        Me._QuestCategoryList = New clsExamQuestCategoryList
        Me._QuestCategoryList.SetCategoryList(questContainer.ExamQuest.ExamNo)
        Me._ClsQuestCategory = Me._QuestCategoryList.GetCategory(questContainer.ExamQuest.QuestNo, False)
        ' The default label shows "project n / total". Review drops the total, and random order
        ' uses ProjectIndex in place of ProjectNo.
        lblProject.Text = String.Format("プロジェクト {0} / {1}", _NowQuest.ProjectNo, Me._QuestCategoryList.CategoryList.Count)

        If IsReview Then
            lblProject.Text = String.Format("プロジェクト {0}", questContainer.ExamQuest.ProjectNo)

        End If
        If _StartMenu.Exam.IsRandom Then

            If IsReview Then
                lblProject.Text = String.Format("プロジェクト {0}", questContainer.ExamQuest.ProjectIndex)
            Else
                lblProject.Text = String.Format("プロジェクト {0} / {1}", _NowQuest.ProjectIndex, Me._QuestCategoryList.CategoryList.Count)
            End If
        End If
        lblProjectTitle.Text = Me._ClsQuestCategory.Title

        If Label2.Visible = False Then
            ' The title may use the form width left over after the header buttons and labels, less
            ' a 150-pixel margin (160 when Label2 is shown, which is also subtracted). Its height
            ' is 16 pixels scaled by DPI, for example 144 / 96 * 16 = 24.
            lblProjectTitle.MaximumSize = New System.Drawing.Size(Me.Width - (pbpSaiten.Width + pbpStop.Width + pbpExit.Width + pbpReset.Width + pbpExamNext.Width + UcPictureButtonPanel1.Width) - (lblTime.Width + pbpExamList.Width + lblTitle.Width) - (150), clsCommon.GetDpi.x / 96 * 16)
        Else
            lblProjectTitle.MaximumSize = New System.Drawing.Size(Me.Width - (pbpSaiten.Width + pbpStop.Width + pbpExit.Width + pbpReset.Width + pbpExamNext.Width + UcPictureButtonPanel1.Width + Label2.Width) - (lblTime.Width + pbpExamList.Width + lblTitle.Width) - (160), clsCommon.GetDpi.x / 96 * 16)
        End If


        ' _QuestCurrentCnt counts the tabs made visible below. strName joins ExamNo and CategoryNo
        ' as text, for example exam 3 and category 2 give "32", to test whether a neighbouring
        ' container is in the same project.
        Me._QuestCurrentCnt = 0
        Dim strName As String = CStr(questContainer.ExamQuest.ExamNo) + CStr(Me._QuestCategoryList.GetCategory(questContainer.ExamQuest.QuestNo, False).CategoryNo)

        Dim pName As Integer
        pName = 0

        ' Tabs upt1 to upt7 stand for tasks 1 to 7. QuestNo - Task + index gives the QuestNo of
        ' task index in this project; for example, QuestNo 12 with Task 3 maps index 1 to 10 and
        ' index 3 to 12. The cast needs each of the seven controls to exist.
        For index As Integer = 1 To 7 Step 1
            Dim pictureBottonTabPanel As ucPictureTabPanel = CType(Me.Controls("upt" & index), ucPictureTabPanel)
            pictureBottonTabPanel.Saiten.Visible = False
            pictureBottonTabPanel.mark.Visible = False
            pictureBottonTabPanel.finmark.Visible = False
            ' Besides the category test, the list index _QuestStartNum - Task + index must satisfy
            ' 0 <= index < Count before that container is read.
            If Me._QuestCategoryList.IsCategoryInnerQuestNew(Me._ClsQuestCategory.CategoryNo, questContainer.ExamQuest.QuestNo - questContainer.ExamQuest.Task + index) AndAlso _QuestContainerList.Count >= _QuestStartNum - questContainer.ExamQuest.Task + index + 1 AndAlso _QuestStartNum - questContainer.ExamQuest.Task + index >= 0 Then
                Me._QuestCurrentCnt = Me._QuestCurrentCnt + 1
                Dim questContainerOld As clsExamQuestContainer = Me._QuestContainerList(_QuestStartNum - questContainer.ExamQuest.Task + index)
                If IsReview Then
                    If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                        If questContainer.ExamQuest.ProjectNo = questContainerOld.ExamQuest.ProjectNo AndAlso questContainer.ExamQuest.ExamNo = questContainerOld.ExamQuest.ExamNo Then
                            ' pName is 0 and is not reassigned in this method, so this test passes
                            ' whenever the task differs from index or ProjectNo is non-zero.
                            If questContainerOld.ExamQuest.Task <> index OrElse pName <> questContainerOld.ExamQuest.ProjectNo Then
                                pictureBottonTabPanel.Visible = True
                                pictureBottonTabPanel.BackColor = Color.FromArgb(204, 204, 204)
                                pictureBottonTabPanel.ForeColor = Color.Black
                                pictureBottonTabPanel.Saiten.ForeColor = Color.Red
                                pictureBottonTabPanel.Active = False
                                pictureBottonTabPanel.changeColor()
                            End If
                        Else
                            pictureBottonTabPanel.Visible = True
                            pictureBottonTabPanel.BackColor = Color.FromArgb(204, 204, 204)
                            pictureBottonTabPanel.ForeColor = Color.Black
                            pictureBottonTabPanel.Saiten.ForeColor = Color.Red
                            pictureBottonTabPanel.Active = False
                            pictureBottonTabPanel.changeColor()
                        End If

                    Else
                        If questContainer.ExamQuest.ProjectNo = questContainerOld.ExamQuest.ProjectNo AndAlso questContainer.ExamQuest.ExamNo = questContainerOld.ExamQuest.ExamNo Then
                            If questContainerOld.ExamQuest.Task = index AndAlso pName = questContainerOld.ExamQuest.ProjectNo Then
                                pictureBottonTabPanel.Visible = True
                                pictureBottonTabPanel.BackColor = Color.FromArgb(204, 120, 0)
                                pictureBottonTabPanel.ForeColor = Color.Black
                                pictureBottonTabPanel.Saiten.ForeColor = Color.Red
                                pictureBottonTabPanel.Active = False
                                pictureBottonTabPanel.changeColor()
                            End If

                        End If
                    End If

                End If
                ' A tab that passes the first test is shown in every mode; the review styling
                ' above only changes its colours.
                pictureBottonTabPanel.Visible = True
            ElseIf Me._QuestCategoryList.IsCategoryInnerQuest(Me._ClsQuestCategory.CategoryNo, questContainer.ExamQuest.QuestNo - questContainer.ExamQuest.Task + index) Then
                ' 内側（直前）

                If _ClsQuestCategory.EndQuestNo < questContainer.ExamQuest.QuestNo - questContainer.ExamQuest.Task + index Then
                    pictureBottonTabPanel.Visible = False
                Else
                    Me._QuestCurrentCnt = Me._QuestCurrentCnt + 1
                    If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                        pictureBottonTabPanel.Visible = True
                        pictureBottonTabPanel.BackColor = Color.FromArgb(204, 204, 204)
                        pictureBottonTabPanel.ForeColor = Color.Black
                        pictureBottonTabPanel.Saiten.ForeColor = Color.Red
                        pictureBottonTabPanel.Active = False
                        pictureBottonTabPanel.changeColor()
                    Else
                        pictureBottonTabPanel.Visible = True
                        ' Only the tab whose index equals the current QuestNo is drawn as active
                        ' in orange.
                        If questContainer.ExamQuest.QuestNo = index Then
                            pictureBottonTabPanel.BackColor = Color.FromArgb(204, 120, 0)
                            pictureBottonTabPanel.ForeColor = Color.White
                            pictureBottonTabPanel.Saiten.ForeColor = Color.Red
                            pictureBottonTabPanel.Active = True
                            pictureBottonTabPanel.changeColor()
                        End If
                    End If
                End If

            Else
                '外側
                If _QuestContainerList.Count > startNum + index - 1 Then
                    Dim questContainerOld As clsExamQuestContainer = Me._QuestContainerList(startNum + index - 1)
                    Dim strNameOld As String = CStr(questContainerOld.ExamQuest.ExamNo) + CStr(Me._QuestCategoryList.GetCategory(questContainerOld.ExamQuest.QuestNo, False).CategoryNo)
                    If strNameOld = strName AndAlso _QuestContainerList.Count >= _QuestStartNum - questContainer.ExamQuest.Task + index + 1 Then
                        Me._QuestCurrentCnt = Me._QuestCurrentCnt + 1
                        pictureBottonTabPanel.Visible = True
                        strName = strNameOld
                    Else

                        pictureBottonTabPanel.Visible = False
                    End If
                Else
                    pictureBottonTabPanel.Visible = False
                End If
            End If
        Next

        ' Once visibility is set, a second pass styles tabs by each container's Task, showing
        ' marks and the 〇/× result in Saiten.
        If IsReview Then
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                For cnt As Integer = 0 To _QuestContainerList.Count - 1
                    Dim pContainer As clsExamQuestContainer = _QuestContainerList.Item(cnt)
                    Dim pUcPictureBottonTabPanel As ucPictureTabPanel = CType(Me.Controls("upt" & pContainer.ExamQuest.Task), ucPictureTabPanel)
                    ' In per-task review modes only the container at startNum is styled, and only
                    ' if it is in the same project and exam.
                    If questContainer.ExamQuest.ProjectNo = pContainer.ExamQuest.ProjectNo AndAlso startNum = cnt AndAlso questContainer.ExamQuest.ExamNo = pContainer.ExamQuest.ExamNo Then
                        pUcPictureBottonTabPanel.Saiten.Visible = False
                        pUcPictureBottonTabPanel.mark.Visible = pContainer.ExamQuest.Mark
                        pUcPictureBottonTabPanel.finmark.Visible = pContainer.ExamQuest.FinMark
                        If pContainer.ExamQuest.ReviewResult = clsResult.ResultTypes.None Then
                            pUcPictureBottonTabPanel.Visible = True
                            pUcPictureBottonTabPanel.BackColor = Color.FromArgb(204, 120, 0)
                            pUcPictureBottonTabPanel.ForeColor = Color.White
                            pUcPictureBottonTabPanel.Saiten.ForeColor = Color.White
                        Else
                            pUcPictureBottonTabPanel.Saiten.ForeColor = Color.White
                            pUcPictureBottonTabPanel.Saiten.Visible = True
                            ' ReviewResult wins over Result. If neither gives Right or Miss,
                            ' Saiten keeps whatever text it had before.
                            If pContainer.ExamQuest.ReviewResult = clsResult.ResultTypes.Right Then
                                pUcPictureBottonTabPanel.Saiten.Text = "〇"
                            ElseIf pContainer.ExamQuest.ReviewResult = clsResult.ResultTypes.Miss Then
                                pUcPictureBottonTabPanel.Saiten.Text = "×"
                            ElseIf pContainer.ExamQuest.Result = clsResult.ResultTypes.Right Then
                                pUcPictureBottonTabPanel.Saiten.Text = "〇"
                            ElseIf pContainer.ExamQuest.Result = clsResult.ResultTypes.Miss Then
                                pUcPictureBottonTabPanel.Saiten.Text = "×"
                            End If

                        End If
                        ' The selected tab always ends up orange with white text, whatever its
                        ' result was.
                        pUcPictureBottonTabPanel.Visible = True
                        pUcPictureBottonTabPanel.BackColor = Color.FromArgb(204, 120, 0)
                        pUcPictureBottonTabPanel.ForeColor = Color.White
                        pUcPictureBottonTabPanel.Saiten.ForeColor = Color.White
                    End If

                Next
            Else

                For Each pContainer In _QuestContainerList
                    Dim pUcPictureBottonTabPanel As ucPictureTabPanel = CType(Me.Controls("upt" & pContainer.ExamQuest.Task), ucPictureTabPanel)

                    ' Every task of the current project and exam is styled here, not just the
                    ' current one.
                    If questContainer.ExamQuest.ProjectNo = pContainer.ExamQuest.ProjectNo AndAlso questContainer.ExamQuest.ExamNo = pContainer.ExamQuest.ExamNo Then
                        pUcPictureBottonTabPanel.Saiten.Visible = False
                        pUcPictureBottonTabPanel.mark.Visible = pContainer.ExamQuest.Mark
                        pUcPictureBottonTabPanel.finmark.Visible = pContainer.ExamQuest.FinMark

                        If pContainer.ExamQuest.ReviewResult = clsResult.ResultTypes.None Then
                            pUcPictureBottonTabPanel.Visible = True
                        Else
                            ' Only the current question's Saiten turns white so that it stays
                            ' readable on the orange tab; the others keep their existing colour.
                            If questContainer.ExamQuest.QuestNo = pContainer.ExamQuest.QuestNo Then
                                pUcPictureBottonTabPanel.Saiten.ForeColor = Color.White
                            End If

                            pUcPictureBottonTabPanel.Saiten.Visible = True
                            If pContainer.ExamQuest.ReviewResult = clsResult.ResultTypes.Right Then
                                pUcPictureBottonTabPanel.Saiten.Text = "〇"
                            ElseIf pContainer.ExamQuest.ReviewResult = clsResult.ResultTypes.Miss Then
                                pUcPictureBottonTabPanel.Saiten.Text = "×"
                            ElseIf pContainer.ExamQuest.Result = clsResult.ResultTypes.Right Then
                                pUcPictureBottonTabPanel.Saiten.Text = "〇"
                            ElseIf pContainer.ExamQuest.Result = clsResult.ResultTypes.Miss Then
                                pUcPictureBottonTabPanel.Saiten.Text = "×"
                            End If
                        End If

                        If questContainer.ExamQuest.QuestNo = pContainer.ExamQuest.QuestNo Then
                            pUcPictureBottonTabPanel.Visible = True
                            pUcPictureBottonTabPanel.BackColor = Color.FromArgb(204, 120, 0)
                            pUcPictureBottonTabPanel.ForeColor = Color.White
                            pUcPictureBottonTabPanel.Saiten.ForeColor = Color.White
                        End If
                        pUcPictureBottonTabPanel.changeColor()
                    End If
                Next
            End If
        Else
            For Each pContainer In _QuestContainerList
                Dim pUcPictureBottonTabPanel As ucPictureTabPanel = CType(Me.Controls("upt" & pContainer.ExamQuest.Task), ucPictureTabPanel)

                If questContainer.ExamQuest.ProjectNo = pContainer.ExamQuest.ProjectNo AndAlso questContainer.ExamQuest.ExamNo = pContainer.ExamQuest.ExamNo Then
                    pUcPictureBottonTabPanel.Saiten.Visible = False
                    pUcPictureBottonTabPanel.mark.Visible = pContainer.ExamQuest.Mark
                    pUcPictureBottonTabPanel.finmark.Visible = pContainer.ExamQuest.FinMark

                    ' Outside review, results appear only after ReviewClick, and only Result is
                    ' consulted.
                    If Me.ReviewClick = True Then
                        If pContainer.ExamQuest.Result = clsResult.ResultTypes.None Then
                            pUcPictureBottonTabPanel.Visible = True
                        Else
                            pUcPictureBottonTabPanel.Saiten.ForeColor = Color.White
                            pUcPictureBottonTabPanel.Saiten.Visible = True
                            If pContainer.ExamQuest.Result = clsResult.ResultTypes.Right Then
                                pUcPictureBottonTabPanel.Saiten.Text = "〇"
                            ElseIf pContainer.ExamQuest.Result = clsResult.ResultTypes.Miss Then
                                pUcPictureBottonTabPanel.Saiten.Text = "×"
                            End If
                        End If
                    End If

                    If questContainer.ExamQuest.QuestNo = pContainer.ExamQuest.QuestNo Then
                        pUcPictureBottonTabPanel.Visible = True
                        pUcPictureBottonTabPanel.BackColor = Color.FromArgb(204, 120, 0)
                        pUcPictureBottonTabPanel.ForeColor = Color.White
                        pUcPictureBottonTabPanel.Saiten.ForeColor = Color.White
                    End If

                    pUcPictureBottonTabPanel.changeColor()
                End If
            Next
        End If
        '外側左
        Dim outerLeft As Integer
        '直前左
        Dim outerBeforeLeft As Integer
        Dim backLeft As Integer

        ' Each offset measures how far a control exceeds its base size, so the layout below scales
        ' with wider controls.
        outerLeft = PanelLeft.Width - 60
        outerBeforeLeft = pbpPreOverview.Width - 50
        backLeft = upt1.Width - 92

        ' X = (upt1.Width + 5) * visible tabs + 151 + both offsets. Example: upt1 92 wide,
        ' PanelLeft 60 and pbpPreOverview 50 with 3 tabs gives 97 * 3 + 151 = 442. Y is 4 pixels
        ' scaled by DPI.
        Me.pbpNextOverview.Location = New System.Drawing.Point(((97 + backLeft) * _QuestCurrentCnt) + 151 + outerLeft + outerBeforeLeft, clsCommon.GetDpi.x / 96 * 4)
        Me.pbpNextTask.Location = New System.Drawing.Point((97 + backLeft) * _QuestCurrentCnt + 151 + outerLeft + outerBeforeLeft, clsCommon.GetDpi.x / 96 * 4)

        ' This is the zero-based index of the last visible tab, so -1 when no tab was shown.
        Me._QuestEndNum = _QuestCurrentCnt - 1

        ' 操作説明ボタン制御（問題により変わることもある）
        pbpPreTask.Visible = False
        ' These helper buttons start hidden for every project; per-question code may show them
        ' again.
        pbpNextTask.Visible = False
        pbpPreOverview.Visible = False

        pbpHusen.Visible = False '付箋紙
        pbpKanryo.Visible = False '完了
        pbpAnime.Visible = False '連想ゲーム
        AnimeBorder.Visible = False

        ' ［$練習フォルダ（ドキュメント保存先）］の指定
        Dim fPath As String = Path.Combine(_StartMenu.StudyFolder.Path, clsMosBase.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.QuestNo))
        ' By default the working file and its copy in the history backup folder are named per
        ' question by ExamFileName.
        Dim fPathBackUp As String = Path.Combine(Path.Combine(clsMosBase.GetHistoyFolderPath, "backup"), clsMosBase.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.QuestNo))

        ' Modes other than per-task review work on one file per category, named by
        ' ExamFileNameNew.
        If Not (ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss) Then
            fPath = Path.Combine(_StartMenu.StudyFolder.Path, clsMosBase.ExamFileNameNew(_StartMenu.StudyFolder.Path, Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._ClsQuestCategory.CategoryNo))
            fPathBackUp = Path.Combine(Path.Combine(clsMosBase.GetHistoyFolderPath, "backup"), clsMosBase.ExamFileNameNew(_StartMenu.StudyFolder.Path, Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._ClsQuestCategory.CategoryNo))
        End If

        ' The previous document is closed before any file below is deleted, copied or opened.
        _OfcApp.CloseFile()


        If IsReview Then

            If Not (ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss) Then
                ' timeStr is the 14-digit yyyyMMddHHmmss stamp of the exam start. An explicit
                ' StartDateStr takes precedence over the date.
                If (_StartMenu.Exam.StartDateStr Is Nothing) Then
                    If timeStr Is Nothing Then
                        timeStr = _StartMenu.Exam.StartDate.ToString("yyyyMMddHHmmss")
                    End If
                Else
                    timeStr = _StartMenu.Exam.StartDateStr
                    ' On the first boot only, any existing working file is deleted so the project
                    ' restarts from its template. FirstBoot is then cleared so later calls keep
                    ' the file.
                    If _StartMenu.Exam.FirstBoot = True Then
                        If File.Exists(fPath) Then File.Delete(fPath)
                        _StartMenu.Exam.FirstBoot = False
                    End If
                End If

            Else
                If (_StartMenu.Exam.StartDateStr Is Nothing) Then
                    If timeStr Is Nothing Then
                        timeStr = _StartMenu.Exam.StartDate.ToString("yyyyMMddHHmmss")
                    End If
                Else
                    timeStr = _StartMenu.Exam.StartDateStr
                End If
                ' Per-task review always goes back to per-question file names, whatever the
                ' earlier branches set.
                fPath = Path.Combine(_StartMenu.StudyFolder.Path, clsMosBase.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.QuestNo))
                fPathBackUp = Path.Combine(Path.Combine(clsMosBase.GetHistoyFolderPath, "backup"), clsMosBase.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.QuestNo))
            End If

        Else
            ' Outside review the stamp is always rebuilt from StartDate, overwriting any earlier
            ' value.
            timeStr = _StartMenu.Exam.StartDate.ToString("yyyyMMddHHmmss")
        End If

        ' Officeが起動していなければ起動する
        If Me._OfcApp.Hwnd = IntPtr.Zero Then
            Try
                Me._NowQuest.OfficeResult.BeforeOpen(True)
            Catch ex As Exception

            End Try
            If Not Me._OfcApp.OpenOffice(Me._NowQuest.OfficeResult.StudyCurrentFolderPath, True) Then
                dlgMessage.ShowDialog(clsMos.TextName + " の起動に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' A failed launch cleans up Office processes and then ends the whole application
                ' through End.
                Me._OfcApp.ZombiBuster()
                End
            End If
        End If

        If IsReview Then
            If Not (ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss) Then
                ' fPath1 is where a fresh template copy goes when neither the working file nor its
                ' backup exists.
                Dim fPath1 As String = Path.Combine(_StartMenu.StudyFolder.Path, Me._ClsQuestCategory.Template)
                Dim fPathBackUp1 As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")
                ' When the exam image template is missing, nothing is opened in this review
                ' branch.
                If File.Exists(clsMosBase.GetExamImageFilePath(Me._NowQuest.ExamNo, Me._ClsQuestCategory.Template)) Then
                    ' Resuming is allowed after ReviewClick or when a backup folder exists. The
                    ' order is the working file, then the backup copied into place, then a fresh
                    ' template.
                    If ReviewClick OrElse Directory.Exists(fPathBackUp1) Then
                        If File.Exists(fPath) Then
                            Me._OfcApp.OpenFile(fPath)
                        Else
                            If File.Exists(fPathBackUp) Then
                                ' Copy without overwrite is safe here, because this branch runs
                                ' only when fPath does not exist.
                                File.Copy(fPathBackUp, fPath)
                                Me._OfcApp.OpenFile(fPath)
                            Else
                                File.Copy(clsMosBase.GetExamImageFilePath(Me._NowQuest.ExamNo, Me._ClsQuestCategory.Template), fPath1, True)
                                Me._OfcApp.OpenFile(fPath1)
                            End If

                        End If
                    Else
                        ' Both branches copy the template over fPath1, overwriting it; the first
                        ' creates the study folder first.
                        If Not Directory.Exists(_StartMenu.StudyFolder.Path) Then
                            Directory.CreateDirectory(_StartMenu.StudyFolder.Path)
                            File.Copy(clsMosBase.GetExamImageFilePath(Me._NowQuest.ExamNo, Me._ClsQuestCategory.Template), fPath1, True)
                            Me._OfcApp.OpenFile(fPath1)
                        Else
                            File.Copy(clsMosBase.GetExamImageFilePath(Me._NowQuest.ExamNo, Me._ClsQuestCategory.Template), fPath1, True)
                            Me._OfcApp.OpenFile(fPath1)
                        End If
                    End If
                End If
            Else
                Dim fPath1 As String = Path.Combine(_StartMenu.StudyFolder.Path, clsMosBase.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.QuestNo))
                Dim fPathBackUp1 As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")
                fPathBackUp = Path.Combine(fPathBackUp1, clsMosBase.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.QuestNo))

                ' Per-task review still tests for the category template image, but what it copies
                ' is the exam file named by FileName.
                If File.Exists(clsMosBase.GetExamImageFilePath(Me._NowQuest.ExamNo, Me._ClsQuestCategory.Template)) Then
                    If ReviewClick OrElse Directory.Exists(fPathBackUp1) Then
                        If File.Exists(fPath) Then
                            Me._OfcApp.OpenFile(fPath)
                        Else
                            If File.Exists(fPathBackUp) Then
                                File.Copy(fPathBackUp, fPath)
                                Me._OfcApp.OpenFile(fPath)
                            Else
                                File.Copy(clsMosBase.GetExamFilePath(Me._NowQuest.ExamNo, Me._NowQuest.FileName), fPath1, True)
                                Me._OfcApp.OpenFile(fPath1)
                            End If
                        End If
                    Else
                        If Not Directory.Exists(_StartMenu.StudyFolder.Path) Then
                            Directory.CreateDirectory(_StartMenu.StudyFolder.Path)
                            File.Copy(clsMosBase.GetExamFilePath(Me._NowQuest.ExamNo, Me._NowQuest.FileName), fPath1, True)
                            Me._OfcApp.OpenFile(fPath1)
                        Else
                            File.Copy(clsMosBase.GetExamFilePath(Me._NowQuest.ExamNo, Me._NowQuest.FileName), fPath1, True)
                            Me._OfcApp.OpenFile(fPath1)
                        End If
                    End If
                End If
            End If


        Else
            ' Outside review, the working file is preferred, then its backup, then the template.
            ' Nothing opens when the template image is missing.
            If File.Exists(fPath) Then
                Me._OfcApp.OpenFile(fPath)
            Else
                If File.Exists(fPathBackUp) Then
                    File.Copy(fPathBackUp, fPath)
                    Me._OfcApp.OpenFile(fPath)
                Else
                    Dim fPath1 As String = Path.Combine(_StartMenu.StudyFolder.Path, Me._ClsQuestCategory.Template)
                    If File.Exists(clsMosBase.GetExamImageFilePath(Me._NowQuest.ExamNo, Me._ClsQuestCategory.Template)) Then
                        If Not Directory.Exists(_StartMenu.StudyFolder.Path) Then
                            Directory.CreateDirectory(_StartMenu.StudyFolder.Path)
                        End If
                        File.Copy(clsMosBase.GetExamImageFilePath(Me._NowQuest.ExamNo, Me._ClsQuestCategory.Template), fPath1, True)
                        Me._OfcApp.OpenFile(fPath1)
                    End If
                End If
            End If
        End If
        Try
            ' The flag tells the project hook whether a per-task review mode is active. Its errors
            ' are ignored so that the window is still re-enabled.
            _NowCategoryQuest.OfficeResult.BeforeProject(ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss)
        Catch ex As Exception

        End Try
        Me._OfcApp.Enabled = True

    End Sub




    ''' <summary>
    ''' Opens the .dotx template in the study folder if it exists, otherwise the .docx file.
    ''' </summary>
    Private Sub _Exam3_Project3()
        ' Path.Combine with one argument returns that path as is.
        Dim dPath As String = Path.Combine(_StartMenu.StudyFolder.Path)
        Dim oPath As String = Path.Combine(dPath, "mogi3-project3.docx")
        Dim fPath As String = Path.Combine(dPath, "申込書.dotx")
        If File.Exists(fPath) Then
            Me._OfcApp.OpenFile(fPath)
        Else
            Me._OfcApp.OpenFile(oPath)
        End If
    End Sub
    ''' <summary>
    ''' Opens the .docx version when it exists, otherwise falls back to the .doc file of the same
    ''' name.
    ''' </summary>
    Private Sub _Exam4_Project8()
        Dim dPath As String = Path.Combine(_StartMenu.StudyFolder.Path)
        Dim oPath As String = Path.Combine(dPath, "mogi4-project8.doc")
        Dim fPath As String = Path.Combine(dPath, "mogi4-project8.docx")
        If File.Exists(fPath) Then
            Me._OfcApp.OpenFile(fPath)
        Else
            Me._OfcApp.OpenFile(oPath)
        End If
    End Sub


    ''' <summary>
    ''' Closes the current question's document and runs its close hooks. Every step swallows its own
    ''' exceptions, so a failure never stops the steps after it, and the outer Try swallows the
    ''' rest.
    ''' </summary>
    Private Sub _QuestEnd(Optional isForce As Boolean = False)
        Try

            ' All work is skipped when the held handle no longer names a window.
            If NativeMethods.IsWindow(_OfcApp.Hwnd) Then
                ' アイテム削除のために問題終了前にコールする
                Try
                    ' BeforeClose must run while the document is still open, so it comes before
                    ' CloseFile.
                    _NowQuest.OfficeResult.BeforeClose()
                Catch ex As Exception

                End Try

                Try
                    _OfcApp.CloseFile()
                Catch ex As Exception

                End Try

                ' Office itself is closed only when the window has gone after closing the file, or
                ' when isForce asks for it.
                If NativeMethods.IsWindow(_OfcApp.Hwnd) = 0 Or isForce = True Then
                    _OfcApp.CloseOffice(True)
                End If

                Dim listGalFilePath As String = clsWordQuest.GetListGalFileName()
                Dim storeListGalFilePath As String = clsWordQuest.GetStoreListGalFileName()
                ' Only one gallery file is deleted: the main path if it exists, otherwise the
                ' stored path.
                If File.Exists(listGalFilePath) Then
                    'ギャラリーファイルはクリアする
                    File.Delete(listGalFilePath)
                ElseIf File.Exists(storeListGalFilePath) Then
                    'ギャラリーファイルはクリアする
                    File.Delete(storeListGalFilePath)
                End If

                Dim SourcesxmlFilePath As String = clsWordQuest.GetSourcesxmlFileName()
                Dim storeSourcesxmlFilePath As String = clsWordQuest.GetStoreSourcesxmlFileName()
                ' The sources XML follows the same rule: the first of the two paths that exists is
                ' deleted.
                If File.Exists(SourcesxmlFilePath) Then
                    File.Delete(SourcesxmlFilePath)
                ElseIf File.Exists(storeSourcesxmlFilePath) Then
                    File.Delete(storeSourcesxmlFilePath)
                End If

                ' アイテム削除のために問題終了後（表示）をコールする
                Try
                    ' AfterClose runs last, after the document is closed and the helper files are
                    ' removed.
                    _NowQuest.OfficeResult.AfterClose()
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region


End Class
