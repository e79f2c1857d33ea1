' Drives the exam window's end, pause and reset buttons, the first-tab click and hover handling,
' and the form's close events. All of them work on state shared across the partial class: the
' question container list, the current question, the review mode, the exam timer and the Office
' wrapper _OfcApp. Each button handler follows the same frame: a _CanClose guard, then ExamTime is
' paused and Office disabled, a modal dialog is shown, and the answer is acted on. Office is
' re-enabled and the timer restarted unless the handler switched screens. Ending either saves or
' discards user files, deletes the ledger and scoring XML and the view-setting backups through
' pbpReset_FileDel, then hands control to _StartMenu.ChangeForm. Resetting ends and restarts the
' current question or project and clears its marks and results.
Imports System.IO
Imports log4net
Imports System.Xml

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

#Region "変数定義領域"
    '上位フォームへの参照

    '試験タイマー

    'クラスが生成されたかのフラグ

    '再挑戦用属性

    '再挑戦を終了するときの処理終了を待機するためのプログレスバー用のフォーム

#Region "問題データ関連"
    '問題クラスのList

    '現在表示中の問題クラスのListでのインデックス
    '表示直後は0

    '1問目に表示されている試験問題のインデックス


#End Region

#End Region

#Region "コントロール"
#End Region

#Region "イベントハンドラ"

    ''' <summary>
    ''' 試験終了
    ''' </summary>
    ''' 
    ''' <param name="sender">呼び出し元となったオブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Public Sub pbpExit_Click(sender As Object, e As EventArgs) Handles pbpExit.Click
        ' Only the log code differs between review and normal exams; the guard and dialog flow
        ' below are shared.
        If IsReview Then
            logger.Info("F02E02")
        Else
            logger.Info("F02E01")
        End If

        ' When _CanClose reports False the handler returns before pausing the timer, so nothing
        ' has to be restored.
        If Me._CanClose() = False Then
            Exit Sub
        End If

        ' Timer and Office stay frozen while the modal dialog is up; the cancel path undoes both
        ' at the bottom of this method.
        Me.ExamTime.Pause()
        Me._OfcApp.Enabled = False

        ' The same dlgFinish instance is read for its DialogResult after ShowDialog and disposed
        ' separately in each branch.
        Dim finishDlg As dlgFinish = New dlgFinish

        ' Only the prompt text depends on IsReview; the icon is Information in both cases.
        Dim titleMessage As String = "試験を終了しますか？"
        '再挑戦モードの場合
        If IsReview Then
            titleMessage = "再挑戦を終了しますか？"
        End If

        finishDlg.ShowDialog(titleMessage, MessageBoxIcon.Information)

        ' Yes ends the attempt for good: results are handed over, user files are saved or removed
        ' and the screen moves to velrovikResult.
        If finishDlg.DialogResult = Windows.Forms.DialogResult.Yes Then


            logger.Info("F02E03")
            Dim smpReviewMode As Boolean
            Try
                ' Pertask, Mark and Miss are the single-task review modes, and AfterProject is
                ' told whether one of them is ending; any exception it throws is swallowed so the
                ' exit continues.
                If ReviewModes.Pertask = Me.ReviewMode OrElse ReviewModes.Mark = Me.ReviewMode OrElse ReviewModes.Miss = Me.ReviewMode Then
                    smpReviewMode = True
                Else
                    smpReviewMode = False
                End If
                Me._NowCategoryQuest.OfficeResult.AfterProject(smpReviewMode)
            Catch ex As Exception

            End Try
            ' ExamExit_Click is held True across the whole shutdown and set back to False only
            ' after ChangeForm and the progress form close have run.
            Me._StartMenu.Exam.ExamExit_Click = True
            Me.ReviewClick = False
            Me.bReturn = True
            finishDlg.Dispose()
            ' The form is disabled and shows a wait cursor for the rest of the shutdown; only the
            ' cursor is restored afterwards.
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False


            '現在解答中の問題の情報を表す属性
            '試験問題の結果格納処理で使用する

            Me._saveUserFile()

            ' Matching uses ExamNo and ProjectNo only, so every task of the current project gets
            ' the same IsNotAnswered value: False while time remains, True once the timer has run
            ' out. With tasks 1 to 5 of the current project in the list, all five are updated.
            Dim i As Integer
            Dim quest As clsExamQuestContainer
            For i = 0 To Me._QuestContainerList.Count - 1
                quest = Me._QuestContainerList(i)
                If Me._NowQuest.ExamNo = quest.ExamQuest.ExamNo AndAlso Me._NowQuest.ProjectNo = quest.ExamQuest.ProjectNo Then
                    If Not Me.ExamTime.IsTimeOver Then
                        quest.ExamQuest.IsNotAnswered = False
                    Else
                        quest.ExamQuest.IsNotAnswered = True
                    End If
                End If
            Next
            '試験文書をクローズ
            Me._OfcApp.CloseOffice(False)
            Dim xmlTempFilePath As String
            Dim xmlFilePath As String
            Dim xmlStoreFilePath As String
            '台帳ファイルが保存されていれば消す
            xmlFilePath = clsWordQuest.GetListGalFileName()
            xmlStoreFilePath = clsWordQuest.GetStoreListGalFileName()
            ' Only one of the two ledger copies is removed per run: the working file if it exists,
            ' otherwise the stored copy; when both exist the stored copy is left.
            If File.Exists(xmlFilePath) Then
                File.Delete(xmlFilePath)
            Else
                If File.Exists(xmlStoreFilePath) Then
                    File.Delete(xmlStoreFilePath)
                End If
            End If


            '自動採点用xmlが保存されていれば消す
            xmlTempFilePath = clsWordQuest.GetSourcesxmlFileName()
            xmlStoreFilePath = clsWordQuest.GetStoreSourcesxmlFileName()

            ' Same rule for the scoring XML: the stored copy is deleted only when the working copy
            ' is absent.
            If File.Exists(xmlTempFilePath) Then
                File.Delete(xmlTempFilePath)
            Else
                If File.Exists(xmlStoreFilePath) Then
                    File.Delete(xmlStoreFilePath)
                End If
            End If

            '再挑戦終了になった場合再度試験文書を開き保存する
            Me._OfcApp.OpenOffice(Me._NowQuest.OfficeResult.StudyCurrentFolderPath, False)

            ' From here the order is: drop the working user file, run _ExamEnd, then either save
            ' the review copy (normal exam) or remove the review files (review), and only then
            ' clear the study folder.
            Me._removeUserFile()

            Call Me._ExamEnd()
            If Not Me.IsReview Then
                Call Me._saveUserReviewFile()
            End If

            If Me.IsReview Then
                Call Me._removeUserFileForReview()
            End If

            ' _deleteAllFiles is given the study folder path only after all save and remove steps
            ' above have run.
            Me._deleteAllFiles(Me._StartMenu.StudyFolder.Path)

            '設定バックアップファイルを削除
            pbpReset_FileDel()


            ' The result screen is requested before the progress form is closed and the exit flag
            ' is cleared.
            Me._StartMenu.ChangeForm(Me, GetType(velrovikResult))
            Me.Cursor = Cursors.Default

            ' _ProgressBarForm is closed on the Yes and No paths; the cancel path never touches
            ' it.
            Me._ProgressBarForm.Close()

            Me._StartMenu.Exam.ExamExit_Click = False
            Exit Sub
        ElseIf finishDlg.DialogResult = Windows.Forms.DialogResult.No Then
            '戻る

            logger.Info("F02E04")
            ' No abandons the attempt: nothing is scored or saved, the document and temporary XML
            ' are discarded, and the user goes to the start menu or, in review, back to the result
            ' screen.
            finishDlg.Dispose()

            '終了フラグを落とす
            Me.ReviewClick = False
            ' The No path ends with Exit Sub, so the closing lines after the If, which re-enable
            ' Office and restart the timer, do not run after the screen change.
            Me.bReturn = True

            ' Same single-task mode test and swallowed exception as on the Yes path.
            Dim smpReviewMode As Boolean
            Try
                If ReviewModes.Pertask = Me.ReviewMode OrElse ReviewModes.Mark = Me.ReviewMode OrElse ReviewModes.Miss = Me.ReviewMode Then
                    smpReviewMode = True
                Else
                    smpReviewMode = False
                End If
                Me._NowCategoryQuest.OfficeResult.AfterProject(smpReviewMode)
            Catch ex As Exception

            End Try

            ' Unlike the Yes path, the view-setting backups are removed here before Office is
            ' closed.
            pbpReset_FileDel()

            Me._OfcApp.CloseOffice(False)
            Dim xmlTempFilePath As String
            Dim xmlFilePath As String
            Dim xmlStoreFilePath As String
            '台帳ファイルが保存されていれば消す
            xmlFilePath = clsWordQuest.GetListGalFileName()
            xmlStoreFilePath = clsWordQuest.GetStoreListGalFileName()
            If File.Exists(xmlFilePath) Then
                File.Delete(xmlFilePath)
            Else
                If File.Exists(xmlStoreFilePath) Then
                    File.Delete(xmlStoreFilePath)
                End If
            End If


            '自動採点用xmlが保存されていれば消す
            xmlTempFilePath = clsWordQuest.GetSourcesxmlFileName()
            xmlStoreFilePath = clsWordQuest.GetStoreSourcesxmlFileName()

            If File.Exists(xmlTempFilePath) Then
                File.Delete(xmlTempFilePath)
            Else
                If File.Exists(xmlStoreFilePath) Then
                    File.Delete(xmlStoreFilePath)
                End If
            End If
            ' After the document is closed, ZombiBuster and _userSettingsRecovery run, then the
            ' backup XML is deleted and the study folder cleared; the Yes path runs none of these
            ' four steps.
            Me._OfcApp.ZombiBuster()
            Me._userSettingsRecovery()
            '復帰及びそこから終了ボタンを押したとき用に取り消しXmlデータを削除
            clsBackup.DeleteBackupXml()
            Me._StartMenu.StudyFolder.Clear()

            Me._ProgressBarForm.Close()
            ' In review, the marks and review results on _StartMenu.Exam.QuestList are rebuilt
            ' from the history file and then merged with marks set during this attempt, before the
            ' result screen is shown again.
            If IsReview Then
                Dim xmlb As String = clsMosBase.GetHistoyFolderPath() & "\reviewbackup\examhistory.xml"
                Dim historyXml As String = clsMosBase.GetHistoyFolderPath() & "\examhistory.xml"
                Dim xmlp As String

                ' The copy under reviewbackup takes priority; the main examhistory.xml is used
                ' only when that copy does not exist.
                If IO.File.Exists(xmlb) Then
                    xmlp = xmlb
                Else
                    xmlp = historyXml
                End If

                Try
                    '試験履歴取得
                    Dim histroyXmlDoc As XmlDocument = clsXml.LoadXml(xmlp, True)
                    Dim histroyRootNode As XmlNode = clsXml.GetRootNode(histroyXmlDoc)
                    '試験時のxmlから履歴を取得する値を作り紐づく
                    Dim startDateAttr As String = timeStr.Insert(4, "/").Insert(7, "/").Insert(10, " ").Insert(13, ":").Insert(16, ":")
                    ' The exam element is found by startDate, built from timeStr by five Inserts
                    ' at 4, 7, 10, 13 and 16, each index counting separators already added:
                    ' YYYYMMDDhhmmss becomes YYYY/MM/DDhhmmss after two inserts and YYYY/MM/DD
                    ' hh:mm:ss after all five.
                    Dim examNodes As XmlNode = histroyRootNode.SelectSingleNode(String.Format("./exam[@startDate='{0}']", startDateAttr))
                    '試験xmlからその試験時の問題要素を取得
                    Dim questNodes As XmlNodeList = examNodes.SelectNodes("quest")
                    '取得した履歴から空白に残る要素の情報を取得
                    For x As Integer = 0 To Me._StartMenu.Exam.QuestList.Count - 1
                        '要素にreviewResultがある場合値を取得する
                        If Not IsNothing(questNodes(x).SelectSingleNode("reviewResult")) Then
                            ' History quest elements are read by position, so questNodes(x) must
                            ' line up with QuestList(x); the reviewResult text is parsed as a
                            ' Short and cast to ResultTypes, and a missing element gives None.
                            Me._StartMenu.Exam.QuestList(x).ReviewResult = CType(CShort(questNodes(x)("reviewResult").InnerText), clsResult.ResultTypes)
                        Else
                            Me._StartMenu.Exam.QuestList(x).ReviewResult = clsResult.ResultTypes.None
                        End If
                        ' Both marks are cleared first and then set only when the mark or finmark
                        ' attribute reads True, so at this stage the history alone decides them.
                        Me._StartMenu.Exam.QuestList(x).Mark = False
                        Me._StartMenu.Exam.QuestList(x).FinMark = False
                        If CBool(questNodes(x).Attributes("mark").Value) Then
                            Me._StartMenu.Exam.QuestList(x).Mark = True
                        End If
                        If CBool(questNodes(x).Attributes("finmark").Value) Then
                            Me._StartMenu.Exam.QuestList(x).FinMark = True
                        End If
                    Next
                Catch ex As XmlException
                    ' Only XmlException is caught; a missing exam or quest element or a missing
                    ' mark attribute raises other exception types, which leave this handler.
                    logger.Error(ex.ToString)
                End Try
                '再挑戦問題の時間の終了時に値を入れる
                If Me._StartMenu.Exam.IsRandom Then
                    ' Marks from this attempt are ORed in: a container with Mark or FinMark set
                    ' turns that flag on in QuestList, but nothing is switched off. With random
                    ' order, positions differ, so each container is matched on QuestNo and ExamNo
                    ' across the whole list.
                    For i As Integer = 0 To Me._QuestContainerList.Count - 1
                        For x As Integer = 0 To Me._StartMenu.Exam.QuestList.Count - 1
                            If Me._QuestContainerList(i).ExamQuest.QuestNo = Me._StartMenu.Exam.QuestList(x).QuestNo AndAlso
                            Me._QuestContainerList(i).ExamQuest.ExamNo = Me._StartMenu.Exam.QuestList(x).ExamNo Then
                                If Me._QuestContainerList(i).ExamQuest.Mark = True Then Me._StartMenu.Exam.QuestList(x).Mark = True
                                If Me._QuestContainerList(i).ExamQuest.FinMark = True Then Me._StartMenu.Exam.QuestList(x).FinMark = True
                            End If
                        Next
                    Next
                Else
                    ' Without random order QuestNo is 1-based and doubles as the list position:
                    ' QuestNo 4 updates QuestList(3).
                    For i As Integer = 0 To Me._QuestContainerList.Count - 1

                        If Me._QuestContainerList(i).ExamQuest.Mark = True Then Me._StartMenu.Exam.QuestList(Me._QuestContainerList(i).ExamQuest.QuestNo - 1).Mark = True
                        If Me._QuestContainerList(i).ExamQuest.FinMark = True Then Me._StartMenu.Exam.QuestList(Me._QuestContainerList(i).ExamQuest.QuestNo - 1).FinMark = True
                    Next
                End If

                'タイマーリセット
                Me.ExamTime.Reset()

                ' Review returns to the result screen through the default velrovikStartMenu
                ' instance, while a normal exam goes back to the start menu through _StartMenu.
                My.Forms.velrovikStartMenu.ChangeForm(Me, My.Forms.velrovikResult.GetType())
            Else
                Me._StartMenu.ChangeForm(Me, GetType(velrovikStartMenu))
            End If

            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            ' Any other dialog result counts as cancel: the dialog is disposed and control falls
            ' through to the lines below that resume the exam.
            logger.Info("F02E05")
            finishDlg.Dispose()
        End If
        '試験を中断しない場合はOfficeを操作可能に
        Me._OfcApp.Enabled = True
        ' Office is re-enabled before being brought to the front, and the timer restarts last,
        ' after all time spent in the dialog.
        Me._setForegroundOfficeWindow()
        Me.ExamTime.Restart()
    End Sub

    ''' <summary>
    ''' 一時停止処理
    ''' </summary>
    ''' 
    ''' <param name="sender">呼び出し元となったオブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub pbpStop_Click(sender As Object, e As EventArgs) Handles pbpStop.Click

        ' Pause uses the same guard and freeze as the exit dialog but has one outcome: whichever
        ' way the message closes, Office is re-enabled and the timer resumes.
        logger.Info("F02E06")

        If Me._CanClose() = False Then
            Exit Sub
        End If

        Me.ExamTime.Pause()
        Me._OfcApp.Enabled = False

        Dim messageDlg As dlgMessage = New dlgMessage
        Dim dpiInfo As clsCommon.Dpi
        Dim zoomPercent As Double
        dpiInfo = clsCommon.GetDpi()
        ' zoomPercent is the DPI scale against 96: at 144 DPI it is 1.5, at 120 DPI 1.25.
        zoomPercent = dpiInfo.x / 96.0F

        ' Designer font sizes are divided by the scale and floored, keeping the dialog text from
        ' growing with DPI: a 12 pt footer at 144 DPI becomes 8 pt, and a 9 pt one at 120 DPI
        ' becomes 7 pt.
        messageDlg.pnlFooter.Font = New Font("MS UI Gothic", CSng(Math.Floor(messageDlg.pnlFooter.Font.Size / zoomPercent)), FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        messageDlg.ElementHost1.Font = New Font("MS UI Gothic", CSng(Math.Floor(messageDlg.ElementHost1.Font.Size / zoomPercent)), FontStyle.Regular, GraphicsUnit.Point, CByte(128))

        If Me.IsReview Then
            ' 再挑戦
            messageDlg.ShowDialog("再挑戦を一時停止しました。" + vbCrLf +
                                  "再開する場合は、《再開》ボタンをクリックしてください。",
                                  "再開",
                                  MessageBoxIcon.Information)
        Else
            ' 試験
            messageDlg.ShowDialog("試験を一時停止しました。" + vbCrLf +
                                  "再開する場合は、《再開》ボタンをクリックしてください。",
                                  "再開",
                                  MessageBoxIcon.Information)
        End If

        ' OK is only logged; the resume below runs for every result.
        If messageDlg.DialogResult = Windows.Forms.DialogResult.OK Then
            logger.Info("F02E07")
        End If
        messageDlg.Dispose()
        Me._OfcApp.Enabled = True

        Me._setForegroundOfficeWindow()
        'タイマーストップ解除
        Me.ExamTime.Restart()
    End Sub

    ''' <summary>
    ''' リセット処理
    ''' </summary>
    ''' 
    ''' <param name="sender">呼び出し元となったオブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub pbpReset_Click(sender As Object, e As EventArgs) Handles pbpReset.Click
        ' The whole handler sits in Try, so a failure anywhere still restores the cursor, the
        ' timer and Office in the Catch block.
        logger.Info("F02E08")

        Try
            ' An early return happens before the timer is paused, so nothing has to be resumed.
            If Me._CanClose() = False Then
                Exit Sub
            End If

            Me.ExamTime.Pause()
            Me._OfcApp.Enabled = False

            ' ユーザーに問題のリセットを行うかどうか、問い合わせる
            Dim resetDlg As dlgMessage = New dlgMessage
            Dim resetMessage As String = ""
            Dim resetDlgIcon As MessageBoxIcon
            Dim i As clsCommon.Dpi
            Dim dpit As Double
            Dim quest As clsExamQuestContainer
            Dim qCnt As Integer
            Dim upt As ucPictureTabPanel
            Dim quest2 As clsExamQuestContainer
            Dim cnt As Integer
            Dim quest3 As clsExamQuestContainer
            Dim upt3 As ucPictureTabPanel

            '画面の解像度が100%で表示されているならDpiは96
            i = clsCommon.GetDpi()
            dpit = i.x / 96.0F
            resetDlg.pnlFooter.Font = New Font("MS UI Gothic", CSng(Math.Floor(resetDlg.pnlFooter.Font.Size / dpit)), FontStyle.Regular, GraphicsUnit.Point, CByte(128))
            resetDlg.ElementHost1.Font = New Font("MS UI Gothic", CSng(Math.Floor(resetDlg.ElementHost1.Font.Size / dpit)), FontStyle.Regular, GraphicsUnit.Point, CByte(128))

            ' 表示メッセージ、アイコンを切り替える
            'タスクリセット
            If (Me.ReviewMode = ReviewModes.Mark Or Me.ReviewMode = ReviewModes.Miss Or Me.ReviewMode = ReviewModes.Pertask) Then
                resetMessage = "この問題をリセットしますか？"
                resetDlgIcon = MessageBoxIcon.Warning
                'プロジェクトリセット
            Else

                resetMessage = "このプロジェクトのすべての問題をリセットしますか？"
                resetDlgIcon = MessageBoxIcon.Warning
            End If

            ' ボタンを表示、イベントを起動
            Dim result As DialogResult
            result = resetDlg.ShowDialog(resetMessage, System.Windows.Forms.MessageBoxButtons.YesNo, resetDlgIcon)
            ' The dialog is disposed as soon as its result is read, before any reset work starts.
            resetDlg.Dispose()

            If result = Windows.Forms.DialogResult.Yes Then
                logger.Info("F02E09")

                Me.Cursor = Cursors.WaitCursor

                'あらかじめ終了処理を行なっておかないと、なにげない処理がタイマーにかかってしまうので
                Me.ReviewClick = False
                ' Ending the question comes first; ZombiBuster and the settings-backup cleanup
                ' follow, and only then is the document reopened from the study folder.
                Call Me._QuestEnd(True)
                Me._OfcApp.ZombiBuster()

                '設定バックアップファイルを削除
                pbpReset_FileDel()

                '文書を開く
                Me._OfcApp.OpenOffice(Me._NowQuest.OfficeResult.StudyCurrentFolderPath, False)

                'ファイル書き出しの順番を入れ替えて運用と台帳をそろえる
                If ReviewModes.Pertask = Me.ReviewMode Or ReviewModes.Mark = Me.ReviewMode Or ReviewModes.Miss = Me.ReviewMode Then
                    ' The temp file name depends on the mode: single-task review uses ExamFileName
                    ' with the task number, and every other mode uses ExamFileNameNew keyed by
                    ' study folder and ProjectNo.
                    Me._NowQuest.MakeTempFile(True,
                                                 clsMosBase.ExamFileName(Me._NowQuest.FileName,
                                                                         Me._NowQuest.ExamNo,
                                                                         Me._NowQuest.Task))
                Else
                    Me._NowQuest.MakeTempFile(True,
                                                     clsMosBase.ExamFileNameNew(Me._StartMenu.StudyFolder.Path,
                                                                                Me._NowQuest.FileName,
                                                                                Me._NowQuest.ExamNo,
                                                                                Me._NowQuest.ProjectNo)
                                                                                )
                End If

                'リセット時に台帳ファイルがあれば消去
                Dim ExamFilePath As String
                ' The ledger path is keyed by _ClsQuestCategory.CategoryNo, not ProjectNo; if that
                ' file exists, the open file is closed first and then deleted.
                ExamFilePath = IO.Path.Combine(Me._StartMenu.StudyFolder.Path,
                                            clsMosBase.ExamFileNameNew(Me._StartMenu.StudyFolder.Path,
                                                                       Me._NowQuest.FileName,
                                                                       Me._NowQuest.ExamNo,
                                                                       Me._ClsQuestCategory.CategoryNo))

                If IO.File.Exists(ExamFilePath) Then
                    Me._OfcApp.CloseFile()
                    IO.File.Delete(ExamFilePath)
                End If

                '検定の時はバックアップのファイルも削除し、リセット前の状態に戻されることを防ぐ
                If Not Me.IsReview Then
                    Dim BackupFilename As String
                    Dim BackupFolderPath As String
                    Dim BackupFilePath As String

                    ' The backup folder is passed as the base argument to ExamFileNameNew, and the
                    ' returned name is combined with the same folder to form the full path under
                    ' history\backup.
                    BackupFilename = clsMosBase.ExamFileNameNew(IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup"),
                                                    Me._NowQuest.FileName,
                                                    Me._NowQuest.ExamNo,
                                                    Me._ClsQuestCategory.CategoryNo)
                    BackupFolderPath = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")
                    BackupFilePath = IO.Path.Combine(BackupFolderPath, BackupFilename)

                    If IO.File.Exists(BackupFilePath) Then
                        Me._OfcApp.CloseFile()
                        IO.File.Delete(BackupFilePath)
                    End If

                End If

                ' In review the working document is overwritten (Copy with overwrite True) by a
                ' fresh source. Single-task modes copy the exam file to mogi plus FileName in the
                ' study folder; other modes copy the image file to the category template name.
                If Me.IsReview Then
                    Dim velrovikQuestpath As String
                    velrovikQuestpath = IO.Path.Combine(Me._StartMenu.StudyFolder.Path, Me._ClsQuestCategory.Template)
                    If ReviewModes.Pertask = Me.ReviewMode Or ReviewModes.Mark = Me.ReviewMode Or ReviewModes.Miss = Me.ReviewMode Then
                        velrovikQuestpath = IO.Path.Combine(Me._StartMenu.StudyFolder.Path, "mogi" + Me._NowQuest.FileName)
                        System.IO.File.Copy(clsMosBase.GetExamFilePath(Me._NowQuest.ExamNo, Me._NowQuest.FileName), velrovikQuestpath, True)
                    Else
                        System.IO.File.Copy(clsMosBase.GetExamImageFilePath(Me._NowQuest.ExamNo, Me._ClsQuestCategory.Template), velrovikQuestpath, True)
                    End If
                End If

                'WordではなくfomExamのタイルを並び直す
                Call Me._TileForms()

                '他のタブを非アクティブに
                Me.allActiveOff()
                ' Seven navigation and toolbar controls, including pbpHusen, pbpKanryo and the
                ' animation border, are hidden before _QuestStart(True) starts the question again.
                Me.pbpPreTask.Visible = False
                Me.pbpNextTask.Visible = False
                Me.pbpPreOverview.Visible = False
                Me.pbpHusen.Visible = False
                Me.pbpKanryo.Visible = False
                Me.pbpAnime.Visible = False
                Me.AnimeBorder.Visible = False

                Call Me._QuestStart(True)

                ' After the restart, the tabs and container flags of the reset question or project
                ' are cleared; the three branches differ in how containers are matched and which
                ' fields are cleared.
                If ReviewMode = ReviewModes.CheckOn Or ReviewMode = ReviewModes.Project Then
                    '選択中の問題
                    quest = Me._QuestContainerList(_QuestContainerIndex)

                    Me._QuestCurrentCnt = 0
                    For x As Integer = 0 To Me._QuestContainerList.Count - 1
                        If quest.ExamQuest.ProjectNo = Me._QuestContainerList(x).ExamQuest.ProjectNo AndAlso quest.ExamQuest.ExamNo = Me._QuestContainerList(x).ExamQuest.ExamNo Then
                            Me._QuestContainerList(x).ExamQuest.Mark = False
                            Me._QuestContainerList(x).ExamQuest.FinMark = False
                            Me._QuestContainerList(x).ExamQuest.ReviewResult = clsResult.ResultTypes.None
                            ' _QuestCurrentCnt takes a matching index only while it is still 0: if
                            ' the first match is at index 5, it becomes 5 and later matches leave
                            ' it alone.
                            If Me._QuestCurrentCnt = 0 Then
                                Me._QuestCurrentCnt = x
                            End If
                        End If
                    Next

                    ' Tabs upt1 to upt7 are looked up by control name; each loses its score label,
                    ' and also its mark icons when its question lies inside the current category.
                    For qCnt = 1 To 7
                        '各項目の初期化
                        upt = CType(Me.Controls("upt" & qCnt), ucPictureTabPanel)
                        upt.Saiten.Visible = False
                        'QuestCategoryで指定した範囲の問題の場合、マークを非表示にする
                        If Me._QuestCategoryList.IsCategoryInnerQuest(Me._ClsQuestCategory.CategoryNo, CShort(quest.ExamQuest.QuestNo - quest.ExamQuest.Task) + qCnt) _
                                     AndAlso
                        Me._QuestContainerList.Count >= Me._QuestStartNum - quest.ExamQuest.Task + qCnt + 1 Then

                            ' QuestNo minus Task plus qCnt gives the question number behind tab
                            ' qCnt: with QuestNo 12 and Task 3, tab 1 maps to 10 and tab 4 to 13.
                            ' The second test needs at least _QuestStartNum - Task + qCnt + 1
                            ' containers.
                            upt.mark.Visible = False
                            upt.finmark.Visible = False

                        End If
                    Next


                ElseIf Me.ReviewMode <> ReviewModes.Pertask And Me.ReviewMode <> ReviewModes.Mark And Me.ReviewMode <> ReviewModes.Miss Then
                    ' Other project-level modes match on ProjectNo and ExamNo; each match's tab is
                    ' found by its Task number, and Result is cleared along with Mark, FinMark and
                    ' ReviewResult.
                    quest2 = Me._QuestContainerList(Me._QuestStartNum)

                    Me._QuestCurrentCnt = 0
                    For cnt = 0 To Me._QuestContainerList.Count - 1
                        'リセットした問題を探し現在の並びの問題と紐づかせる
                        If Me._NowQuest.ProjectNo = Me._QuestContainerList(cnt).ExamQuest.ProjectNo AndAlso Me._NowQuest.ExamNo = Me._QuestContainerList(cnt).ExamQuest.ExamNo Then

                            upt = CType(Me.Controls("upt" & Me._QuestContainerList(cnt).ExamQuest.Task), ucPictureTabPanel)
                            upt.Saiten.Visible = False

                            ' Here _QuestCurrentCnt counts matched containers, for example 5 for a
                            ' project with five tasks in the list.
                            Me._QuestCurrentCnt = Me._QuestCurrentCnt + 1

                            quest3 = Me._QuestContainerList(cnt)

                            upt3 = upt
                            upt3.finmark.Visible = False
                            upt3.mark.Visible = False
                            quest3.ExamQuest.Mark = False
                            quest3.ExamQuest.FinMark = False
                            quest3.ExamQuest.ReviewResult = clsResult.ResultTypes.None
                            quest3.ExamQuest.Result = clsResult.ResultTypes.None


                        End If
                    Next

                Else

                    ' Single-task review modes also match on Task, so only that question's
                    ' container and tab are cleared, and Result is kept.
                    quest2 = Me._QuestContainerList(Me._QuestStartNum)

                    Me._QuestCurrentCnt = 0
                    For cnt = 0 To Me._QuestContainerList.Count - 1
                        'リセットした問題を探し現在の並びの問題と紐づかせる
                        If Me._NowQuest.ProjectNo = Me._QuestContainerList(cnt).ExamQuest.ProjectNo AndAlso
                            Me._NowQuest.ExamNo = Me._QuestContainerList(cnt).ExamQuest.ExamNo AndAlso
                            Me._NowQuest.Task = Me._QuestContainerList(cnt).ExamQuest.Task Then

                            upt = CType(Me.Controls("upt" & Me._QuestContainerList(cnt).ExamQuest.Task), ucPictureTabPanel)
                            upt.Saiten.Visible = False

                            Me._QuestCurrentCnt = Me._QuestCurrentCnt + 1

                            quest2 = Me._QuestContainerList(cnt)
                            upt.finmark.Visible = False
                            upt.mark.Visible = False

                            quest2.ExamQuest.Mark = False
                            quest2.ExamQuest.FinMark = False
                            quest2.ExamQuest.ReviewResult = clsResult.ResultTypes.None

                        End If
                    Next
                End If

                ' IsReset is set only after a confirmed reset has completed.
                Me.IsReset = True

                Me.Cursor = Cursors.Default
            Else
                '再開ボタン用
                Me._OfcApp.Enabled = True

                ' No keeps the question as it is; Office is re-enabled here, and the timer restart
                ' after the If covers both answers.
                Me._setForegroundOfficeWindow()

                logger.Info("F02E10")
            End If
            'タイマーストップ解除
            Me.ExamTime.Restart()
        Catch ex As Exception
            ' The Catch restores what the normal end restores (cursor, running timer, enabled
            ' Office); the form itself is never disabled by this handler.
            logger.Error(ex.ToString)
            Me.Cursor = Cursors.Default
            Me.ExamTime.Restart()
            Me._OfcApp.Enabled = True
        End Try

    End Sub
    ''' <summary>設定バックアップフォルダから表示設定のバックアップファイルを削除</summary>
    Private Sub pbpReset_FileDel()

        '新しいバックアップフォルダ'
        Dim settingsBackupFolderPath As String
        ' The backup folder is history\settingBackup with one subfolder per timeStr value.
        Dim tempFolderName As String
        Dim fullBackupFolderPath As String
        Dim oWordApp As clsWordWindow

        settingsBackupFolderPath = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "settingBackup")
        tempFolderName = IO.Path.Combine(settingsBackupFolderPath, timeStr)

        fullBackupFolderPath = tempFolderName
        'ファイルのフルパスを取得
        Dim entries As String = System.IO.Path.Combine(fullBackupFolderPath, "S2P3_ViewOptionsItem1.txt")
        ' Seven fixed file names are checked, and each is deleted only if present, so a repeated
        ' call just finds nothing to delete.
        Dim entries2 As String = System.IO.Path.Combine(fullBackupFolderPath, "S3P6_ViewOptionsItem1.txt")
        Dim entries3 As String = System.IO.Path.Combine(fullBackupFolderPath, "S3P6_ViewOptionsItem2.txt")
        Dim entries4 As String = System.IO.Path.Combine(fullBackupFolderPath, "S5P7_ViewOptionsItem1.txt")
        Dim entries5 As String = System.IO.Path.Combine(fullBackupFolderPath, "S5P7_ViewOptionsItem2.txt")
        Dim entries6 As String = System.IO.Path.Combine(fullBackupFolderPath, "S3P8_ViewReviewersItem1.txt")
        Dim entries7 As String = System.IO.Path.Combine(fullBackupFolderPath, "S3P8_ViewReviewersItem2.txt")
        oWordApp = CType(Me._OfcApp, clsWordWindow)

        If IO.File.Exists(entries) Then
            IO.File.Delete(entries)
        End If

        If IO.File.Exists(entries2) Then
            IO.File.Delete(entries2)
        End If

        If IO.File.Exists(entries3) Then
            IO.File.Delete(entries3)
        End If

        If IO.File.Exists(entries4) Then
            IO.File.Delete(entries4)
        End If

        If IO.File.Exists(entries5) Then
            IO.File.Delete(entries5)
        End If

        If IO.File.Exists(entries6) Then
            IO.File.Delete(entries6)
        End If

        If IO.File.Exists(entries7) Then
            IO.File.Delete(entries7)
        End If

    End Sub

    ''' <summary>
    ''' Xボタンのクリック処理 表示抑止
    ''' </summary>
    ''' 
    ''' <param name="sender">
    ''' 呼び出し元となったオブジェクト
    ''' </param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>Xボタンによるフォームクローズを無効化する</remarks>
    Private Sub velrovikExam_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' 表示中であればフォームクローズは無効にする
        If Me.Visible = True Then
            ' Closing is refused while the form is visible, so the window's close button has no
            ' effect during an exam; once the form is hidden, the close goes through.
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' 確認済み解答用ユーザーファイル更新用バックアップ
    ''' </summary>
    ''' 
    ''' <param name="sender">呼び出し元となったオブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub ucExamQuestCheck_Click(sender As Object, e As EventArgs)
        ' Writes backup XML through a new clsBackup from the exam, the container list, ReviewMode
        ' and the current container index.
        Dim bWriteBackXml As New clsBackup
        bWriteBackXml.WriteBackupXml(Me._StartMenu.Exam, Me._QuestContainerList, Me.ReviewMode, Me._QuestContainerIndex)

    End Sub



    ''' <summary>
    ''' Opens the answer dialog for the question whose button was clicked and copies the dialog's
    ''' checked state back to that question's check box.
    ''' </summary>
    Private Sub ucExamQuestAnswer_Click(sender As Object, e As EventArgs)
        Dim pic As ucPictureButtonPanel
        Dim ucq As ucExamQuest

        pic = CType(sender, ucPictureButtonPanel)
        ' The button panel sits two levels inside a ucExamQuest, so Parent.Parent is cast to that
        ' type.
        ucq = CType(pic.Parent.Parent, ucExamQuest)

        ' The timer pauses before the _CanClose test and restarts after it either way, so a
        ' refused click stops the clock only briefly.
        Me.ExamTime.Pause()

        If Me._CanClose() Then

            Me._OfcApp.Enabled = False
            ' TopMost is cleared before the modal dialog and is not set back in this method.
            Me.TopMost = False

            Using answerDlg As dlgAnswer = New dlgAnswer(ucq.QuestIndex, True)

                answerDlg.ShowDialog()

                ' QuestCecked is read with the same QuestIndex that opened the dialog, while the
                ' dialog is still alive inside Using.
                ucq.pcpCheck.Checked = answerDlg.QuestCecked(ucq.QuestIndex)

            End Using

            Me._OfcApp.Enabled = True
            Me._setForegroundOfficeWindow()
        End If
        'タイマーストップ解除
        Me.ExamTime.Restart()
    End Sub

    ''' <summary>
    ''' On close the loaded flag is cleared and the document is shut with the same Office cleanup as
    ''' the No path; the backup XML is removed only when the user closed the form, not for other
    ''' close reasons.
    ''' </summary>
    Private Sub velrovikExam_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        'フォームが閉じられたタイミングでフラグ変更
        Me.IsFormLoaded = False

        'Word/Excel文書を閉じておく
        Me._OfcApp.CloseOffice(False)

        Me._OfcApp.ZombiBuster()

        Me._userSettingsRecovery()

        '復帰及びそこから終了ボタンを押したとき用に取り消しXmlデータを削除
        If e.CloseReason = CloseReason.UserClosing Then
            clsBackup.DeleteBackupXml()
        End If
    End Sub

    ''' <summary>
    ''' Both lblTime handlers are empty, so clicks on the timer label have no effect.
    ''' </summary>
    Private Sub lblTime_Click(sender As Object, e As EventArgs) Handles lblTime.Click

    End Sub

    Private Sub lblTime_DoubleClick(sender As Object, e As EventArgs) Handles lblTime.DoubleClick

    End Sub

    ''' <summary>
    ''' Tab 1 shows the first question of the displayed project; outside review it always selects
    ''' _QuestStartNum.
    ''' </summary>
    Private Sub upt1_Click(sender As Object, e As EventArgs) Handles upt1.ucPictureTabPanel_Click
        If Me.IsReview = False Then

            Me._QuestCurrentNum = Me._QuestStartNum
            Me.allActiveOff()

            Dim quest As clsExamQuestContainer
            quest = Me._QuestContainerList(Me._QuestCurrentNum)

            Me.lblExam.Text = quest.ExamQuest.Text

            Me.upt1.Active = True
            Me.upt1.BackColor = Color.FromArgb(204, 120, 0)

            Me.upt1.ForeColor = Color.White
            Me.upt1.Saiten.ForeColor = Color.White
            Me.upt1.pnlButtom.Visible = False
            Call Me.RefreshNextPriv(Me._QuestCurrentNum)
            Me.pbpPreOverview.Visible = False
            Me.pbpNextOverview.Visible = False

            ' The label font is replaced by a Bold copy and the old font disposed. This path sets
            ' Bold alone and drops any other style, while the review path below ORs Bold into the
            ' existing style.
            Dim oldFont As Drawing.Font
            Dim copyFont As Drawing.Font

            oldFont = Me.upt1.Label.Font
            copyFont = New Font(oldFont, FontStyle.Bold)
            Me.upt1.Label.Font = copyFont
            oldFont.Dispose()
        Else
            '再挑戦終了時の画面描画の際の不具合修正【1問目】
            Dim outPertExam As Boolean = True

            ' Single-task review modes leave tab 1 inert; other review modes look for the Task 1
            ' container of the current project.
            If Me.ReviewMode = ReviewModes.Pertask Or Me.ReviewMode = ReviewModes.Mark Or Me.ReviewMode = ReviewModes.Miss Then
                outPertExam = False
            End If

            If outPertExam = True Then
                For questCount As Integer = 0 To Me._QuestContainerList.Count - 1
                    If Me._QuestContainerList(questCount).ExamQuest.Task = 1 Then
                        Dim questContainer As clsExamQuestContainer
                        questContainer = Me._QuestContainerList(questCount)
                        ' With Task 1 the count test reduces to Count >= _QuestStartNum + 1, so
                        ' _QuestStartNum must be a valid index. If several containers match, each
                        ' runs the same update and the last one's index stays in _QuestCurrentNum.
                        If Me._NowQuest.ProjectNo = questContainer.ExamQuest.ProjectNo AndAlso Me._NowQuest.ExamNo = questContainer.ExamQuest.ExamNo AndAlso
                            Me._QuestContainerList.Count >= Me._QuestStartNum - questContainer.ExamQuest.Task + 1 + 1 Then
                            Call Me.allActiveOff()

                            Me._QuestCurrentNum = questCount

                            Me.lblExam.Text = questContainer.ExamQuest.Text

                            Me.upt1.Active = True
                            Me.upt1.BackColor = Color.FromArgb(204, 120, 0)
                            Me.upt1.ForeColor = Color.White
                            Me.upt1.Saiten.ForeColor = Color.White
                            Me.upt1.pnlButtom.Visible = False
                            Call Me.RefreshNextPriv(Me._QuestCurrentNum)
                            Me.pbpPreOverview.Visible = False
                            Me.pbpNextOverview.Visible = False

                            Dim oldFont As Drawing.Font
                            Dim copyFont As Drawing.Font

                            oldFont = Me.upt1.Label.Font
                            copyFont = New Font(oldFont, oldFont.Style Or FontStyle.Bold)
                            Me.upt1.Label.Font = copyFont
                            oldFont.Dispose()
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' タスクバーにポインターがわたっている時、色、文字色を変更
    ''' </summary>
    Private Sub upt1_MouseEnter(sender As Object, e As EventArgs) Handles upt1.ucPictureTabPanel_MouseEnter
        ' Hover only tints tab 1 while it is inactive; the review branch applies the same mode and
        ' container test as the click handler.
        If Me.IsReview = False Then

            If Me.upt1.Active = False Then
                Me.upt1.BackColor = Color.FromArgb(244, 208, 149)
            End If
        Else
            '再挑戦終了時の画面描画の際の不具合修正【1問目】
            Dim outPertExam As Boolean = True

            If Me.ReviewMode = ReviewModes.Pertask Or Me.ReviewMode = ReviewModes.Mark Or Me.ReviewMode = ReviewModes.Miss Then
                outPertExam = False
            End If

            If outPertExam = True Then
                For questCount As Integer = 0 To Me._QuestContainerList.Count - 1
                    If Me._QuestContainerList(questCount).ExamQuest.Task = 1 Then
                        Dim questContainer As clsExamQuestContainer
                        questContainer = Me._QuestContainerList(questCount)
                        If Me._NowQuest.ProjectNo = questContainer.ExamQuest.ProjectNo AndAlso Me._NowQuest.ExamNo = questContainer.ExamQuest.ExamNo AndAlso
                            Me._QuestContainerList.Count >= Me._QuestStartNum - questContainer.ExamQuest.Task + 1 + 1 Then
                            If Me.upt1.Active = False Then
                                Me.upt1.BackColor = Color.FromArgb(244, 208, 149)
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' タスクバーからポインターが離れた時、色、文字色を戻す
    ''' </summary>
    Private Sub upt1_MouseLeave(sender As Object, e As EventArgs) Handles upt1.ucPictureTabPanel_MouseLeave
        ' Leaving restores the inactive colours (white background, black text, red score) under
        ' the same conditions as the hover; an active tab is left as it is.
        If Me.IsReview = False Then
            If Me.upt1.Active = False Then
                Me.upt1.BackColor = Color.White
                Me.upt1.ForeColor = Color.Black
                Me.upt1.Saiten.ForeColor = Color.Red
            End If
        Else
            '再挑戦終了時の画面描画の際の不具合修正【1問目】
            Dim outPertExam As Boolean = True

            If Me.ReviewMode = ReviewModes.Pertask Or Me.ReviewMode = ReviewModes.Mark Or Me.ReviewMode = ReviewModes.Miss Then
                outPertExam = False
            End If

            If outPertExam = True Then
                For questCount As Integer = 0 To Me._QuestContainerList.Count - 1
                    If Me._QuestContainerList(questCount).ExamQuest.Task = 1 Then
                        Dim questContainer As clsExamQuestContainer
                        questContainer = Me._QuestContainerList(questCount)
                        If Me._NowQuest.ProjectNo = questContainer.ExamQuest.ProjectNo AndAlso Me._NowQuest.ExamNo = questContainer.ExamQuest.ExamNo AndAlso
                            Me._QuestContainerList.Count >= Me._QuestStartNum - questContainer.ExamQuest.Task + 1 + 1 Then
                            If Me.upt1.Active = False Then
                                Me.upt1.BackColor = Color.White
                                Me.upt1.ForeColor = Color.Black
                                Me.upt1.Saiten.ForeColor = Color.Red
                            End If
                        End If
                    End If
                Next
            End If


        End If
    End Sub

#End Region

End Class
