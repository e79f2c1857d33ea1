' Q4Base is the shared base for Word exercises built on clsWordQuest, and it hooks the open and
' close steps of a question. BeforeOpen runs the base open step first. Then, only while
' velrovikExam is disabled, it calls BeforeProject, passing True as isTask in the Pertask, Mark
' and Miss review modes. AfterClose picks its file cleanup by _ExamQuest.QuestNo and may remove
' the SymbolMRU registry value. When the exam is disabled it re-runs the base open step, and it
' always finishes with the base close step. The private helpers remove files or folders and build
' timestamped backup folders through GetBackupTime.
Imports Microsoft.Office.Interop.Word

Public Class Q4Base
    Inherits clsWordQuest

    ''' <summary>
    ''' The start-menu object whose Exam.PbpSaiten_Click flag decides whether AfterClose saves,
    ''' closes Office and removes the exercise output.
    ''' </summary>
    Private _velrovikStartMenu As velrovikStartMenu = velrovikStartMenu
    ''' <summary>
    ''' Set back to zero at the start of every AfterClose.
    ''' </summary>
    Private _enabledCount As Integer = 0

    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' 問題を開く前の動作
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub BeforeOpen(Optional isRestore As Boolean = False)


        ' Exceptions from the base open step are caught and dropped, so the BeforeProject call
        ' below still runs when that step fails.
        Try

            MyBase.BeforeOpen(isRestore)

        Catch ex As Exception

        End Try

        ' The project is prepared here only while velrovikExam is disabled. isTask is True in the
        ' Pertask, Mark and Miss modes and False in any other mode, such as Project.
        If Not velrovikExam.Enabled Then
            BeforeProject(velrovikExam.ReviewModes.Pertask = velrovikExam.ReviewMode OrElse _
            velrovikExam.ReviewModes.Mark = velrovikExam.ReviewMode OrElse _
            velrovikExam.ReviewModes.Miss = velrovikExam.ReviewMode)

        End If
    End Sub

    ''' <summary>
    ''' 問題を閉じる前の動作
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub BeforeClose()

        Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 問題を閉じた後の動作
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub AfterClose()

        Dim sFolder As String
        Dim sBackupFolder As String

        ' The study folder is Desktop\_StudyDocumentsFolderName\_StudyFolderName. Q4_35 saves into
        ' and opens from this same path.
        sFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

        ' Q4_35.AfterProject moves each saved document into this backup folder, so cleanup has to
        ' cover it as well.
        sBackupFolder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

        _enabledCount = 0

        ' Question 1 cleans up its PDF, questions 2 to 7 remove the list gallery file, and
        ' questions 30 to 35 clean up the project documents. Any other number, such as 8 or 29,
        ' does no file cleanup here.
        If _ExamQuest.QuestNo = 1 Then

            ' The file is saved and Office closed first, and only then is the output removed from
            ' both the study folder and the backup folder.
            If _velrovikStartMenu.Exam.PbpSaiten_Click = False Then
                _App.SaveFile()
                'OfficeQuestionを閉じる
                _App.CloseOffice(False)

                ' Directory_Delete works whether the name is a folder or a file, and it does
                ' nothing when the name is absent.
                Directory_Delete(sFolder, "花火大会.pdf")
                Directory_Delete(sBackupFolder, "花火大会.pdf")

            End If

        ElseIf _ExamQuest.QuestNo >= 2 And _ExamQuest.QuestNo < 8 Then


            Dim LiatGal_file As String = clsWordQuest.GetListGalFileName()
            If True = System.IO.File.Exists(LiatGal_file) Then
                System.IO.File.Delete(LiatGal_file)
            End If

        ElseIf _ExamQuest.QuestNo >= 30 And _ExamQuest.QuestNo < 36 Then

            If _velrovikStartMenu.Exam.PbpSaiten_Click = False Then
                _App.SaveFile()
                'OfficeQuestionを閉じる
                _App.CloseOffice(False)

                ' Both base names that Q4_35 can use are removed. With no .docx left in either
                ' folder, Q4_35.BeforeProject falls back to opening the original .doc next time.
                Directory_Delete(sFolder, "mogi4-project8.docx")
                Directory_Delete(sFolder, "mogi4-35.docx")

                Directory_Delete(sBackupFolder, "mogi4-project8.docx")
                Directory_Delete(sBackupFolder, "mogi4-35.docx")

                ' This builds the same study-folder path as sFolder, one segment at a time, so
                ' Office can reopen on it once the files are gone.
                Dim strFile_1 As String = ""
                strFile_1 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
                strFile_1 = System.IO.Path.Combine(strFile_1, clsMos._StudyDocumentsFolderName)
                strFile_1 = System.IO.Path.Combine(strFile_1, clsMos._StudyFolderName)

                _App.OpenOffice(strFile_1, False)

            End If

        End If

        'レジストリからMRUを削除する
        If velrovikStartMenu.Exam.ExamExit_Click = False Then
            ' SymbolMRU is removed only when ExamExit_Click is False. It is question 3 in the
            ' Pertask, Miss and Mark modes and question 2 in all other modes. For example,
            ' question 2 in Project mode deletes it, while question 2 in Pertask mode does not.
            If velrovikExam.ReviewModes.Pertask = velrovikExam.ReviewMode Or velrovikExam.ReviewModes.Miss = velrovikExam.ReviewMode Or velrovikExam.ReviewModes.Mark = velrovikExam.ReviewMode Then
                If _ExamQuest.QuestNo = 3 Then
                    clsCommon.DeleteRegValue(clsMos.OfficeSymbolKey, "SymbolMRU")
                End If
            Else
                If _ExamQuest.QuestNo = 2 Then
                    clsCommon.DeleteRegValue(clsMos.OfficeSymbolKey, "SymbolMRU")
                End If
            End If
        End If

        ' When velrovikExam is disabled, the base BeforeOpen runs before the base AfterClose.
        If velrovikExam.Enabled = False Then
            MyBase.BeforeOpen(False)
        End If

        ' The base close step runs last, after all question-specific cleanup and the optional
        ' re-open.
        MyBase.AfterClose()

    End Sub

    ''' <summary>
    ''' リカバリー方法　削除
    ''' </summary>
    ''' <param name="sPath"></param>
    ''' <param name="sFileName"></param>
    Private Sub Directory_Delete(ByVal sPath As String, sFileName As String)
        ' Folders are checked first and deleted recursively. A file is deleted only if no folder
        ' has that name.
        Dim path As String
        path = System.IO.Path.Combine(sPath, sFileName)
        If System.IO.Directory.Exists(path) = True Then
            System.IO.Directory.Delete(path, True)
        ElseIf System.IO.File.Exists(path) = True Then
            System.IO.File.Delete(path)
        End If
    End Sub

    Private Sub Proj02_BeforeProject()
        'ここで、ファイルがあったら、消してください。

        Dim LiatGal_file As String = clsWordQuest.GetListGalFileName()
        If True = System.IO.File.Exists(LiatGal_file) Then
            System.IO.File.Delete(LiatGal_file)
        End If

        Dim sBackupFolder As String
        ' The folder name comes from GetBackupTime, under settingBackup in the history folder.
        ' CreateDirectory also creates any missing parent folders.
        sBackupFolder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "settingBackup", GetBackupTime)

        If System.IO.Directory.Exists(sBackupFolder) = False Then

            System.IO.Directory.CreateDirectory(sBackupFolder)
        End If

        Dim sHistoryFolder As String
        Dim sHistoryFolderTime As String

        sHistoryFolder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "settingBackup")
        sHistoryFolderTime = System.IO.Path.Combine(sHistoryFolder, _Form.timeStr)


    End Sub

    Private Sub Proj05_BeforeProject()

        ' This sets the revisions view to simple markup showing the final text, before the
        ' timestamped backup folder is created.
        With _Word.App.ActiveWindow.View.RevisionsFilter
            .Markup = WdRevisionsMarkup.wdRevisionsMarkupSimple
            .View = WdRevisionsView.wdRevisionsViewFinal
        End With

        Dim sBackupFolder As String
        sBackupFolder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "settingBackup", GetBackupTime)

        If System.IO.Directory.Exists(sBackupFolder) = False Then

            System.IO.Directory.CreateDirectory(sBackupFolder)
        End If

        Dim sHistoryFolder As String
        Dim sHistoryFolderTime As String

        sHistoryFolder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "settingBackup")
        sHistoryFolderTime = System.IO.Path.Combine(sHistoryFolder, _Form.timeStr)


    End Sub

    ''' <summary>
    ''' Prefers velrovikExam.timeStr and falls back to _Form.timeStr only when it is Nothing.
    ''' </summary>
    Private Function GetBackupTime() As String

        If velrovikExam.timeStr Is Nothing Then
            Return _Form.timeStr
        Else
            Return velrovikExam.timeStr
        End If
    End Function

End Class
