Imports System.IO
Imports Microsoft.Office.Interop

''' <summary>
''' Checks a Word track-changes task and carries the user's insertion display options between runs
''' through two Shift_JIS text files, one for the insertion mark and one for the insertion colour.
''' AfterProject and Mark save any non-default value to the history backup folder, or delete the
''' file when the value is back at its default. BeforeProject later reads the files back, from the
''' study folder on the desktop after exam exit and from the backup folder otherwise. Mark grades
''' the option values, the inserted text and the tracking state, and AfterProject resets every
''' revision display option to its defaults once the saving step has run.
''' </summary>
Public Class Q5_30
    Inherits Q5Base
    ''' <summary>
    ''' Set once in the constructor under the name "LQ530"; Mark logs its start, end and failures
    ''' through it.
    ''' </summary>
    Dim logger As log4net.ILog
    Sub New()
        MyBase.New()
        logger = log4net.LogManager.GetLogger("LQ530")
    End Sub

    ''' <summary>
    ''' Replaces the base setup entirely. MyBase.BeforeProject is never called, so the QuestNo-based
    ''' defaults and Proj07_BeforeProject in Q5Base do not run for this task.
    ''' </summary>
    Public Overrides Sub BeforeProject(isTask As Boolean)
        ' For anything other than a task run, the view and options are left untouched.
        If isTask = False Then
            Return
        End If
        With _Word.App
            ' Hides the navigation pane and shows print view with revision balloons in the right
            ' margin.
            With .TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
                .Visible = False
            End With

            .ActiveWindow.View.Type = Word.WdViewType.wdPrintView
            .ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
            .CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
            Dim formStart As velrovikStartMenu

            Dim strInsertedTextMark1 As String
            Dim str_Mode As String
            Dim strInsertedTextColor2 As String

            ' Any existing file at this path is removed before options are restored; when none
            ' exists nothing happens.
            str_Mode = GetListGalFileName()
            If File.Exists(str_Mode) Then
                File.Delete(str_Mode)
            End If

            Dim examPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
            Dim backupPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")
            ' Uses the form's default instance, so ExamExit_Click reflects the flag set on the
            ' form that is already running.
            formStart = velrovikStartMenu
            ' After exam exit, the saved options come from the study folder on the desktop;
            ' otherwise they come from the history backup folder that AfterProject and Mark write
            ' to.
            If formStart.Exam.ExamExit_Click = True Then
                strInsertedTextMark1 = Path.Combine(examPath, "S5P7_ViewOptionsItem1.txt")
                strInsertedTextColor2 = Path.Combine(examPath, "S5P7_ViewOptionsItem2.txt")
            Else
                strInsertedTextMark1 = Path.Combine(backupPath, "S5P7_ViewOptionsItem1.txt")
                strInsertedTextColor2 = Path.Combine(backupPath, "S5P7_ViewOptionsItem2.txt")
            End If

            '保存したファイルをもとに画面を戻す
            If File.Exists(strInsertedTextMark1) = True Then
                ' Shift_JIS must match the encoding the writers in AfterProject and Mark use.
                Dim sr As New StreamReader(strInsertedTextMark1, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim strInsertedTextMark As String = sr.ReadToEnd()
                sr.Close()
                ' The file holds the option as a decimal integer. Text that is not a number makes
                ' CInt throw, and this method has no Catch.
                .Options.InsertedTextMark = CInt(strInsertedTextMark)
            Else
                ' With no mark file, simple markup and the full default set are applied, including
                ' the default colour, which the colour file below may still override.
                .ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple

                With .Options
                    .InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkItalic
                    .InsertedTextColor = Word.WdColorIndex.wdByAuthor
                    .DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                    .DeletedTextColor = Word.WdColorIndex.wdByAuthor
                    .RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                    .RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
                End With

            End If

            ' The colour file is handled on its own, so either file may be present without the
            ' other.
            If File.Exists(strInsertedTextColor2) = True Then
                Dim sr As New StreamReader(strInsertedTextColor2, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim strInsertedTextColor As String = sr.ReadToEnd()
                sr.Close()
                .Options.InsertedTextColor = CInt(strInsertedTextColor)
            Else
                .ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
                With .Options
                    ' Keeps a mark just restored from its file: for example, mark file present and
                    ' colour file missing gives the saved mark plus default colour, strikethrough
                    ' deletions and no property marks.
                    If File.Exists(strInsertedTextMark1) = False Then
                        .InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkItalic
                    End If
                    .InsertedTextColor = Word.WdColorIndex.wdByAuthor
                    .DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                    .DeletedTextColor = Word.WdColorIndex.wdByAuthor
                    .RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                    .RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
                End With
            End If

        End With
    End Sub

    ''' <summary>
    ''' Outside exam exit, keeps any non-default insertion mark or colour in the backup folder, then
    ''' always puts all revision display options back to the defaults.
    ''' </summary>
    Public Overrides Sub AfterProject(isTask As Boolean)
        ' Like BeforeProject, does nothing outside a task run.
        If isTask = False Then
            Return
        End If
        With _Word.App
            Dim backupPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")
            Dim formStart As velrovikStartMenu
            '画面状態がデフォルトでない変更された場合
            formStart = velrovikStartMenu
            ' After exam exit nothing is saved or deleted here; only the reset below runs.
            If formStart.Exam.ExamExit_Click = False Then
                ' Italic is the default here, so when the mark is left italic no file is written
                ' and BeforeProject falls back to defaults.
                If Not (_Word.App.Options.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkItalic) Then
                    Dim strInsertedTextMark1 As String = "S5P7_ViewOptionsItem1.txt"
                    ' The backup folder is not created here, and StreamWriter throws if it is
                    ' missing. Shift_JIS matches the reader in BeforeProject.
                    Dim sw As New StreamWriter(Path.Combine(backupPath, strInsertedTextMark1), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    ' CStr turns the enum into its integer text, the form that CInt in
                    ' BeforeProject reads back.
                    sw.Write(CStr(_Word.App.Options.InsertedTextMark))
                    sw.Close()
                ElseIf File.Exists(Path.Combine(backupPath, "S5P7_ViewOptionsItem1.txt")) Then
                    File.Delete(Path.Combine(backupPath, "S5P7_ViewOptionsItem1.txt"))
                End If
                ' wdByAuthor is the default colour, handled the same way as the mark.
                If Not (_Word.App.Options.InsertedTextColor = Word.WdColorIndex.wdByAuthor) Then
                    Dim strInsertedTextColor2 As String = "S5P7_ViewOptionsItem2.txt"
                    Dim sw As New StreamWriter(Path.Combine(backupPath, strInsertedTextColor2), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    sw.Write(CStr(_Word.App.Options.InsertedTextColor))
                    sw.Close()
                ElseIf File.Exists(Path.Combine(backupPath, "S5P7_ViewOptionsItem2.txt")) Then
                    File.Delete(Path.Combine(backupPath, "S5P7_ViewOptionsItem2.txt"))
                End If
            End If


            ' The reset must follow the save, or the saved values would always be the defaults.
            With .Options
                .InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkItalic
                .InsertedTextColor = Word.WdColorIndex.wdByAuthor
                .DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                .DeletedTextColor = Word.WdColorIndex.wdByAuthor
                .RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                .RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
            End With
            .ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            ' Leaves the window in simple markup showing the final text.
            .ActiveWindow.View.RevisionsFilter.View = Word.WdRevisionsView.wdRevisionsViewFinal

        End With
    End Sub

    ''' <summary>
    ''' Passes only when insertions show colour-only in bright green, every tracked insertion reads
    ''' 中火で, and tracking is off.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        ' Collects each check; IsRight stays true only while every added result is true.
        Dim clsResult As New clsResult
        logger.Info("QE01")
        Try
            Dim actDoc As Word.Document = _Word.App.ActiveDocument
            Dim max As Integer


            Dim doc_xml As Xml.XmlDocument = New Xml.XmlDocument()
            Dim n_table As Xml.XmlNameTable = doc_xml.NameTable
            Dim n_manager As Xml.XmlNamespaceManager = New Xml.XmlNamespaceManager(n_table)
            clsXml.AddNamespace(n_manager)

            doc_xml.LoadXml(_Word.App.ActiveDocument.WordOpenXML)

            With _Word.App
                ' Both checks read application-wide options, not the document.
                clsResult.AddResult(.Options.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkColorOnly)
                clsResult.AddResult(.Options.InsertedTextColor = Word.WdColorIndex.wdBrightGreen)
            End With

            ' Revisions are 1-based, so the loop runs from 1 through Count.
            max = actDoc.Revisions.Count
            Dim i As Integer
            ' A document with no revisions fails outright.
            If max > 0 Then
                For i = 1 To max
                    With actDoc.Revisions.Item(i)
                        ' Once an earlier result is wrong, later insertions are no longer
                        ' compared.
                        If clsResult.IsRight And .Type = Word.WdRevisionType.wdRevisionInsert Then
                            ' Only insertions are compared, and each must match the text exactly;
                            ' deletions and formatting changes are skipped.
                            clsResult.AddResult(.Range.Text = "中火で")
                        End If
                    End With
                Next
            Else
                clsResult.AddResult(False)
            End If
            ' Tracking must be switched off even when all insertions are correct.
            clsResult.AddResult(actDoc.TrackRevisions = False)

            ' Runs only after all checks have been added, and only when nothing above has thrown.
            actDoc.UndoClear()

            Dim backupPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")
            Dim formStart As velrovikStartMenu
            formStart = velrovikStartMenu

            '画面状態がデフォルトでない変更された場合
            If formStart.Exam.ExamExit_Click = False Then
                If Not (_Word.App.Options.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkItalic) Then
                    Dim strInsertedTextMark1 As String = "S5P7_ViewOptionsItem1.txt"
                    Dim sw As New StreamWriter(Path.Combine(backupPath, strInsertedTextMark1), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    sw.Write(CStr(_Word.App.Options.InsertedTextMark))
                    sw.Close()
                ElseIf File.Exists(Path.Combine(backupPath, "S5P7_ViewOptionsItem1.txt")) Then
                    File.Delete(Path.Combine(backupPath, "S5P7_ViewOptionsItem1.txt"))
                End If
                If Not (_Word.App.Options.InsertedTextColor = Word.WdColorIndex.wdByAuthor) Then
                    Dim strInsertedTextColor2 As String = "S5P7_ViewOptionsItem2.txt"
                    Dim sw As New StreamWriter(Path.Combine(backupPath, strInsertedTextColor2), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    sw.Write(CStr(_Word.App.Options.InsertedTextColor))
                    sw.Close()
                ElseIf File.Exists(Path.Combine(backupPath, "S5P7_ViewOptionsItem2.txt")) Then
                    File.Delete(Path.Combine(backupPath, "S5P7_ViewOptionsItem2.txt"))
                End If
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            clsResult.AddResult(False)
        End Try
        logger.Info("QE02")
        ' False if any check failed, the document had no revisions, or an exception was caught.
        Return clsResult.IsRight
    End Function
End Class
