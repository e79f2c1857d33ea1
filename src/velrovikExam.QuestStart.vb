' Starts or resumes the exam session for the current question. It records the elapsed time and
' writes a backup of the question list. It then prepares every question's result tracker and
' either creates fresh work files or, on restore, marks earlier questions as answered. Next it
' launches Office if it is not already running and lays out the forms. In review mode it
' highlights the current task tab; otherwise it selects task 1. The question start time is stamped
' last.
Option Strict Off
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports MOS2019.clsCommon
Imports MOS2019.clsMos
Imports WMPLib


Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

    Private Sub _QuestStart(Optional isRestore As Boolean = False)


        ' Elapsed time goes to ExamTime in a normal exam and to ReviewTime in review, so the two
        ' clocks stay separate.
        If Not Me.IsReview Then
            Me._StartMenu.Exam.ExamTime = ExamTime.UseTime
        Else
            Me._StartMenu.Exam.ReviewTime = ExamTime.UseTime
        End If

        ''再Loginの場合問題だけ再読込する。
        If Me.IsReview AndAlso (ReviewMode = ReviewModes.CheckOn Or ReviewMode = ReviewModes.Project) AndAlso IsReset Then
            ' On a reset in CheckOn or Project review, the index is re-pointed at the container
            ' whose ProjectNo and ExamNo match the current question. This runs before the backup
            ' so that the saved index is the corrected one.
            For i As Integer = 0 To Me._QuestContainerList.Count - 1
                If Me._NowQuest.ProjectNo = Me._QuestContainerList(i).ExamQuest.ProjectNo AndAlso Me._NowQuest.ExamNo = Me._QuestContainerList(i).ExamQuest.ExamNo Then
                    Me._QuestContainerIndex = i
                    Exit For
                End If
            Next
        End If

        Dim bk As New clsBackup

        bk.WriteBackupXml(Me._StartMenu.Exam, Me._QuestContainerList, ReviewMode, _QuestContainerIndex)
        Dim max As Integer

        max = Me._QuestContainerList.Count - 1

        For i As Integer = 0 To max
            Dim questContainer As clsExamQuestContainer = Me._QuestContainerList(i)

            ' Every container's result tracker is initialized before any file or Office work,
            ' because later steps such as BeforeOpen and AfterOpen use the current question's
            ' tracker.
            questContainer.ExamQuest.OfficeResult.Initialize(Me, Me._OfcApp, Me._StartMenu.StudyFolder.Path, questContainer.ExamQuest, Me.IsReview, Me.IsSeparate, IsReset)

        Next


        Me._SetNextBackupTime()


        If Not isRestore Then
            ' If the first clear fails, Office is closed and the clear is retried once; the
            ' retry's result is not checked.
            If Not Me._StartMenu.StudyFolder.Clear() Then
                Me._OfcApp.CloseOffice(False)
                Me._StartMenu.StudyFolder.Clear()
            End If

            ' Pertask, Mark and Miss reviews name files by question number through ExamFileName.
            ' Every other mode names them by project number through ExamFileNameNew.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                Me._NowQuest.MakeTempFile(False, clsMos.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.QuestNo))
                Me._NowQuest.MakeExamFile(Me._StartMenu.StudyFolder.Path, clsMos.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.QuestNo))
            Else
                Me._NowQuest.MakeTempFile(False, clsMos.ExamFileNameNew(Me._StartMenu.StudyFolder.Path, Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.ProjectNo))
                Me._NowQuest.MakeExamFile(Me._StartMenu.StudyFolder.Path, clsMos.ExamFileNameNew(Me._StartMenu.StudyFolder.Path, Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.ProjectNo))
            End If

            ' The default DateTime stands for a file that was never found; it is replaced by the
            ' real timestamp only if the file named from Task exists.
            Me._LastWriteTime = New DateTime

            Dim path As String = IO.Path.Combine(Me._StartMenu.StudyFolder.Path, clsMos.ExamFileName(Me._NowQuest.FileName, Me._NowQuest.ExamNo, Me._NowQuest.Task))
            If IO.File.Exists(path) Then
                Me._LastWriteTime = IO.File.GetLastWriteTime(path)
            End If


            Dim sourceFolder As String
            Dim targetFolder As String

            ' The per-user charts folder is created if it is missing before CopyDirectory is
            ' called. The templates path is passed first and the per-user path second.
            sourceFolder = IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), clsMos.HistoryFolderName, "charts")
            If Not IO.Directory.Exists(sourceFolder) Then
                IO.Directory.CreateDirectory(sourceFolder)
            End If

            targetFolder = clsMos.GetTemplatesChartsFolderPath()
            CopyDirectory(targetFolder, sourceFolder)

        Else
            ' On restore, every question before the current index is flagged as answered, e.g. an
            ' index of 3 clears the flag on items 0 to 2.
            For i As Integer = 0 To Me._QuestContainerIndex - 1
                Dim questContainer As clsExamQuestContainer = Me._QuestContainerList(i)
                questContainer.ExamQuest.IsNotAnswered = False
            Next
        End If


        _QuestCategoryList.SetCategoryList(_StartMenu.Exam.ExamNo)

        _TileForms()

        If Not Me.IsFormLoaded Then
            Me.Visible = True
        End If

        Try
            ' Exceptions from BeforeOpen are swallowed, so Office still opens even if this hook
            ' fails.
            _NowQuest.OfficeResult.BeforeOpen(isRestore)
        Catch ex As Exception

        End Try
        ' Office is launched only when it has no window handle. If the launch fails, the user is
        ' told, leftover Office processes are killed, and End terminates the whole application.
        If Me._OfcApp.Hwnd = IntPtr.Zero Then
            If Not Me._OfcApp.OpenOffice(Me._NowQuest.OfficeResult.StudyCurrentFolderPath, isRestore) Then
                dlgMessage.ShowDialog(clsMos.TextName & " の起動に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me._OfcApp.ZombiBuster()
                End
            End If
        End If
        Try
            _NowQuest.OfficeResult.AfterOpen(isRestore)
            ' The forms are tiled again after AfterOpen because the Office window now exists.
            _TileForms()
        Catch ex As Exception

        End Try

        RefreshProject(_QuestContainerIndex)

        Dim ms1 As String = IO.Path.Combine(GetHistoyFolderPath, "settingBackup", timeStr)

        If Not IO.Directory.Exists(ms1) Then
            IO.Directory.CreateDirectory(ms1)
        End If


        ' The VBA warning level is written to the Office security registry key as a DWORD each
        ' time a question starts.
        SetRegValue(OfficeSecurityKey, "VBAWarnings", GetVBAWarnings, Microsoft.Win32.RegistryValueKind.DWord)
        If Me.IsReview Then
            Dim n1 As Integer = 0

            ' The loop does not exit early, so the last matching container wins; n1 stays 0 if
            ' none match. Outside random order, QuestIndex is zero-based against the one-based
            ' QuestNo, so QuestNo 3 matches QuestIndex 2.
            For i As Integer = 0 To _QuestContainerList.Count - 1
                Dim IsCheck As Boolean = False
                If Me._StartMenu.Exam.IsRandom Then
                    If Me._QuestContainerList(i).ExamQuest.ProjectNo = Me._NowQuest.ProjectNo AndAlso
                                Me._QuestContainerList(i).ExamQuest.QuestNo = Me._NowQuest.QuestNo AndAlso Me._QuestContainerList(i).ExamQuest.ExamNo = Me._NowQuest.ExamNo Then
                        IsCheck = True
                    End If
                Else
                    IsCheck = Me._QuestContainerList(i).QuestIndex = Me._NowQuest.QuestNo - 1
                End If

                If IsCheck Then
                    n1 = i
                End If
            Next

            Dim upt As ucPictureTabPanel
            ' The tab control is found by name, e.g. Task 2 gives "upt2".
            upt = Me.Controls("upt" & Me._QuestContainerList(n1).ExamQuest.Task)
            Dim questContainer As clsExamQuestContainer = Me._QuestContainerList(n1)
            allActiveOff()
            lblExam.Text = questContainer.ExamQuest.Text

            upt.Active = True
            upt.BackColor = Color.FromArgb(204, 120, 0)
            upt.ForeColor = Color.White
            upt.Saiten.ForeColor = Color.White
            upt.pnlButtom.Visible = False

            Dim fo As Font
            Dim fn As Font
            fo = upt.Label.Font
            fn = New Font(fo, FontStyle.Bold)
            upt.Label.Font = fn
            ' The old font is disposed only after the label holds the new bold font derived from
            ' it.
            fo.Dispose()
            If Me.ReviewMode = ReviewModes.Project Then
                ' Project review simulates a click on the tab for tasks 1 to 7; any other Task
                ' value triggers no click.
                If CStr(questContainer.ExamQuest.Task) = "1" Then
                    upt1_Click(Nothing, New System.EventArgs())
                ElseIf CStr(questContainer.ExamQuest.Task) = "2" Then
                    upt2_Click(Nothing, New System.EventArgs())
                ElseIf CStr(questContainer.ExamQuest.Task) = "3" Then
                    upt3_Click(Nothing, New System.EventArgs())
                ElseIf CStr(questContainer.ExamQuest.Task) = "4" Then
                    upt4_Click(Nothing, New System.EventArgs())
                ElseIf CStr(questContainer.ExamQuest.Task) = "5" Then
                    upt5_Click(Nothing, New System.EventArgs())
                ElseIf CStr(questContainer.ExamQuest.Task) = "6" Then
                    upt6_Click(Nothing, New System.EventArgs())
                ElseIf CStr(questContainer.ExamQuest.Task) = "7" Then
                    upt7_Click(Nothing, New System.EventArgs())
                End If
            Else
                Me.RefreshNextPriv(Me._QuestCurrentNum)
            End If


            pbpPreOverview.Visible = False

            pbpNextOverview.Visible = False


        Else
            ' Outside review, task 1 is always selected first.
            upt1_Click(Nothing, New System.EventArgs())
        End If


        _OfcApp.Enabled = True
        Me._OfcApp.SetForeground()

        Me.Activate()


        ' The start time is taken last, after Office and the forms are ready.
        Me._QuestStartTime = DateTime.Now
    End Sub
End Class
