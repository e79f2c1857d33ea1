' Drives movement through the exam form's task tab panels (ucPictureTabPanel controls named upt1,
' upt2, …) and across projects, and records flag and completion marks onto the question
' containers. The handlers share _QuestContainerList and its indexes: _QuestStartNum (first entry
' of the shown page), _QuestCurrentNum (selected entry) and _QuestCurrentCnt. They also share
' _NowQuest, IsReview and ReviewMode, which separates the per-task review modes (Pertask, Mark,
' Miss) from the project-by-project flow. Leaving a project follows a fixed order: _CanClose
' confirms, ExamTime pauses, allActiveOff resets panels, the user file is saved, the Office app
' closes, the gallery and sources xml files are deleted and IsNotAnswered is updated. The next
' target is then loaded with _moveUserFile, a backup write and RefreshProject, or else a fresh
' velrovikExamList opens. WndProc keeps the window from being closed or resized through its frame
' and lets it be dragged by its client area.
Imports Microsoft.Vbe.Interop
Imports log4net

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

#Region "変数定義"
    'ロガー定義

    '呼び出し元フォーム

    '操作するOfficeアプリ

    '解答時間

    'レビューするか否か

    '呼び出したレビューページ

    'レビューもしくは各問題データコンテナ

    '該当の試験ページ

    '現在の問題開始番号

    '現在の問題終了番号

    '現在のページで表示中の問題No

    '現在のページで表示中の問題数

    '現在のProjectの数

#End Region

    ''' <summary>
    ''' Restores the idle look of tab panel 7 (white back, black text, red score text) when the
    ''' pointer leaves it, unless that panel is active. In the per-task review modes Pertask, Mark
    ''' and Miss the handler changes nothing. In the other review modes the reset also requires a
    ''' task-7 entry that belongs to the current project and exam.
    ''' </summary>
    Private Sub upt7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt7.ucPictureTabPanel_MouseLeave
        If IsReview Then

            'レビューモード 
            Dim MiTaskFlag As Boolean = True

            ' MiTaskFlag ends up True only outside the per-task modes, the opposite meaning of the
            ' same-named flag in PbpExamNext_Click.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                MiTaskFlag = False
            End If

            If MiTaskFlag Then
                ' 問題Noを順次確認
                For i As Integer = 0 To _QuestContainerList.Count - 1
                    If _QuestContainerList(i).ExamQuest.Task = 7 Then
                        Dim container As clsExamQuestContainer = _QuestContainerList(i)
                        ' Matches on ProjectNo and ExamNo only, so task-7 entries of other
                        ' projects or exams are ignored; if several entries match, the same reset
                        ' simply runs again.
                        If _NowQuest.ProjectNo = container.ExamQuest.ProjectNo AndAlso _NowQuest.ExamNo = container.ExamQuest.ExamNo Then
                            '現在のProjectのTask7であった場合

                            If _QuestContainerList.Count >= _QuestStartNum - container.ExamQuest.Task + 1 + 1 Then
                                ' Reached only when the list holds at least _QuestStartNum - Task
                                ' + 2 entries; with Task 7 and _QuestStartNum 10 that means 5 or
                                ' more entries.
                                If Not upt7.Active Then
                                    upt7.BackColor = Color.White
                                    upt7.ForeColor = Color.Black
                                    upt7.Saiten.ForeColor = Color.Red
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Review mode never falls through to the unconditional reset below.
            Exit Sub
        End If

        ' Outside review mode the panel is reset whenever it is not active, with no check against
        ' the question list.
        If Not upt7.Active Then
            upt7.BackColor = Color.White
            upt7.ForeColor = Color.Black
            upt7.Saiten.ForeColor = Color.Red
        End If

    End Sub

    ''' <summary>
    ''' Puts tab panels back into the unselected state: white background, black text, red score
    ''' text, inactive, bottom panel shown and label font regular. Callers run it first and then
    ''' highlight one panel themselves. Only direct children of the form whose type is exactly
    ''' ucPictureTabPanel are touched; the exact GetType comparison skips subclasses and panels
    ''' nested inside other containers.
    ''' </summary>
    Public Sub allActiveOff()

        ' Outside Pertask, Mark and Miss every panel is reset with no exception.
        If Not ReviewMode = ReviewModes.Pertask And Not ReviewMode = ReviewModes.Mark And Not ReviewMode = ReviewModes.Miss Then
            For Each c As Control In Me.Controls
                If c.GetType() Is GetType(ucPictureTabPanel) Then
                    Dim uPanel As ucPictureTabPanel = c
                    uPanel.BackColor = Color.White
                    uPanel.ForeColor = Color.Black
                    uPanel.Saiten.ForeColor = Color.Red
                    uPanel.Active = False
                    uPanel.pnlButtom.Visible = True

                    ' A new Font is built from the current one with only the style changed; the
                    ' old font is disposed after the label has taken the new one, so the label
                    ' never holds a disposed font.
                    Dim oldFont As Font = uPanel.Label.Font
                    Dim nFont As New Font(oldFont, FontStyle.Regular)
                    uPanel.Label.Font = nFont
                    oldFont.Dispose()
                End If
            Next
        Else

            '現在のページ内にある現在のカテゴリの場合
            '現在選択している問題
            Dim project As Integer = 0
            ' In the per-task modes, panels whose background is the gray 204,204,204 are left
            ' exactly as they are, so that gray state survives a reset; all other panels are reset
            ' and then changeColor is called on them.
            For Each c As Object In Me.Controls
                If c.GetType() Is GetType(ucPictureTabPanel) Then
                    Dim uPanel As ucPictureTabPanel = c
                    If uPanel.BackColor <> Color.FromArgb(204, 204, 204) Then
                        uPanel.BackColor = Color.White
                        uPanel.ForeColor = Color.Black
                        uPanel.Saiten.ForeColor = Color.Red
                        uPanel.Active = False
                        uPanel.pnlButtom.Visible = True

                        Dim oldFont As Font = uPanel.Label.Font
                        Dim nFont As New Font(oldFont, FontStyle.Regular)
                        uPanel.Label.Font = nFont
                        oldFont.Dispose()

                        uPanel.changeColor()
                    End If
                End If
            Next

            ' This branch needs _QuestStartNum to be a valid index into _QuestContainerList,
            ' otherwise the indexer throws.
            Dim container As clsExamQuestContainer = _QuestContainerList(_QuestStartNum)

            If _QuestContainerList.Count >= _QuestStartNum - container.ExamQuest.Task + 1 + 1 Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the flag (hold) marker on the selected task and copies the resulting marker
    ''' visibility into ExamQuest.Mark of each matching container, so the state is kept in the
    ''' question data and not only on the panel. Both the toolbar button and the marker picture
    ''' raise it. Only an Active panel that is not in Overview state is handled; with no such panel
    ''' nothing changes apart from the log entry.
    ''' </summary>
    Private Sub PbpHusen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbpHusen.Click, HusenMark.Click

        '保留処理が実行されたことを記録
        logger.Info("F02E11")

        '現在のパネルのみ処理
        For Each c As Control In Me.Controls
            If c.GetType() Is GetType(ucPictureTabPanel) Then
                Dim uPanel As ucPictureTabPanel = c
                If uPanel.Active Then
                    If Not uPanel.Overview Then
                        '保留マークピクチャー表示処理
                        uPanel.changeMaker()

                        'Projectが別でも探す対策
                        For i As Integer = 0 To _QuestContainerList.Count - 1
                            ' Outside review mode the match depends on ordering. Random exams
                            ' compare QuestNo, ProjectNo and ExamNo with the entry at
                            ' _QuestCurrentNum. Fixed-order exams treat QuestNo as
                            ' _QuestCurrentNum + 1 within the current project.
                            If Not IsReview Then

                                If _StartMenu.Exam.IsRandom Then
                                    If _QuestContainerList(i).ExamQuest.QuestNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo AndAlso _
                                    _QuestContainerList(i).ExamQuest.ProjectNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ProjectNo AndAlso _
                                    _QuestContainerList(i).ExamQuest.ExamNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ExamNo Then

                                        '問題リストの中にあり、画面上のProjectと同じもの

                                        Dim container As clsExamQuestContainer = _QuestContainerList(i)
                                        ' The marker's visibility as left by changeMaker is what
                                        ' gets stored, so the stored mark follows what the panel
                                        ' shows.
                                        container.ExamQuest.Mark = uPanel.mark.Visible

                                    End If
                                Else
                                    ' Fixed order assumes QuestNo is one-based and lines up with
                                    ' the list index: with _QuestCurrentNum 4, the entry with
                                    ' QuestNo 5 in _NowQuest's project gets the mark.
                                    If _QuestContainerList(i).ExamQuest.QuestNo = _QuestCurrentNum + 1 AndAlso _
                                    _QuestContainerList(i).ExamQuest.ProjectNo = _NowQuest.ProjectNo Then

                                        '問題リストの中にあり、画面上のProjectと同じもの

                                        Dim container As clsExamQuestContainer = _QuestContainerList(i)
                                        container.ExamQuest.Mark = uPanel.mark.Visible

                                    End If
                                End If

                            Else
                                If _StartMenu.Exam.IsRandom Then
                                    If _QuestContainerList.Count >= _QuestCurrentNum Then


                                        ' In review mode the entry at _QuestCurrentNum is the
                                        ' reference; random exams compare project, question and
                                        ' exam numbers, while the fixed-order branch below leaves
                                        ' ExamNo out.
                                        If _QuestContainerList(i).ExamQuest.ProjectNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ProjectNo AndAlso
                                        _QuestContainerList(i).ExamQuest.QuestNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo AndAlso
                                        _QuestContainerList(i).ExamQuest.ExamNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ExamNo Then

                                            Dim container As clsExamQuestContainer = _QuestContainerList(i)
                                            container.ExamQuest.Mark = uPanel.mark.Visible

                                        End If
                                    End If
                                Else
                                    If _QuestContainerList.Count >= _QuestCurrentNum Then


                                        ' Without ExamNo in the comparison, entries of different
                                        ' exams that share these project and question numbers all
                                        ' receive the same mark.
                                        If _QuestContainerList(i).ExamQuest.ProjectNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ProjectNo AndAlso
                                        _QuestContainerList(i).ExamQuest.QuestNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo Then

                                            Dim container As clsExamQuestContainer = _QuestContainerList(i)
                                            container.ExamQuest.Mark = uPanel.mark.Visible

                                        End If
                                    End If
                                End If
                            End If


                        Next
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same flow as PbpHusen_Click but for the completion marker: changeFinMaker updates the panel,
    ''' and its finmark visibility is copied into ExamQuest.FinMark of the matching containers under
    ''' the same four matching rules.
    ''' </summary>
    Private Sub PbpKanryo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbpKanryo.Click, KanryoMark.Click

        '完了処理が実行されたことを記録
        logger.Info("F02E12")

        For Each c As Control In Me.Controls
            If c.GetType() Is GetType(ucPictureTabPanel) Then
                Dim uPanel As ucPictureTabPanel = c
                If uPanel.Active Then
                    If Not uPanel.Overview Then
                        '完了マークピクチャー表示処理
                        uPanel.changeFinMaker()

                        For i As Integer = 0 To _QuestContainerList.Count - 1

                            If Not IsReview Then
                                If _StartMenu.Exam.IsRandom Then
                                    If _QuestContainerList(i).ExamQuest.QuestNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo AndAlso
                                    _QuestContainerList(i).ExamQuest.ProjectNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ProjectNo AndAlso
                                    _QuestContainerList(i).ExamQuest.ExamNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ExamNo Then
                                        '現在のProjectと違うProjectの問題に対して保留した時用に指定Projectを求めてTrueのときに処理をする
                                        '問題リストの中にあり、画面上のProjectと同じもの

                                        Dim container As clsExamQuestContainer = _QuestContainerList(i)
                                        container.ExamQuest.FinMark = uPanel.finmark.Visible

                                    End If
                                Else
                                    ' Same one-based mapping as the flag handler: QuestNo must
                                    ' equal _QuestCurrentNum + 1 within _NowQuest's project.
                                    If _QuestContainerList(i).ExamQuest.QuestNo = _QuestCurrentNum + 1 AndAlso _
                                    _QuestContainerList(i).ExamQuest.ProjectNo = _NowQuest.ProjectNo Then

                                        '問題リストの中にあり、画面上のProjectと同じもの

                                        Dim container As clsExamQuestContainer = _QuestContainerList(i)
                                        container.ExamQuest.FinMark = uPanel.finmark.Visible

                                    End If
                                End If
                            Else

                                If _StartMenu.Exam.IsRandom Then
                                    If _QuestContainerList.Count >= _QuestCurrentNum Then


                                        If _QuestContainerList(i).ExamQuest.ProjectNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ProjectNo AndAlso
                                        _QuestContainerList(i).ExamQuest.QuestNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo AndAlso
                                        _QuestContainerList(i).ExamQuest.ExamNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ExamNo Then

                                            Dim container As clsExamQuestContainer = _QuestContainerList(i)
                                            container.ExamQuest.FinMark = uPanel.finmark.Visible

                                        End If
                                    End If
                                Else

                                    If _QuestContainerList.Count >= _QuestCurrentNum Then


                                        ' Fixed-order review matches on ProjectNo and QuestNo
                                        ' only, so entries of different exams with those numbers
                                        ' all receive the value.
                                        If _QuestContainerList(i).ExamQuest.ProjectNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.ProjectNo AndAlso
                                        _QuestContainerList(i).ExamQuest.QuestNo = _QuestContainerList(_QuestCurrentNum).ExamQuest.QuestNo Then

                                            Dim container As clsExamQuestContainer = _QuestContainerList(i)
                                            container.ExamQuest.FinMark = uPanel.finmark.Visible

                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next

        Exit Sub

    End Sub

    ''' <summary>
    ''' Filters window messages. A system close command (WM_SYSCOMMAND with SC_CLOSE, compared after
    ''' masking the low four bits) and a left double-click on the non-client area are consumed
    ''' without calling the base handler. As a result, neither the close box, Alt+F4 nor a caption
    ''' double-click acts on the form.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = &H112 And (m.WParam.ToInt32 And &HFFF0) = &HF060 Then
            m.Result = IntPtr.Zero
        ElseIf m.Msg = &HA3 Then
            m.Result = IntPtr.Zero
        Else
            MyBase.WndProc(m)
            ' After normal processing, a hit test that reported the client area (1) is changed to
            ' the caption (2), so dragging anywhere in the client area moves the window.
            If m.Msg = &H84 AndAlso m.Result.ToInt32 = 1 Then m.Result = New IntPtr(2)
        End If
    End Sub

    '次へボタンクリック時
    Private Sub PbpExamNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbpExamNext.Click

        '次へ処理が実行されたことを記録
        Dim IsReviewFlag As Boolean = IsReview AndAlso ReviewMode <> ReviewModes.Project
        ' IsReviewFlag is True in review mode unless ReviewMode is Project. It picks the logged
        ' event code here and later sends review navigation to SetTask when the next task lies in
        ' another project.
        If IsReviewFlag Then
            logger.Info("F02E14")
        Else
            logger.Info("F02E13")
        End If

        Dim MiTaskFlag As Boolean = False
        ' MiTaskFlag marks the per-task review modes Pertask, Mark and Miss, which take the
        ' separate path below and pass True to AfterProject.
        If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
            MiTaskFlag = True
        End If

        Dim bRet As Boolean

        If MiTaskFlag Then

            ' Exceptions from AfterProject are swallowed, so a failure there does not stop the
            ' task from being left.
            Try
                _NowCategoryQuest.OfficeResult.AfterProject(MiTaskFlag)
            Catch ex As Exception
                'エラーは無視して処理続行
            End Try

            '終了確認処理
            bRet = _CanClose()

            ' Everything inside runs only when _CanClose agrees, while the ExamTime.Restart after
            ' this block runs either way.
            If bRet Then

                ' 試験時間カウンタ一時停止
                ExamTime.Pause()

                ' ウィンドウを全てオフにする
                allActiveOff()

                '一時保存用ファイル処理
                _saveUserFile()

                _OfcApp.CloseOffice(True)

                'サムネイルファイル名
                Dim filegalName As String = clsWordQuest.GetListGalFileName
                Dim storeFileGalName As String = clsWordQuest.GetStoreListGalFileName
                ' Only the first existing file of each pair is deleted: because of the ElseIf, the
                ' stored copy is left alone whenever the working gallery file exists.
                If IO.File.Exists(filegalName) Then
                    IO.File.Delete(filegalName)
                ElseIf IO.File.Exists(storeFileGalName) Then
                    IO.File.Delete(storeFileGalName)
                End If

                'ソースxmlファイル
                Dim filexmlName As String = clsWordQuest.GetSourcesxmlFileName
                Dim storeFilexmlName As String = clsWordQuest.GetStoreSourcesxmlFileName
                ' Same first-match deletion for the working and stored sources xml files.
                If IO.File.Exists(filexmlName) Then
                    IO.File.Delete(filexmlName)
                ElseIf IO.File.Exists(storeFilexmlName) Then
                    IO.File.Delete(storeFilexmlName)
                End If

                '時間切れによる未回答を「未回答」にする
                For j As Integer = 0 To _QuestContainerList.Count - 1

                    ' In the per-task modes only the entry of the current task is updated.
                    ' The flag is both set and cleared, so it always reflects the current
                    ' time-over state.
                    Dim container As clsExamQuestContainer = _QuestContainerList(j)

                    If _NowQuest.ExamNo = container.ExamQuest.ExamNo AndAlso _NowQuest.ProjectNo = container.ExamQuest.ProjectNo AndAlso _NowQuest.QuestNo = container.ExamQuest.QuestNo Then
                        If Not ExamTime.IsTimeOver Then
                            container.ExamQuest.IsNotAnswered = False
                        Else
                            container.ExamQuest.IsNotAnswered = True
                        End If
                    End If

                Next

                ' The condition is constant, so this block runs every time _CanClose has agreed.
                If True Then


                    Dim debflag As Boolean = False
                    Dim MemNum As Integer = 0

                    ' Random order: the target is the entry right after the one matching the
                    ' current QuestNo and ExamNo. For example, a match at index 3 in a list of 6
                    ' gives MemNum 4. A match at the last index finds no target, and the review
                    ' list opens instead.
                    If _StartMenu.Exam.IsRandom Then
                        For i As Integer = 0 To _QuestContainerList.Count - 1

                            If _NowQuest.QuestNo = _QuestContainerList(i).ExamQuest.QuestNo AndAlso _NowQuest.ExamNo = _QuestContainerList(i).ExamQuest.ExamNo Then

                                Dim clsList As New clsExamQuestCategoryList()
                                clsList.SetCategoryList(_QuestContainerList(_QuestContainerList.Count - 1).ExamQuest.ExamNo)
                                Dim clsCat As clsExamQuestCategory = clsList.GetCategory(_QuestContainerList(_QuestContainerList.Count - 1).ExamQuest.QuestNo, True)

                                If _QuestContainerList.Count - 1 > i Then

                                    debflag = True
                                    MemNum = i + 1
                                    Exit For

                                End If

                            End If
                        Next
                    Else
                        ' Fixed order: the target is the first entry whose QuestIndex exceeds
                        ' QuestNo - 1, that is QuestIndex >= QuestNo. With QuestNo 3 and
                        ' QuestIndex values 1, 2, 3, 4 at indexes 0 to 3, this gives MemNum 2.
                        For i As Integer = 0 To _QuestContainerList.Count - 1

                            If _QuestContainerList(i).QuestIndex > _NowQuest.QuestNo - 1 Then

                                debflag = True
                                MemNum = i
                                Exit For
                            End If

                        Next
                    End If


                    ' A target exists: it is recorded in _QuestEndNum, flag and completion markers
                    ' are cleared on all panels, the answered file is moved, and the backup is
                    ' written pointing at the target before its task panel is selected.
                    If debflag Then

                        _QuestEndNum = MemNum

                        For Each c As Object In Me.Controls
                            If c.GetType() Is GetType(ucPictureTabPanel) Then
                                Dim uPanel As ucPictureTabPanel = c
                                uPanel.offMaker()
                                uPanel.offFinMarker()
                            End If
                        Next

                        'これで次へを移動とする
                        _moveUserFile()

                        Dim backupObj As New clsBackup
                        backupObj.WriteBackupXml(_StartMenu.Exam, _QuestContainerList, Me.ReviewMode, MemNum)

                        ' The panel is found by name from the target's Task, so Task must match an
                        ' existing upt panel; a name with no control returns Nothing and the
                        ' assignments below throw.
                        Dim uPanel8 As ucPictureTabPanel = Me.Controls.Item("upt" & _QuestContainerList(MemNum).ExamQuest.Task)

                        Dim cExam As clsExamQuestContainer = _QuestContainerList(MemNum)

                        '現在のタスクにする
                        allActiveOff()

                        'タイトル変更
                        lblExam.Text = cExam.ExamQuest.Text

                        ' Active look: back color 204,120,0, white text and score, bottom panel
                        ' hidden and bold label, all of which allActiveOff undoes.
                        uPanel8.Active = True
                        uPanel8.BackColor = Color.FromArgb(204, 120, 0)
                        uPanel8.ForeColor = Color.White
                        uPanel8.Saiten.ForeColor = Color.White
                        uPanel8.pnlButtom.Visible = False

                        Dim oldFont As Font = uPanel8.Label.Font
                        Dim nFont As New Font(oldFont, FontStyle.Bold)
                        uPanel8.Label.Font = nFont
                        oldFont.Dispose()


                        ' Both overview arrows are hidden whenever a single task is selected this
                        ' way.
                        pbpPreOverview.Visible = False
                        pbpNextOverview.Visible = False

                        RefreshProject(MemNum)
                        SetTask(False)

                    Else
                        ' No target left: any previous list form is disposed and a new one is
                        ' built so it shows the current container data. Its time label turns red
                        ' after a time-out and is hidden when time is not counted.
                        If Not IsNothing(ExamListForm) Then
                            ExamListForm.Dispose()
                        End If

                        ExamListForm = New velrovikExamList

                        'レビュー一覧のデータセットリセット
                        ExamListForm.SetData(Me, _QuestContainerList)

                        'レビューモードを終了する場合の文言分岐
                        'レビューページに戻った際にレビューモードを終了するかのコメント分岐
                        If Me.ExamTime.IsTimeOver Then
                            '時間切れだった場合、試験時間の文字地色の赤用意
                            ExamListForm.lblTime.ForeColor = Color.Red

                        End If

                        '時間計測しない場合はラベルを非表示
                        If _StartMenu.Exam.NoUseTimeCount Then
                            ExamListForm.lblTime.Visible = False
                        End If

                        If IsReview Then
                            '前のページへフレーム変更（レビュー終了）
                            ExamListForm.pbpExit.SetImageFiles("btn_review_exit_high.png", "btn_review_exit_on_high.png", False)

                        End If

                        'レビュー一覧フォームの表示
                        ExamListForm.Show()
                        '画面最前面更新
                        Me.TopMost = False
                        ' TopMost is handed from this form to the list form so the list stays
                        ' above it.
                        ExamListForm.TopMost = True

                        _moveUserFile()
                        Dim backupObj As New clsBackup
                        ' With no next target, the backup records _QuestStartNum as the position
                        ' instead of a MemNum.
                        backupObj.WriteBackupXml(_StartMenu.Exam, _QuestContainerList, Me.ReviewMode, _QuestStartNum)

                    End If

                End If

            End If

            '試験時間カウンタ再開
            ExamTime.Restart()

            ' The per-task modes never reach the project-level flow below.
            Exit Sub
        End If

        ' Checked before AfterProject runs. In review mode, a step into another project therefore
        ' only calls SetTask(False) and leaves the Office app, files and timer untouched.
        Dim nextflag As Boolean = IsNextTaskOtherProject()

        If IsReviewFlag Then

            If nextflag Then '他のプロジェクトに遷移する場合
                SetTask(False)
                Exit Sub
            End If

        End If

        ' On this path AfterProject receives False, since MiTaskFlag is False here.
        Try
            _NowCategoryQuest.OfficeResult.AfterProject(MiTaskFlag)
        Catch ex As Exception
            'エラーは無視して処理続行
        End Try


        '終了確認処理
        bRet = _CanClose()

        If bRet Then

            ' 試験時間カウンタ一時停止
            ExamTime.Pause()

            ' ウィンドウを全てオフにする
            allActiveOff()

            '一時保存用ファイル処理
            _saveUserFile()

            _OfcApp.CloseOffice(True)

            'サムネイルファイル名
            Dim filegalName As String = clsWordQuest.GetListGalFileName
            Dim storeFileGalName As String = clsWordQuest.GetStoreListGalFileName
            If IO.File.Exists(filegalName) Then
                IO.File.Delete(filegalName)
            ElseIf IO.File.Exists(storeFileGalName) Then
                IO.File.Delete(storeFileGalName)
            End If

            'ソースxmlファイル
            Dim filexmlName As String = clsWordQuest.GetSourcesxmlFileName
            Dim storeFilexmlName As String = clsWordQuest.GetStoreSourcesxmlFileName
            If IO.File.Exists(filexmlName) Then
                IO.File.Delete(filexmlName)
            ElseIf IO.File.Exists(storeFilexmlName) Then
                IO.File.Delete(storeFilexmlName)
            End If

            '時間切れによる未回答を「未回答」にする
            For j As Integer = 0 To _QuestContainerList.Count - 1

                Dim container As clsExamQuestContainer = _QuestContainerList(j)

                ' Unlike the per-task path, every entry of the current exam and project is updated
                ' here, not only the current question.
                If _NowQuest.ExamNo = container.ExamQuest.ExamNo AndAlso _NowQuest.ProjectNo = container.ExamQuest.ProjectNo Then
                    If Not ExamTime.IsTimeOver Then
                        container.ExamQuest.IsNotAnswered = False
                    Else
                        container.ExamQuest.IsNotAnswered = True
                    End If
                End If

            Next

            ' Review mode jumps straight to the next target project, while normal mode pages
            ' forward by the number of questions shown.
            If IsReview Then

                Dim debflag As Boolean = False
                Dim MemNum As Integer = 0

                If _StartMenu.Exam.IsRandom Then

                    '次の次のプロジェクトを求める
                    For i As Integer = 0 To _QuestContainerList.Count - 1

                        ' Once the current question is found, the target is the first entry whose
                        ' ProjectIndex is larger than _NowQuest's. The inner search does not
                        ' depend on i, so repeated matches give the same MemNum. With ProjectIndex
                        ' values 1, 1, 2, 2 and a current ProjectIndex of 1, MemNum is 2.
                        If _NowQuest.QuestNo = _QuestContainerList(i).ExamQuest.QuestNo AndAlso _NowQuest.ExamNo = _QuestContainerList(i).ExamQuest.ExamNo Then

                            For j As Integer = 0 To _QuestContainerList.Count - 1

                                If _NowQuest.ProjectIndex < _QuestContainerList(j).ExamQuest.ProjectIndex Then
                                    debflag = True
                                    MemNum = j
                                    Exit For

                                End If

                            Next

                        End If

                    Next

                Else
                    ' Fixed order: the target is the first entry whose QuestIndex reaches the
                    ' current category's EndQuestNo. With EndQuestNo 6 and QuestIndex 1 to 8 at
                    ' indexes 0 to 7, MemNum is 5.
                    For i As Integer = 0 To _QuestContainerList.Count - 1

                        If _ClsQuestCategory.EndQuestNo <= _QuestContainerList(i).QuestIndex Then

                            debflag = True
                            MemNum = i
                            Exit For
                        End If

                    Next
                End If
                If debflag Then

                    '次のページ移動

                    _QuestEndNum = MemNum

                    For Each c As Object In Me.Controls
                        If c.GetType() Is GetType(ucPictureTabPanel) Then
                            Dim uPanel7 As ucPictureTabPanel = c
                            uPanel7.offMaker()
                            uPanel7.offFinMarker()
                        End If
                    Next

                    'これで次へを移動とする
                    _moveUserFile()

                    Dim backupObj As New clsBackup
                    backupObj.WriteBackupXml(_StartMenu.Exam, _QuestContainerList, Me.ReviewMode, MemNum)

                    ' ProjectCnt is raised only when a new project is actually loaded, never when
                    ' the list form opens instead.
                    ProjectCnt += 1

                    RefreshProject(MemNum)
                    RefreshNextPriv(MemNum)

                Else
                    If Not IsNothing(ExamListForm) Then
                        ExamListForm.Dispose()
                    End If

                    ExamListForm = New velrovikExamList

                    'レビュー一覧のデータセットリセット
                    ExamListForm.SetData(Me, _QuestContainerList)

                    'レビューモードを終了する場合の文言分岐
                    'レビューページに戻った際にレビューモードを終了するかのコメント分岐
                    If Me.ExamTime.IsTimeOver Then
                        '時間切れだった場合、試験時間の文字地色の赤用意
                        ExamListForm.lblTime.ForeColor = Color.Red

                    End If
                    '時間計測しない場合はラベルを非表示
                    If _StartMenu.Exam.NoUseTimeCount Then
                        ExamListForm.lblTime.Visible = False
                    End If

                    If IsReview Then
                        '前のページへフレーム変更（レビュー終了）
                        ExamListForm.pbpExit.SetImageFiles("btn_review_exit_high.png", "btn_review_exit_on_high.png", False)

                    End If
                    'レビュー一覧フォームの表示
                    ExamListForm.Show()
                    '画面最前面更新
                    Me.TopMost = False
                    ExamListForm.TopMost = True


                End If
            Else


                ' Pages forward while entries remain. With _QuestStartNum 0, _QuestCurrentCnt 5
                ' and 12 entries, the new start is 5. At start 10 with 5 more, 15 is not below 12,
                ' so the list form opens.
                If _QuestStartNum + _QuestCurrentCnt < _QuestContainerList.Count Then


                    _QuestStartNum = _QuestStartNum + _QuestCurrentCnt

                    For Each c As Object In Me.Controls
                        If c.GetType() Is GetType(ucPictureTabPanel) Then
                            Dim uPanel7 As ucPictureTabPanel = c
                            uPanel7.offMaker()
                            uPanel7.offFinMarker()
                        End If
                    Next
                    'これで次へを移動とする
                    _moveUserFile()

                    Dim backupObj As New clsBackup
                    ' The backup is written after _QuestStartNum has advanced, so it stores the
                    ' new page start.
                    backupObj.WriteBackupXml(_StartMenu.Exam, _QuestContainerList, Me.ReviewMode, _QuestStartNum)

                    ProjectCnt += 1

                    RefreshProject(_QuestStartNum)

                Else

                    If Not IsNothing(ExamListForm) Then
                        ExamListForm.Dispose()
                    End If

                    ExamListForm = New velrovikExamList

                    'レビュー一覧のデータセットリセット
                    ExamListForm.SetData(Me, _QuestContainerList)

                    'レビューモードを終了する場合の文言分岐
                    'レビューページに戻った際にレビューモードを終了するかのコメント分岐
                    If Me.ExamTime.IsTimeOver Then
                        '時間切れだった場合、試験時間の文字地色の赤用意
                        ExamListForm.lblTime.ForeColor = Color.Red

                    End If
                    '時間計測しない場合はラベルを非表示
                    If _StartMenu.Exam.NoUseTimeCount Then
                        ExamListForm.lblTime.Visible = False
                    End If

                    If IsReview Then
                        '前のページへフレーム変更（レビュー終了）
                        ExamListForm.pbpExit.SetImageFiles("btn_review_exit_high.png", "btn_review_exit_on_high.png", False)

                    End If
                    'レビュー一覧フォームの表示
                    ExamListForm.Show()
                    '画面最前面更新
                    Me.TopMost = False
                    ExamListForm.TopMost = True

                End If

            End If

            ' In review mode the task panel of the entry at _QuestCurrentNum is highlighted again
            ' once the next project or the list form is set up.
            If IsReview Then
                'レビュー時の来た場所に戻るとその場所にメニューがある様になる

                Dim uPanel8 As ucPictureTabPanel = Me.Controls.Item("upt" & _QuestContainerList(_QuestCurrentNum).ExamQuest.Task)

                Dim cExam As clsExamQuestContainer = _QuestContainerList(_QuestCurrentNum)

                '現在のタスクにする
                allActiveOff()

                'タイトル変更
                lblExam.Text = cExam.ExamQuest.Text

                uPanel8.Active = True
                uPanel8.BackColor = Color.FromArgb(204, 120, 0)
                uPanel8.ForeColor = Color.White
                uPanel8.Saiten.ForeColor = Color.White
                uPanel8.pnlButtom.Visible = False
                RefreshNextPriv(_QuestCurrentNum)

                pbpPreOverview.Visible = False
                pbpNextOverview.Visible = False

                '見出しを太字に変更
                Dim oldFont As Font = uPanel8.Label.Font
                Dim nFont As New Font(oldFont, FontStyle.Bold)
                uPanel8.Label.Font = nFont
                oldFont.Dispose()

            Else


                ' Outside review, the first task panel is marked active and its click handler is
                ' invoked directly with a fresh EventArgs.
                upt1.Active = True
                upt1_Click(sender, New EventArgs)

            End If

            ' 試験時間カウンタ再開
            ExamTime.Restart()

        End If
    End Sub

    ''' <summary>
    ''' Opens the review list from any task using the same leave sequence as PbpExamNext_Click, with
    ''' some differences. The save may be skipped, AfterProject runs after the save, and Office is
    ''' first closed with False. In the per-task modes Office is closed again with True and the user
    ''' file is moved only after the list is shown. When _CanClose declines nothing happens, not
    ''' even a timer pause or restart.
    ''' </summary>
    Private Sub pbpExamList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbpExamList.Click
        logger.Info("レビューページボタン押下")

        Dim bRet As Boolean

        '終了確認処理
        bRet = _CanClose()

        If bRet Then

            ' 試験時間カウンタ一時停止
            ExamTime.Pause()

            ' The user file is saved for every question except two exam/question pairs: exam 1
            ' question 30 and exam 4 question 35.
            If Not (_NowQuest.ExamNo = 1 And _NowQuest.QuestNo = 30) And Not (_NowQuest.ExamNo = 4 And _NowQuest.QuestNo = 35) Then
                _saveUserFile()
            End If

            'Pertaskモードならば解答結果を保持してアプリケーションを閉じない
            Try
                Dim IsReviewFlag As Boolean = False
                ' The per-task modes pass True to AfterProject, the same rule PbpExamNext_Click
                ' uses.
                If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                    IsReviewFlag = True
                End If
                _NowCategoryQuest.OfficeResult.AfterProject(IsReviewFlag)
            Catch ex As Exception
                'エラーは無視して処理続行
            End Try
            _OfcApp.CloseOffice(False)

            'サムネイルファイル名
            Dim filegalName As String = clsWordQuest.GetListGalFileName
            Dim storeFileGalName As String = clsWordQuest.GetStoreListGalFileName
            If IO.File.Exists(filegalName) Then
                IO.File.Delete(filegalName)
            ElseIf IO.File.Exists(storeFileGalName) Then
                IO.File.Delete(storeFileGalName)
            End If

            'ソースxmlファイル
            Dim filexmlName As String = clsWordQuest.GetSourcesxmlFileName
            Dim storeFilexmlName As String = clsWordQuest.GetStoreSourcesxmlFileName
            If IO.File.Exists(filexmlName) Then
                IO.File.Delete(filexmlName)
            ElseIf IO.File.Exists(storeFilexmlName) Then
                IO.File.Delete(storeFilexmlName)
            End If

            '時間切れによる未回答を「未回答」にする
            For j As Integer = 0 To _QuestContainerList.Count - 1

                Dim container As clsExamQuestContainer = _QuestContainerList(j)

                ' As on the project-level Next path, all entries of the current exam and project
                ' get IsNotAnswered set from the time-over state.
                If _NowQuest.ExamNo = container.ExamQuest.ExamNo AndAlso _NowQuest.ProjectNo = container.ExamQuest.ProjectNo Then
                    If Not ExamTime.IsTimeOver Then
                        container.ExamQuest.IsNotAnswered = False
                    Else
                        container.ExamQuest.IsNotAnswered = True
                    End If
                End If

            Next

            If Not IsNothing(ExamListForm) Then
                ExamListForm.Dispose()
            End If

            ExamListForm = New velrovikExamList

            'レビュー一覧のデータセットリセット
            ExamListForm.SetData(Me, _QuestContainerList)

            'レビューモードを終了する場合の文言分岐
            'レビューページに戻った際にレビューモードを終了するかのコメント分岐
            If Me.ExamTime.IsTimeOver Then
                '時間切れだった場合、試験時間の文字地色の赤用意
                ExamListForm.lblTime.ForeColor = Color.Red

            End If
            '時間計測しない場合はラベルを非表示
            If _StartMenu.Exam.NoUseTimeCount Then
                ExamListForm.lblTime.Visible = False
            End If

            If IsReview Then
                '前のページへフレーム変更（レビュー終了）
                ExamListForm.pbpExit.SetImageFiles("btn_review_exit_high.png", "btn_review_exit_on_high.png", False)

            End If
            'レビュー一覧フォームの表示
            ExamListForm.Show()
            '画面最前面更新
            Me.TopMost = False
            ExamListForm.TopMost = True

            ' Panels are reset only after the list form is already shown.
            allActiveOff()

            ' Only the per-task modes get a second CloseOffice call, with True, and the move of
            ' the answered file.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then

                _OfcApp.CloseOffice(True)
                '回答後のファイルをユーザーフォルダに移動
                _moveUserFile()

            End If

            ' 試験時間カウンタ再開
            ExamTime.Restart()

        End If

    End Sub

    ''' <summary>
    ''' Selects the previous task on the current page; in review mode SetTask(True) does the work
    ''' instead. Panels are counted from _QuestStartNum, so the selected entry sits in panel
    ''' _QuestCurrentNum - _QuestStartNum + 1 and the previous one in _QuestCurrentNum -
    ''' _QuestStartNum. For example, start 10 and current 12 highlight upt2 and make 11 current.
    ''' </summary>
    Private Sub PbpPreTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbpPreTask.Click

        '前のタスクへ処理が実行されたことを記録
        logger.Info("F02E16")

        If (IsReview) Then
            SetTask(True)
            Exit Sub
        End If


        allActiveOff()
        ' RefreshNextPriv is called here with the old index and again at the end with the new one.
        RefreshNextPriv(_QuestCurrentNum)

        Dim cExam As clsExamQuestContainer

        Dim start As Integer = 1
        start = _QuestCurrentNum - _QuestStartNum
        ' On the first panel of a page the computed name is upt0; if the lookup finds no such
        ' control it returns Nothing and the next line throws.
        Dim uPanel6 As ucPictureTabPanel = Me.Controls.Item("upt" & start)

        uPanel6.Active = True
        uPanel6.BackColor = Color.FromArgb(204, 120, 0)
        uPanel6.ForeColor = Color.White
        uPanel6.Saiten.ForeColor = Color.White
        uPanel6.pnlButtom.Visible = False

        Dim oldFont As Font = uPanel6.Label.Font
        Dim nFont As New Font(oldFont, FontStyle.Bold)
        uPanel6.Label.Font = nFont
        oldFont.Dispose()

        ' The index moves only after the highlight, because the panel number was derived from the
        ' old value.
        _QuestCurrentNum = _QuestCurrentNum - 1

        cExam = _QuestContainerList(_QuestCurrentNum)

        lblExam.Text = cExam.ExamQuest.Text

        ''前のページ移動

        RefreshNextPriv(_QuestCurrentNum)

    End Sub
    ''' <summary>
    ''' Mirror of PbpPreTask_Click: the next entry's panel number is _QuestCurrentNum -
    ''' _QuestStartNum + 2, so start 10 and current 12 highlight upt4 and make 13 current. A
    ''' following upt panel and a following list entry must exist, otherwise the lookup or the
    ''' indexer fails.
    ''' </summary>
    Private Sub PbpNextTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbpNextTask.Click

        '次のタスクへ処理が実行されたことを記録
        logger.Info("F02E17")

        If (IsReview) Then
            SetTask(False)
            Exit Sub
        End If

        allActiveOff()

        Dim cExam As clsExamQuestContainer

        Dim start As Integer = _QuestCurrentNum - _QuestStartNum
        start = start + 2
        Dim uPanel6 As ucPictureTabPanel = Me.Controls.Item("upt" & start)


        uPanel6.Active = True
        uPanel6.BackColor = Color.FromArgb(204, 120, 0)
        uPanel6.ForeColor = Color.White
        uPanel6.Saiten.ForeColor = Color.White
        uPanel6.pnlButtom.Visible = False

        Dim oldFont As Font = uPanel6.Label.Font
        Dim nFont As New Font(oldFont, FontStyle.Bold)
        uPanel6.Label.Font = nFont
        oldFont.Dispose()

        ' The index is advanced after the highlight for the same reason as in PbpPreTask_Click;
        ' the title and RefreshNextPriv then follow the new entry.
        _QuestCurrentNum = _QuestCurrentNum + 1

        cExam = _QuestContainerList(_QuestCurrentNum)
        lblExam.Text = cExam.ExamQuest.Text

        ''次のページ移動

        RefreshNextPriv(_QuestCurrentNum)

    End Sub
End Class
