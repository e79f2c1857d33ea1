' Grades a Word task on how revisions are displayed. It also carries two Word options, the mark
' and the color used for revised properties, from one run to the next in two Shift-JIS text files.
' BeforeProject prepares the window and restores each option from its file, falling back to fixed
' defaults. AfterProject saves any non-default value, deletes the file when the value is the
' default, and then resets all revision options. Mark adds checks for the option values, the
' formatting revision and track changes to a clsResult, then repeats AfterProject's save rule.
' Both project hooks return at once unless isTask is True.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core

''' <summary>
''' Q3-28 解析クラス
''' </summary>
''' <remarks></remarks>
Public Class Q3_28
    Inherits Q3Base

    ''' <summary>
    ''' Mark logs only fixed codes: QE01 at the start, QE02 at the end and QE03 when an exception
    ''' was caught. The exception itself isn't written.
    ''' </summary>
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ328")
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' 問題開始前に必要な処理をする
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub BeforeProject(isTask As Boolean)
        ' Returning here leaves the view settings, the list file and both option files untouched
        ' for a non-task call.
        If isTask = False Then Return
        With _Word.App.TaskPanes(WdTaskPanes.wdTaskPaneNav)
            .Visible = False
        End With
        _Word.App.ActiveWindow.View.Type = WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

        ' Galリストファイルが存在する場合は削除する
        Dim ListGalFileName As String = GetListGalFileName()
        ' A leftover file at GetListGalFileName's path is removed before the task starts. A
        ' missing one is simply skipped.
        If IO.File.Exists(ListGalFileName) = True Then
            IO.File.Delete(ListGalFileName)
        End If

        Dim MyStudyFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), _StudyDocumentsFolderName, _StudyFolderName)
        Dim MyBackupFolder As String = IO.Path.Combine(GetHistoyFolderPath(), "backup")

        Dim ViewOptionsItem1Filename As String
        Dim ViewOptionsItem2Filename As String
        ' ExamExit_Click picks the restore folder. When True, the files are read from the study
        ' folder on the desktop. Otherwise they come from the backup folder under
        ' GetHistoyFolderPath, which is the folder AfterProject and Mark write to. Both files
        ' always come from the same folder.
        If velrovikStartMenu.Exam.ExamExit_Click Then
            ViewOptionsItem1Filename = IO.Path.Combine(MyStudyFolder, "S3P6_ViewOptionsItem1.txt")
            ViewOptionsItem2Filename = IO.Path.Combine(MyStudyFolder, "S3P6_ViewOptionsItem2.txt")
        Else
            ViewOptionsItem1Filename = IO.Path.Combine(MyBackupFolder, "S3P6_ViewOptionsItem1.txt")
            ViewOptionsItem2Filename = IO.Path.Combine(MyBackupFolder, "S3P6_ViewOptionsItem2.txt")

        End If


        Dim ViewOptionsItem1Name As String = "S3P6_ViewOptionsItem1.txt"
        Dim ViewOptionsItem2Name As String = "S3P6_ViewOptionsItem2.txt"

        ' The file holds the numeric text that CStr produced from an enum value, so CInt turns it
        ' back; "2", for example, becomes 2. An empty or non-numeric file makes CInt throw out of
        ' BeforeProject.
        If IO.File.Exists(ViewOptionsItem1Filename) Then
            Dim objReader2 As New System.IO.StreamReader(ViewOptionsItem1Filename, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim sTemp = objReader2.ReadToEnd()
            objReader2.Close()
            _Word.App.Options.RevisedPropertiesMark = CInt(sTemp)
        Else
            ' Without a saved mark, every revision option is reset to its default and markup
            ' becomes simple, including RevisedPropertiesColor. The second file block below runs
            ' afterwards and can overwrite that color.
            _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WdRevisionsMarkup.wdRevisionsMarkupSimple

            With _Word.App.Options
                .InsertedTextMark = WdInsertedTextMark.wdInsertedTextMarkBold
                .InsertedTextColor = WdColorIndex.wdByAuthor
                .DeletedTextMark = WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                .DeletedTextColor = WdColorIndex.wdByAuthor
                .RevisedPropertiesMark = WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                .RevisedPropertiesColor = WdColorIndex.wdByAuthor
            End With

        End If

        ' This block must stay after the first one. It only sets the color when a file exists, so
        ' a mark restored above survives.
        If IO.File.Exists(ViewOptionsItem2Filename) Then
            Dim objReader2 As New System.IO.StreamReader(ViewOptionsItem2Filename, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim sTemp = objReader2.ReadToEnd()
            objReader2.Close()

            _Word.App.Options.RevisedPropertiesColor = CInt(sTemp)

        Else
            _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WdRevisionsMarkup.wdRevisionsMarkupSimple

            With _Word.App.Options
                .InsertedTextMark = WdInsertedTextMark.wdInsertedTextMarkBold
                .InsertedTextColor = WdColorIndex.wdByAuthor
                .DeletedTextMark = WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                .DeletedTextColor = WdColorIndex.wdByAuthor
                ' The guard keeps a mark restored from the first file, writing the default only
                ' when that file is absent. For example, file 1 present and file 2 absent keeps
                ' the restored mark and resets only the color.
                If IO.File.Exists(ViewOptionsItem1Filename) = False Then .RevisedPropertiesMark = WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                .RevisedPropertiesColor = WdColorIndex.wdByAuthor
            End With

        End If

    End Sub

    ''' <summary>
    ''' 問題処理完了後、必要な処理をする
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub AfterProject(isTask As Boolean)
        If isTask = False Then Return

        ' This is the same backup folder BeforeProject reads from when ExamExit_Click is False, so
        ' a value saved here comes back on the next such run.
        Dim backupFolder As String = System.IO.Path.Combine(GetHistoyFolderPath(), "backup")

        ' Files are written only outside exam exit, and only when a value differs from its
        ' default. A default value deletes any older file, so it is not restored on the next
        ' run.
        If velrovikStartMenu.Exam.ExamExit_Click = False Then
            If _Word.App.Options.RevisedPropertiesMark <> WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone Then
                Dim ViewOptionsItem1Filename As String = "S3P6_ViewOptionsItem1.txt"
                Dim objWriter1 As New System.IO.StreamWriter(System.IO.Path.Combine(backupFolder, ViewOptionsItem1Filename), False, System.Text.Encoding.GetEncoding("shift_jis"))
                objWriter1.Write(CStr(_Word.App.Options.RevisedPropertiesMark))
                objWriter1.Close()
            ElseIf IO.File.Exists(IO.Path.Combine(backupFolder, "S3P6_ViewOptionsItem1.txt")) Then
                IO.File.Delete(IO.Path.Combine(backupFolder, "S3P6_ViewOptionsItem1.txt"))
            End If

            If _Word.App.Options.RevisedPropertiesColor <> WdColorIndex.wdByAuthor Then
                Dim ViewOptionsItem2Filename As String = "S3P6_ViewOptionsItem2.txt"
                Dim objWriter2 As New System.IO.StreamWriter(System.IO.Path.Combine(backupFolder, ViewOptionsItem2Filename), False, System.Text.Encoding.GetEncoding("shift_jis"))
                objWriter2.Write(CStr(_Word.App.Options.RevisedPropertiesColor))
                objWriter2.Close()
            ElseIf IO.File.Exists(IO.Path.Combine(backupFolder, "S3P6_ViewOptionsItem2.txt")) Then
                IO.File.Delete(IO.Path.Combine(backupFolder, "S3P6_ViewOptionsItem2.txt"))
            End If
        End If


        ' The reset runs on every task call, including exam exit, and only after the save above
        ' has read the current values. Reversing the order would always save defaults, which means
        ' deleting both files.
        With _Word.App.Options
            .InsertedTextMark = WdInsertedTextMark.wdInsertedTextMarkBold
            .InsertedTextColor = WdColorIndex.wdByAuthor
            .DeletedTextMark = WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
            .DeletedTextColor = WdColorIndex.wdByAuthor
            .RevisedPropertiesMark = WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            .RevisedPropertiesColor = WdColorIndex.wdByAuthor
        End With

        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WdRevisionsMarkup.wdRevisionsMarkupSimple
        ' The final view shows the document as if all changes were accepted, with simple markup.
        _Word.App.ActiveWindow.View.RevisionsFilter.View = WdRevisionsView.wdRevisionsViewFinal

    End Sub

    ''' <summary>
    ''' 問題採点処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean
        ' Collects one Boolean per check, and the method returns its IsRight.
        Dim QuestResult As New clsResult

        ' 問題採点開始
        logger.Info("QE01")
        Try
            Dim WordDoc As Document = _Word.App.ActiveDocument
            Dim Paragraphs As Paragraphs = WordDoc.Paragraphs
            Dim ParagraphsMAX As Integer = Paragraphs.Count
            Dim hasSubject As Boolean = False
            Dim hasBlankLine As Boolean = False

            ' Both values are read from the application options, not the document: color-only
            ' marking, in bright green.
            QuestResult.AddResult(_Word.App.Options.RevisedPropertiesMark = WdRevisedPropertiesMark.wdRevisedPropertiesMarkColorOnly)
            QuestResult.AddResult(_Word.App.Options.RevisedPropertiesColor = WdColorIndex.wdBrightGreen)

            Dim rCount As Integer
            rCount = WordDoc.Revisions.Count
            ' With no revisions at all, one False is added. If revisions exist but none is a
            ' property revision, this loop adds no result.
            If rCount > 0 Then
                Dim rIndex As Integer
                Dim rItem As Revision

                For rIndex = 1 To rCount
                    rItem = WordDoc.Revisions(rIndex)
                    ' Once IsRight reports False, the remaining property revisions are skipped.
                    ' Each one that is checked adds two results, so every property revision must
                    ' be the italic change on the expected line. And evaluates both sides, so Type
                    ' is read even when IsRight is already False.
                    If QuestResult.IsRight = True And rItem.Type = WdRevisionType.wdRevisionProperty Then
                        Dim s = WordDoc.Revisions(rIndex).FormatDescription

                        ' Either of two wordings of the italic font description is accepted.
                        QuestResult.AddResult(s.Equals("書式を変更: フォント : 斜体") OrElse (s.Equals("書式変更: フォント : 斜体")))
                        ' Chr(13) is the paragraph mark, so the revision must cover the whole
                        ' paragraph including its end, not just its characters.
                        QuestResult.AddResult(rItem.Range.Text = "～2020年4月1日第1期登録受付開始！～" + Chr(13))
                    End If

                Next

            Else
                QuestResult.AddResult(False)
            End If

            ' すべて校正履歴に現れていること。
            QuestResult.AddResult(WordDoc.TrackRevisions = False)

            ' This applies the same save rule as AfterProject. Because it sits inside the Try, a
            ' failed write or delete falls into the Catch and adds False to the grade.
            Dim BackupFolder As String = System.IO.Path.Combine(GetHistoyFolderPath(), "backup")

            If velrovikStartMenu.Exam.ExamExit_Click = False Then
                If _Word.App.Options.RevisedPropertiesMark <> WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone Then
                    'S3P6_ViewOptionsItem1をセーブ
                    Dim ViewOptionsItem1Filename As String = "S3P6_ViewOptionsItem1.txt"
                    Dim objWriter1 As New System.IO.StreamWriter(System.IO.Path.Combine(BackupFolder, ViewOptionsItem1Filename), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    objWriter1.Write(CStr(_Word.App.Options.RevisedPropertiesMark))
                    objWriter1.Close()
                ElseIf IO.File.Exists(IO.Path.Combine(BackupFolder, "S3P6_ViewOptionsItem1.txt")) Then
                    IO.File.Delete(IO.Path.Combine(BackupFolder, "S3P6_ViewOptionsItem1.txt"))
                End If

                If _Word.App.Options.RevisedPropertiesColor <> WdColorIndex.wdByAuthor Then
                    'S3P6_ViewOptionsItem2をセーブ
                    Dim ViewOptionsItem2Filename As String = "S3P6_ViewOptionsItem2.txt"
                    Dim objWriter2 As New System.IO.StreamWriter(System.IO.Path.Combine(BackupFolder, ViewOptionsItem2Filename), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    objWriter2.Write(CStr(_Word.App.Options.RevisedPropertiesColor))
                    objWriter2.Close()
                ElseIf IO.File.Exists(IO.Path.Combine(BackupFolder, "S3P6_ViewOptionsItem2.txt")) Then
                    IO.File.Delete(IO.Path.Combine(BackupFolder, "S3P6_ViewOptionsItem2.txt"))
                End If
            End If

        Catch ex As Exception
            ' 問題ないがエラーになった場合
            ' 不正解にする場合
            logger.Warn("QE03")
            ' Any exception, from Word or from the file save, adds this False in place of the
            ' skipped checks.
            QuestResult.AddResult(False)

        End Try
        ' 問題採点終了
        logger.Info("QE02")

        ' 解析結果を返す
        Return QuestResult.IsRight

    End Function


End Class
