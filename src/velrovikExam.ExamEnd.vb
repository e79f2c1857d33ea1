' Ends an exam session in a Word-based practice exam form. It grades every question by reopening
' its document in Word, records the elapsed time and history, and runs the timers for time-over,
' window layout and periodic backups. _ExamEnd walks the question container list and restarts the
' Office app once per project, or once per question in the per-task, mark and miss review modes.
' Each SetMark call sits between a BeforeProject and an AfterProject call on the result of the
' document that was opened. timExamCount_Tick detects time-over and offers to continue; if the
' user stops, it saves the current file, runs _ExamEnd, stores review copies and switches to the
' result form. _saveUserFile copies the current study document into a backup folder, and
' timOfficeSaveCheck_Tick writes a backup XML when the document changes or the next backup time
' passes; _QuestContainerList, _NowQuest, _OfcApp, ExamTime and _IsTimeOutChecked are shared
' across these methods.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Word
Imports System.Windows.Automation
Imports System.Threading
Imports System.Media
Imports System.Linq

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

    '2019S新規

    ''--------------------------------------------------------------------------------
    ''試験終了
    ''--------------------------------------------------------------------------------
    Private Sub _ExamEnd()
        ' eQuestMax is the last valid index, so with 12 containers it is 11, and eQuestMax + 1 =
        ' 12 is handed to the progress form as the total number of questions.
        Dim eQuestMax As Integer = _QuestContainerList.Count - 1

        Dim bPerTask As Boolean
        ''個数問題の場合

        If (ReviewMode = ReviewModes.Pertask _
           Or ReviewMode = ReviewModes.Mark _
            Or ReviewMode = ReviewModes.Miss) Then
            ''true(1)
            bPerTask = True
        Else
            ''false(0)
            bPerTask = False
        End If

        ' The progress form is sized to the question count and shown before this form hides. Every
        ' branch below calls countExamNumber(1) once per container, so the counter reaches that
        ' total.
        _ProgressBarForm.setExamQuentity(eQuestMax + 1)
        _ProgressBarForm.Show()
        Me.Hide()

        Dim i As Integer

        ' In per-task, mark and miss review modes each container has its own document named by
        ' question number. The Office app is therefore restarted and a file opened once per
        ' question here, while the other branches open one file per project.
        If IsReview = True And (ReviewMode = ReviewModes.Pertask _
           Or ReviewMode = ReviewModes.Mark _
            Or ReviewMode = ReviewModes.Miss) Then

            For i = 0 To _QuestContainerList.Count() - 1

                Dim bOpenResult As Boolean = False

                Dim beforecontainer As clsExamQuestContainer = _QuestContainerList(i)

                ''---------------------------------------------------------------------
                ''解答前の状態を開く
                ''---------------------------------------------------------------------
                Dim OfficeFolderPath As String = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                ' ExamFileName builds the per-question name from FileName, ExamNo and QuestNo,
                ' inside the Desktop study documents and study folder path.
                Dim strOpenFileName As String = Path.Combine(OfficeFolderPath, clsMosBase.ExamFileName(beforecontainer.ExamQuest.FileName, beforecontainer.ExamQuest.ExamNo, beforecontainer.ExamQuest.QuestNo))

                ' The open file and the Office app are closed before OpenOffice, so each question
                ' gets a new Word instance rooted in that question's StudyCurrentFolderPath.
                _OfcApp.CloseFile()
                _OfcApp.CloseOffice(False)
                ''チェック時は手動で開いても大丈夫なのに復習の都合上、Wordアプリを起動する
                _OfcApp.OpenOffice(beforecontainer.ExamQuest.OfficeResult.StudyCurrentFolderPath, False)
                ''解答前の状態を開く
                bOpenResult = _OfcApp.OpenFile(strOpenFileName)


                ' BeforeProject receives True when the per-question file opens on the first try;
                ' the retry path below passes False instead.
                If bOpenResult = True Then
                    beforecontainer.ExamQuest.OfficeResult.BeforeProject(True)
                Else ''この処理はgetFirstFilenameに対応が入っていれば不要
                    ''テクニックで取得したファイルが開かれていないときに

                    If beforecontainer.ExamQuest.ExamNo = 1 And beforecontainer.ExamQuest.QuestNo = 30 Then

                        ' Only exam 1 question 30 and exam 4 question 35 have a fixed alternate
                        ' file in the same folder. It replaces the path only when it exists on
                        ' disk; otherwise the retry below opens the original path again.
                        Dim filpath As String = Path.Combine(OfficeFolderPath, "mogi1-30.docx")
                        If File.Exists(filpath) Then
                            strOpenFileName = filpath
                        End If
                    ElseIf beforecontainer.ExamQuest.ExamNo = 4 And beforecontainer.ExamQuest.QuestNo = 35 Then

                        Dim filpath As String = Path.Combine(OfficeFolderPath, "mogi4-35.docx")
                        If File.Exists(filpath) Then
                            strOpenFileName = filpath
                        End If
                    End If

                    ' This is the second open attempt. If it also fails, BeforeProject is not
                    ' called and bOpenResult stays False, so AfterProject is skipped further down
                    ' while SetMark still runs for this question.
                    bOpenResult = _OfcApp.OpenFile(strOpenFileName)
                    If bOpenResult = True Then
                        beforecontainer.ExamQuest.OfficeResult.BeforeProject(False)
                    End If
                End If

                ''---------------------------------------------------------------------
                ''採点
                ''---------------------------------------------------------------------
                Dim container As clsExamQuestContainer = _QuestContainerList(i)


                ' When time ran out and the exam uses the clock, SetMark receives the question's
                ' IsNotAnswered flag; otherwise it receives _IsTimeOutChecked. When the user stops
                ' at the time-over dialog, every IsNotAnswered was already set to False, so each
                ' question here is marked with False.
                If ExamTime.IsTimeOver And Not _StartMenu.Exam.NoUseTimeCount Then
                    container.ExamQuest.OfficeResult.SetMark(container.ExamQuest.IsNotAnswered)
                Else
                    container.ExamQuest.OfficeResult.SetMark(_IsTimeOutChecked)

                End If

                ' AfterProject runs only when BeforeProject ran for this same container. It always
                ' passes True, whichever open attempt succeeded.
                If bOpenResult = True Then
                    beforecontainer.ExamQuest.OfficeResult.AfterProject(True)
                End If
                ''---------------------------------------------------------------------
                ''プログレスバー
                ''---------------------------------------------------------------------
                _ProgressBarForm.countExamNumber(1)
            Next
        Else

            ' With random order, questions of one project need not be adjacent, so grouping
            ' follows ProjectIndex. The project file is reopened each time a container's index
            ' differs from the previous container's, e.g. indexes 2,2,5,2 give three opens.
            If _StartMenu.Exam.IsRandom Then
                ' The tracker starts at -1 so the first container differs from it and triggers an
                ' open, unless a ProjectIndex is itself -1.
                Dim bNowProjectIndex As Integer = -1
                Dim bNowContainer As clsExamQuestContainer = Nothing


                For i = 0 To eQuestMax

                    Dim container As clsExamQuestContainer = _QuestContainerList(i)

                    ' Before switching, the previous project's AfterProject(False) closes its
                    ' BeforeProject bracket. bNowContainer is cleared so that a failed open for
                    ' the next project leaves no container to finish.
                    If bNowProjectIndex <> container.ExamQuest.ProjectIndex Then

                        ''プロジェクト処理後
                        If Not IsNothing(bNowContainer) Then
                            bNowContainer.ExamQuest.OfficeResult.AfterProject(False)
                            bNowContainer = Nothing
                        End If

                        ''---------------------------------------------------------------------
                        ''解答後の状態を開く
                        ''---------------------------------------------------------------------
                        Dim OfficeFolderPath As String = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                        ' ExamFileNameNew takes the folder and ProjectNo rather than QuestNo, so
                        ' every question of a project shares one document.
                        Dim strOpenFileName As String = Path.Combine(OfficeFolderPath, clsMosBase.ExamFileNameNew(OfficeFolderPath, container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.ProjectNo))


                        _OfcApp.CloseFile()
                        _OfcApp.CloseOffice(False)

                        _OfcApp.OpenOffice(container.ExamQuest.OfficeResult.StudyCurrentFolderPath, False)

                        ''解答後の状態を開く
                        If _OfcApp.OpenFile(strOpenFileName) = True Then
                            ' bNowContainer keeps the container whose BeforeProject ran. Its
                            ' AfterProject is later called on that same result object, not on the
                            ' container that triggers the next switch.
                            container.ExamQuest.OfficeResult.BeforeProject(False)
                            bNowContainer = container
                        Else ''この処理はgetFirstFilenameに対応が入っていれば不要
                            ''テクニックで取得したファイルが開かれていないときに

                            If container.ExamQuest.ExamNo = 1 And container.ExamQuest.QuestNo = 30 Then

                                ' The fallback names here are whole-project files, unlike the
                                ' per-question fallbacks in the review branch above.
                                Dim filpath As String = Path.Combine(OfficeFolderPath, "mogi1-project7.docx")
                                If File.Exists(filpath) Then
                                    strOpenFileName = filpath
                                End If
                            ElseIf container.ExamQuest.ExamNo = 4 And container.ExamQuest.QuestNo = 35 Then

                                Dim filpath As String = Path.Combine(OfficeFolderPath, "mogi4-project8.docx")
                                If File.Exists(filpath) Then
                                    strOpenFileName = filpath
                                End If
                            End If

                            If _OfcApp.OpenFile(strOpenFileName) = True Then
                                container.ExamQuest.OfficeResult.BeforeProject(False)
                                bNowContainer = container
                            End If

                        End If

                        ' The tracker is updated even when both opens failed. Later questions of
                        ' the same project then do not retry the open and are still passed to
                        ' SetMark.
                        bNowProjectIndex = container.ExamQuest.ProjectIndex
                    End If

                    ' QuestContainer is the same list element as container, read again for
                    ' grading.
                    Dim QuestContainer As clsExamQuestContainer = _QuestContainerList(i)


                    ''採点処理
                    If ExamTime.IsTimeOver And Not _StartMenu.Exam.NoUseTimeCount Then
                        QuestContainer.ExamQuest.OfficeResult.SetMark(QuestContainer.ExamQuest.IsNotAnswered)
                    Else
                        QuestContainer.ExamQuest.OfficeResult.SetMark(_IsTimeOutChecked)

                    End If

                    ''プログレスバー
                    _ProgressBarForm.countExamNumber(1)
                Next

                ' The loop only finishes a project when the next one starts, so the last opened
                ' project's bracket is closed here.
                If Not IsNothing(bNowContainer) Then
                    bNowContainer.ExamQuest.OfficeResult.AfterProject(False)
                End If
            Else
                ''ランダムでない場合

                Dim bNowProjectIndex As Integer = 0
                Dim bNowContainer As clsExamQuestContainer = Nothing


                For i = 0 To eQuestMax

                    Dim container As clsExamQuestContainer = _QuestContainerList(i)

                    ' Sequential order groups by ProjectNo, and the tracker starts at 0. The first
                    ' container triggers an open only when its ProjectNo is nonzero, and ProjectNo
                    ' values 1,1,2 give two opens.
                    If container.ExamQuest.ProjectNo <> bNowProjectIndex Then

                        ''プロジェクト処理後
                        If Not IsNothing(bNowContainer) Then
                            bNowContainer.ExamQuest.OfficeResult.AfterProject(False)
                            bNowContainer = Nothing
                        End If

                        ''---------------------------------------------------------------------
                        ''解答後の状態を開く
                        ''---------------------------------------------------------------------
                        Dim OfficeFolderPath As String = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                        Dim strOpenFileName As String = Path.Combine(OfficeFolderPath, clsMosBase.ExamFileNameNew(OfficeFolderPath, container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.ProjectNo))


                        _OfcApp.CloseFile()
                        _OfcApp.CloseOffice(False)

                        _OfcApp.OpenOffice(container.ExamQuest.OfficeResult.StudyCurrentFolderPath, False)
                        ''解答後の状態を開く
                        If _OfcApp.OpenFile(strOpenFileName) = True Then
                            container.ExamQuest.OfficeResult.BeforeProject(False)
                            bNowContainer = container
                        Else ''この処理はgetFirstFilenameに対応が入っていれば不要
                            ''テクニックで取得したファイルが開かれていないときに
                            If container.ExamQuest.ExamNo = 1 And container.ExamQuest.QuestNo = 30 Then

                                Dim filpath As String = Path.Combine(OfficeFolderPath, "mogi1-project7.docx")
                                If File.Exists(filpath) Then
                                    strOpenFileName = filpath
                                End If
                            ElseIf container.ExamQuest.ExamNo = 4 And container.ExamQuest.QuestNo = 35 Then

                                Dim filpath As String = Path.Combine(OfficeFolderPath, "mogi4-project8.docx")
                                If File.Exists(filpath) Then
                                    strOpenFileName = filpath
                                End If
                            End If

                            If _OfcApp.OpenFile(strOpenFileName) = True Then
                                container.ExamQuest.OfficeResult.BeforeProject(False)
                                bNowContainer = container
                            End If

                        End If

                        ' The tracker stores ProjectNo here, matching this branch's comparison,
                        ' while the random branch stores ProjectIndex.
                        bNowProjectIndex = container.ExamQuest.ProjectNo

                    End If

                    Dim QuestContainer As clsExamQuestContainer = _QuestContainerList(i)


                    ''採点処理
                    If ExamTime.IsTimeOver And Not _StartMenu.Exam.NoUseTimeCount Then
                        QuestContainer.ExamQuest.OfficeResult.SetMark(QuestContainer.ExamQuest.IsNotAnswered)
                    Else
                        QuestContainer.ExamQuest.OfficeResult.SetMark(_IsTimeOutChecked)

                    End If

                    ''プログレスバー
                    _ProgressBarForm.countExamNumber(1)
                Next

                ' Finishes the last project's bracket, as in the random branch.
                If Not IsNothing(bNowContainer) Then
                    bNowContainer.ExamQuest.OfficeResult.AfterProject(False)
                End If
            End If

        End If

        ''--------------------------------------------------------------------------------
        ''試験終了時処理
        ''--------------------------------------------------------------------------------
        _QuestEnd(True)

        ' A normal exam stores the elapsed time as ExamTime and writes the exam history. A review
        ' stores ReviewTime instead, snapshots the history XML, then writes the review history.
        If IsReview = False Then
            ''------------------------------------------------------------------------------
            ''取得時間を渡す
            ''------------------------------------------------------------------------------
            _StartMenu.Exam.ExamTime = ExamTime.UseTime
            ''履歴書く
            clsHistory.WriteDataXml(_StartMenu.Exam)

        Else
            ''------------------------------------------------------------------------------
            ''取得時間を渡す
            ''------------------------------------------------------------------------------
            _StartMenu.Exam.ReviewTime = ExamTime.UseTime
            ''復習の時の履歴フォルダの作成
            CreateDirectory_ReviewBackup()

            ' Both paths are built by string concatenation with a backslash under the history
            ' folder returned by GetHistoyFolderPath.
            Dim reviewBackupFlie As String = clsMosBase.GetHistoyFolderPath() + "\reviewbackup\examhistory.xml"

            Dim historyPath As String = clsMosBase.GetHistoyFolderPath() + "\examhistory.xml"

            ''復習用履歴xmlファイルがない時にbackupフォルダにコピー
            If Not File.Exists(reviewBackupFlie) Then
                ' The first review copies examhistory.xml into reviewbackup. Later reviews keep
                ' that copy because of the Exists check, so it holds the history as it was before
                ' any review. File.Copy throws if examhistory.xml is missing.
                System.IO.File.Copy(historyPath, reviewBackupFlie, True)
            End If

            ''履歴書く
            clsHistory.WriteDataReviewXml(_StartMenu.Exam)
        End If

        ''空白フォルダ削除:pictureフォルダ
        Dim pictureDirectory As String = Path.Combine(clsMosBase.GetHistoyFolderPath(), "temp")

        '2019S新規試験終了後一時ファイル削除処理
        If Directory.Exists(pictureDirectory) Then
            ' The temp folder and its contents are removed recursively. Any exception is
            ' swallowed, so the exam end completes even if a file is locked.
            Try
                ' ディレクトリの削除()
                Directory.Delete(pictureDirectory, True)
            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub _RefreshButton()
    End Sub

    ''' <summary>
    ''' Returns False when any Office sub-window with a handle or a Word dialog box is open, after
    ''' warning the user and bringing that window forward. Returns True only when neither was found.
    ''' </summary>
    Private Function _CanClose() As Boolean


        ''あらかじめ決定している場合
        Dim parent As IntPtr
        ' parent holds the last window that blocks closing; if it is still IntPtr.Zero at the end,
        ' closing may proceed.
        parent = IntPtr.Zero

        Using dialog As New dlgMessage
            ''------------------------------------
            ''ウィンドウサイズ一覧
            ''100% 100%サイズを表示できる
            ''125% 80%サイズまで対応
            ''150% 63%サイズまで対応
            ''175% 55%サイズまで対応
            ''------------------------------------
            Dim DpiTempolary As Double
            Dim dpi As clsCommon.Dpi = clsCommon.GetDpi()
            ' The scale factor is horizontal DPI over 96. At 120 dpi it is 1.25, so a 12pt font
            ' becomes Floor(12 / 1.25) = 9pt, shrinking the dialog fonts to offset system scaling
            ' as in the size table above.
            DpiTempolary = dpi.x / 96

            dialog.pnlFooter.Font = New System.Drawing.Font("MS UI Gothic", CType(Math.Floor(dialog.pnlFooter.Font.Size / DpiTempolary), Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            dialog.ElementHost1.Font = New System.Drawing.Font("MS UI Gothic", CType(Math.Floor(dialog.ElementHost1.Font.Size / DpiTempolary), Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            ''終了処理中のため、ウィンドウが前面に来ないようにする 2017.06.21
            _OfcApp.Enabled = False

            ' Each sub-window with at least one handle shows the warning once, naming its
            ' application. parent takes that sub-window's first handle, so with several
            ' sub-windows the last one wins.
            For Each subWindow As clsOfficeWindow.SubWindow In _OfcApp.SubWindowList
                If subWindow.HwndList.Count > 0 Then
                    parent = subWindow.HwndList(0)
                    dialog.ShowDialog(subWindow.ApplicationName + "を一旦終了して、この操作を行ってください。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Next

            ' A handle that differs from Nothing, i.e. from IntPtr.Zero, means a Word dialog box
            ' is open; it overrides any sub-window stored in parent.
            Dim dlgIntptr As IntPtr = _OfcApp.GetDialogBox()
            If dlgIntptr <> Nothing Then
                parent = dlgIntptr
                dialog.ShowDialog("学習中のWordのダイアログボックスを閉じてから、" + vbCrLf + "この操作を行ってください。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Using

        ' Office is re-enabled after the dialog is disposed, whether or not anything blocked
        ' closing.
        _OfcApp.Enabled = True

        ' The blocking window is activated only if IsWindow still reports it, since it may have
        ' closed while the message was shown. Either way the method returns False.
        If parent <> System.IntPtr.Zero Then
            ''公式のウィンドウがあればそれをアクティブにする
            If NativeMethods.IsWindow(parent) Then
                NativeMethods.SetForegroundWindow(parent)
            End If
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Brings the Office app forward only when its top window handle equals the stored foreground
    ''' handle. Otherwise whatever else is in front, such as a modal save dialog, keeps focus.
    ''' </summary>
    Private Sub _setForegroundOfficeWindow()
        ''wordスライドでWindowに変更があったAppのものを最前面にしていたが、closeのたびに保存ダイアログなど何かが表示されることがあり、使いにくい
        ''モーダルダイアログボックスが出ていたらそのまま出しておくように
        If _OfcApp.TopOfficeHwnd = _ForegroundWindowHandle Then
            _OfcApp.SetForeground()
        End If

    End Sub

    ''' <summary>
    ''' Saves the open document, then copies the matching study file into the history folder's
    ''' backup subfolder, overwriting any earlier copy of the same name.
    ''' </summary>
    Private Sub _saveUserFile()
        _OfcApp.SaveFile()

        ' Review modes find the current question by ProjectIndex, QuestNo and ExamNo and back up
        ' its per-question file, named as in _ExamEnd's review branch.
        If IsReview = True And (ReviewMode = ReviewModes.Pertask _
           Or ReviewMode = ReviewModes.Mark _
            Or ReviewMode = ReviewModes.Miss) Then
            ''バックアップ
            Dim i As Integer

            For i = 0 To _QuestContainerList.Count() - 1

                Dim container As clsExamQuestContainer = _QuestContainerList(i)

                If container.ExamQuest.ProjectIndex = _NowQuest.ProjectIndex _
                    And container.ExamQuest.QuestNo = _NowQuest.QuestNo _
                    And container.ExamQuest.ExamNo = _NowQuest.ExamNo Then

                    Dim filepath As String
                    Dim backupfilepath As String
                    Dim pathOfficeFolder As String = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

                    filepath = Path.Combine(pathOfficeFolder, clsMosBase.ExamFileName(container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.QuestNo))
                    ''一つ上のフォルダにつくられている
                    Dim strHistoryFolder As String = Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")
                    backupfilepath = Path.Combine(strHistoryFolder, clsMosBase.ExamFileName(container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.QuestNo))
                    ' A missing source file skips the copy. The backup folder is created only when
                    ' the first copy needs it.
                    If File.Exists(filepath) Then
                        If Not Directory.Exists(strHistoryFolder) Then
                            Directory.CreateDirectory(strHistoryFolder)
                        End If
                        File.Copy(filepath, backupfilepath, True)
                    End If
                End If

            Next

        Else
            ' Non-review exams back up project files named by ProjectNo with ExamFileNameNew.
            Dim nQuestMax As Integer = _QuestContainerList.Count - 1

            For i As Integer = 0 To nQuestMax

                Dim container As clsExamQuestContainer = _QuestContainerList(i)

                ''複数同一問題の一周目、二周目
                ''自動保存
                If _StartMenu.Exam.IsRandom Then
                    If container.ExamQuest.QuestNo = _NowQuest.QuestNo _
                        AndAlso container.ExamQuest.ProjectNo = _NowQuest.ProjectNo Then

                        Dim filepath As String
                        Dim backupfilepath As String
                        Dim pathOfficeFolder As String = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

                        filepath = Path.Combine(pathOfficeFolder, clsMosBase.ExamFileNameNew(pathOfficeFolder, container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.ProjectNo))
                        ''一つ上のフォルダにつくられている
                        Dim strHistoryFolder As String = Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")
                        backupfilepath = Path.Combine(strHistoryFolder, clsMosBase.ExamFileNameNew(pathOfficeFolder, container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.ProjectNo))
                        If File.Exists(filepath) Then
                            If Not Directory.Exists(strHistoryFolder) Then
                                Directory.CreateDirectory(strHistoryFolder)
                            End If
                            File.Copy(filepath, backupfilepath, True)
                        End If
                    End If
                Else
                    If container.ExamQuest.ProjectNo = _NowQuest.ProjectNo Then

                        Dim filepath As String
                        Dim backupfilepath As String
                        Dim pathOfficeFolder As String = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

                        filepath = Path.Combine(pathOfficeFolder, clsMosBase.ExamFileNameNew(pathOfficeFolder, container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.ProjectNo))
                        ''一つ上のフォルダにつくられている
                        Dim strHistoryFolder As String = Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")
                        backupfilepath = Path.Combine(strHistoryFolder, clsMosBase.ExamFileNameNew(pathOfficeFolder, container.ExamQuest.FileName, container.ExamQuest.ExamNo, container.ExamQuest.ProjectNo))
                        If File.Exists(filepath) Then
                            If Not Directory.Exists(strHistoryFolder) Then
                                Directory.CreateDirectory(strHistoryFolder)
                            End If
                            File.Copy(filepath, backupfilepath, True)
                        End If
                    End If
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' 復習用問題１問１問のWordファイルの履歴を保存
    ''' </summary>
    Private Sub _saveUserReviewFile()

        ' timeStr becomes the history subfolder name. When StartDateStr is Nothing it is built
        ' from StartDate as a 14-digit yyyyMMddHHmmss stamp.
        If _StartMenu.Exam.StartDateStr Is Nothing Then
            timeStr = _StartMenu.Exam.StartDate.ToString("yyyyMMddHHmmss")
        Else
            timeStr = _StartMenu.Exam.StartDateStr
        End If

        Dim sFolder As String = Path.Combine(clsMosBase.GetHistoyFolderPath(), timeStr)

        For i As Integer = 0 To _QuestContainerList.Count() - 1

            ' The loop body reads _NowQuest rather than _QuestContainerList(i), after setting
            ' _QuestContainerIndex to i.
            _QuestContainerIndex = i

            ''--------------------------------------------------------------------------
            ''終了時ファイル更新
            ''--------------------------------------------------------------------------
            ''ファイルのパスを取得
            _ClsQuestCategory = _QuestCategoryList.GetCategory(_NowQuest.QuestNo, False)

            ' The destination name always formats StartDate, even when the folder name came from
            ' StartDateStr.
            Dim sToFile As String = Path.Combine(sFolder, clsMosBase.ExamReviewFileName(_NowQuest.ExamNo, _NowQuest.ProjectNo, _StartMenu.Exam.StartDate.ToString("yyyyMMddHHmmss")))

            ''開始時にコピーしたファイルのパスを取得
            Dim sFromFile As String = Path.Combine(_StartMenu.StudyFolder.Path, clsMosBase.ExamFileNameNew(_StartMenu.StudyFolder.Path, _NowQuest.FileName, _NowQuest.ExamNo, _ClsQuestCategory.CategoryNo))

            ' The study copy is moved: it is copied into the history folder, then after a
            ' one-second pause the source is deleted. A missing source skips this question, so a
            ' later question that maps to an already moved file copies nothing.
            If File.Exists(sFromFile) Then
                File.Copy(sFromFile, sToFile, True)
                Threading.Thread.Sleep(1000)
                File.Delete(sFromFile)

            End If

            ' Console trace of the file name and both paths for each question.
            Console.WriteLine("---------------------")
            Console.WriteLine(_NowQuest.FileName)
            Console.WriteLine(sToFile)
            Console.WriteLine(sFromFile)

        Next

    End Sub

    ''--------------------------------------------------------------------------------
    ''試験終了
    ''--------------------------------------------------------------------------------
    Private Sub timExamCount_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timExamCount.Tick
        ''--------------------------------------------------------------------------------
        ''タイムアップ
        ''--------------------------------------------------------------------------------

        If _StartMenu.Exam.NoUseTimeCount Then
            ' With no time limit the handler returns at once, so the time labels are not updated
            ' and the time-over check never runs.
            Exit Sub
        End If

        ''--------------------------------------------------------------------------------
        ''試験時間
        ''--------------------------------------------------------------------------------
        If ExamTime.IsOverMaxViewTime() Then
            ' The timer is stopped once the maximum viewable time is passed, but this tick still
            ' updates the labels and checks time-over.
            timExamCount.Enabled = False
        End If

        ''--------------------------------------------------------------------------------
        ''経過時間書き換え
        ''--------------------------------------------------------------------------------
        lblTime.Text = ExamTime.GetTimeString()
        ' Both the main label and the exam list form label show the same string.
        ExamListForm.lblTime.Text = ExamTime.GetTimeString()

        ' The time-over dialog appears only once. After the user chooses to continue,
        ' _IsTimeOutChecked is True and later ticks skip this block.
        If ExamTime.IsTimeOver And _IsTimeOutChecked = False Then

            lblTime.ForeColor = Color.Red
            lblTime.Refresh()

            ' The clock is paused and Office disabled while the dialog is open. Restart at the end
            ' of the continue path resumes timing, so the dialog's wait does not count as exam
            ' time.
            ExamTime.Pause()
            _OfcApp.Enabled = False
            timExamCount.Enabled = False
            Me.Activate()

            ' If the exam list form is open, it is disposed, the current file is saved and the
            ' project reloaded at _QuestStartNum. _QuestCurrentNum is decremented before
            ' SetTask(False) is called.
            If ExamListForm.Visible Then
                ExamListForm.Dispose()
                _saveUserFile()
                RefreshProject(_QuestStartNum)
                _QuestCurrentNum = _QuestCurrentNum - 1
                SetTask(False)
            End If

            ''終了処理中のため、ウィンドウが前面に来ないようにする 2017.06.21
            Dim dialog As New dlgMessage
            ''------------------------------------
            ''ウィンドウサイズ一覧
            ''100% 100%サイズを表示できる
            ''125% 80%サイズまで対応
            ''150% 63%サイズまで対応
            ''175% 55%サイズまで対応
            ''------------------------------------
            Dim DpiTempolary As Double
            DpiTempolary = clsCommon.GetDpi().x / 96

            dialog.pnlFooter.Font = New System.Drawing.Font("MS UI Gothic", CType(Math.Floor(dialog.pnlFooter.Font.Size / DpiTempolary), Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            dialog.ElementHost1.Font = New System.Drawing.Font("MS UI Gothic", CType(Math.Floor(dialog.ElementHost1.Font.Size / DpiTempolary), Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))

            logger.Info("※検証用: 残時間" + ExamTime.GetTimeString())


            ' Yes continues the exam with later projects not counted; No saves and ends the exam.
            Dim answer As Windows.Forms.DialogResult = dialog.ShowDialog("試験時間が終了しました。" + vbCrLf + _
                                 "試験を続けた場合、これ以降に解答したプロジェクトの採点結果は正答率に反映しません。" + vbCrLf + _
                                 "試験を続けますか？", _
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            dialog.Dispose()
            If answer = Windows.Forms.DialogResult.No Then

                ''------------------------------------------------------------------------------
                ''現在の内容を保存
                ''------------------------------------------------------------------------------
                _saveUserFile()
                ''------------------------------------------------------------------------------
                ''最後を終了
                ''------------------------------------------------------------------------------
                Try


                    ' bPerTask is True in review modes and is passed to AfterProject for the
                    ' current category question. Per the catch comment, a failure there means the
                    ' question was already processed, so it is ignored.
                    Dim bPerTask As Boolean
                    ''個数問題の場合

                    If (ReviewMode = ReviewModes.Pertask _
                       Or ReviewMode = ReviewModes.Mark _
                        Or ReviewMode = ReviewModes.Miss) Then
                        ''true(1)
                        bPerTask = True
                    Else
                        ''false(0)
                        bPerTask = False
                    End If

                    _NowCategoryQuest.OfficeResult.AfterProject(bPerTask)
                Catch ex As Exception
                    ''flagとして使用したが、すでに処理済みであることは調べられるので使用していない
                End Try
                ' ExamExit_Click marks this end path while the ending steps run and is reset to
                ' False after the switch to the result form.
                _StartMenu.Exam.ExamExit_Click = True

                Dim ci As Integer
                For ci = 0 To _QuestContainerList.Count - 1

                    Dim quest As clsExamQuestContainer = _QuestContainerList(ci)
                    ' Every container is marked as answered, so _ExamEnd's time-over branch calls
                    ' SetMark(False) for each question.
                    quest.ExamQuest.IsNotAnswered = False
                Next

                ''終了処理重複を避ける 2017.06.21
                Me.Enabled = False

                ' Office is closed before the list gallery and sources files are removed. For each
                ' pair, the stored copy is deleted only when the first path does not exist.
                _OfcApp.CloseOffice(False)


                ''前の問題でリストギャラリがあればそれを消す
                Dim LGFilePath As String = clsWordQuest.GetListGalFileName()
                Dim StoreLGFilePath As String = clsWordQuest.GetStoreListGalFileName()
                If File.Exists(LGFilePath) Then
                    File.Delete(LGFilePath)

                ElseIf File.Exists(StoreLGFilePath) Then
                    File.Delete(StoreLGFilePath)

                End If

                '2020復習対応
                Dim FilePath As String = clsWordQuest.GetSourcesxmlFileName()
                Dim StoreFilePath As String = clsWordQuest.GetStoreSourcesxmlFileName()
                If File.Exists(FilePath) Then
                    File.Delete(FilePath)

                ElseIf File.Exists(StoreFilePath) Then
                    File.Delete(StoreFilePath)

                End If


                ''復習時にファイルを作る時にOfficeフォルダ内にあるWordファイルが開いているとタイマーがエラーを起こすので開く
                _OfcApp.OpenOffice(_NowQuest.OfficeResult.StudyCurrentFolderPath, False)

                ' Order of the ending: remove user files, then _ExamEnd grades and writes history.
                ' A normal exam then moves review copies and a review removes its review files;
                ' finally the study folder is cleared before the result form appears.
                _removeUserFile()

                ''--------------------------------------------------------------------------------
                ''試験終了時処理
                ''--------------------------------------------------------------------------------
                _ExamEnd()

                ''現在の状態を保存
                If IsReview = False Then
                    ''復習用に現在の状態を保存
                    _saveUserReviewFile()
                End If

                If IsReview = True Then
                    _removeUserFileForReview()
                End If

                _deleteAllFiles(_StartMenu.StudyFolder.Path)

                ''結果表示
                _StartMenu.ChangeForm(Me, GetType(velrovikResult))
                ' The progress form shown by _ExamEnd is closed only after the form change.
                _ProgressBarForm.Close()
                _StartMenu.Exam.ExamExit_Click = False

                Exit Sub

            End If

            ' Continue path: the timer is re-enabled, the flag is set so the dialog does not
            ' repeat, and Office is re-enabled and brought forward if it was on top.
            timExamCount.Enabled = True
            _IsTimeOutChecked = True
            _OfcApp.Enabled = True ''Office側の最前面復活
            _setForegroundOfficeWindow()


            ''ここでタイマーを再開しないと、
            ''ポップアップ表示のために経過時間が遅れる、順序入れ替え
            ExamTime.Restart()

        End If

    End Sub

    ''--------------------------------------------------------------------------------
    ''Excelのアクティブセル保存
    ''--------------------------------------------------------------------------------
    Private Sub timOfficeSize_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timOfficeSize.Tick
        ''--------------------------------------------------------------
        ''Windowの状態が更新がなされている場合は、
        ''＋ボタンでMOSウィンドウ
        ''Handle初期化
        ''--------------------------------------------------------------
        Dim currentForegroundWindow As IntPtr = NativeMethods.GetForegroundWindow()

        ' Each tick refreshes the Office window handles before fixing sizes, so windows opened
        ' since the last tick are included.
        _OfcApp.RefreshWindowHandleList()

        ''--------------------------------------------------------------
        ''Officeの固定サイズ化
        ''--------------------------------------------------------------
        _OfcApp.FixOfficeWindowSize()


        For Each subWindow As clsOfficeWindow.SubWindow In _OfcApp.SubWindowList
            For Each hWnd As IntPtr In subWindow.HwndList
                ' Every handle of every sub-window is resized, not only the main Office window.
                _OfcApp.FixWindowSize(hWnd)
            Next
        Next


        ''--------------------------------------------------------------
        ''Excelのアクティブセル保存
        ''--------------------------------------------------------------
        _NowQuest.OfficeResult.TimerTick()


        ''--------------------------------------------------------------
        ''現在のフォームサイズ
        '' 以前のPictureBoxサイズはForm高さが大きかった6/6
        ''--------------------------------------------------------------
        If bUcpicture Then
            _OfcApp.TileWindowSize()
        Else
            _OfcApp.TileWindowSize()
        End If

        ''--------------------------------------------------------------
        ''ふたつの画面をならべためのながさを計算
        ''--------------------------------------------------------------
        Dim r As System.Drawing.Rectangle
        r = Screen.PrimaryScreen.WorkingArea
        If bUcpicture = True Then
            ' The form height scales with DPI: 28 px at 96 dpi when bUcpicture is True, otherwise
            ' 126 px. At 144 dpi the larger height is CInt(1.5 * 126) = 189.
            Height = CInt(clsCommon.GetDpi().x / 96 * 28)
        Else
            Height = CInt(clsCommon.GetDpi().x / 96 * 126)

        End If
        ' Left -7 and Width +15 extend the form past both sides of the primary working area. Top
        ' puts its bottom on the working area's bottom, e.g. r.Top 0, working height 1040 and
        ' Height 126 give Top 914.
        Left = r.Left - 7
        Top = r.Top + r.Height - Height
        Width = r.Width + 15

    End Sub

    ''--------------------------------------------------------------------------------
    ''保存状態チェック
    ''--------------------------------------------------------------------------------
    Private Sub timOfficeSaveCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timOfficeSaveCheck.Tick

        Dim isNowBackup As Boolean = False

        ''カテゴリリスト
        _ClsQuestCategory = _QuestCategoryList.GetCategory(_NowQuest.QuestNo, False)

        ' Without a category for the current question no file name can be built, so the tick does
        ' nothing.
        If IsNothing(_ClsQuestCategory) Then
            Exit Sub
        End If

        ''------------------------------------------------------------------------------
        ''複数同一問題の一周目、二周目用の複数ファイルとそれ以外の制御を分ける
        ''------------------------------------------------------------------------------
        Dim fileName As String = Path.Combine(_StartMenu.StudyFolder.Path, clsMosBase.ExamFileNameNew(_StartMenu.StudyFolder.Path, _NowQuest.FileName, _NowQuest.ExamNo, _ClsQuestCategory.CategoryNo))

        ''復習モード
        ''復習ファイル名
        If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
            ' Review modes replace the project file name with the per-question name from
            ' ExamFileName.
            fileName = Path.Combine(_StartMenu.StudyFolder.Path, clsMosBase.ExamFileName(_NowQuest.FileName, _NowQuest.ExamNo, _ClsQuestCategory.CategoryNo))
        End If

        ''------------------------------------------------------------------------------
        ''途中経過のバックアップタイミング
        ''------------------------------------------------------------------------------

        ''時が止まっているならカウントしない
        Dim bNowRunning As Boolean = ExamTime._Timer.IsRunning()

        ' Backups happen only when the study file exists and a question start time is set.
        If File.Exists(fileName) And IsNothing(_QuestStartTime) = False Then

            Dim dateLastWriteTime As DateTime = File.GetLastWriteTime(fileName)

            Dim bISUpdatePath As Boolean = False

            ''初回
            If IsNothing(_LastWriteTime) = False _
                AndAlso DateTime.Compare(_LastWriteTime, dateLastWriteTime) <> 0 Then
                ' A change in the file's last write time triggers an immediate backup and stores
                ' the new time. Without a change, a backup happens when _nextBackupTime is unset
                ' or already passed.
                bISUpdatePath = True
                _LastWriteTime = dateLastWriteTime

            ElseIf IsNothing(_nextBackupTime) OrElse DateTime.Compare(Date.Now, _nextBackupTime) > 0 Then

                bISUpdatePath = True

            End If

            If bISUpdatePath Then

                If IsReview = False Then
                    ' The current elapsed time is copied into Exam first, so the backup XML holds
                    ' up-to-date time.
                    _StartMenu.Exam.ExamTime = ExamTime.UseTime
                Else
                    _StartMenu.Exam.ReviewTime = ExamTime.UseTime
                End If

                Dim backup As New clsBackup()

                backup.WriteBackupXml(_StartMenu.Exam, _QuestContainerList, ReviewMode, _QuestStartNum)

                ''2分ごとに管理
                _SetNextBackupTime()

            End If

            ''１０秒おきにチェック
            ''10秒以上過ぎても取れてない
            Dim l As Long = ExamTime._GetStopTime()
            ' The flag is set when the last write is older than five minutes plus the stopped
            ' time, counted as seconds, and the clock is running. For example, 30 stopped seconds
            ' move the threshold to 5:30 after the last save.
            If Date.Now > dateLastWriteTime + New TimeSpan(0, 5, 0) + New TimeSpan(0, 0, CInt(l)) And bNowRunning Then
                isNowBackup = True
            End If
        End If

    End Sub

    ''--------------------------------------------------------------------------------
    ''プロジェクトのタイル表示
    ''--------------------------------------------------------------------------------
    Private Sub pbpTile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _TileForms()
    End Sub

End Class
