' Sets Word's revision display around a task and carries the deleted-text mark across runs in a
' shift_jis text file. BeforeProject applies a fixed view. Outside task mode it then loads the
' saved mark from the study or backup folder, or falls back to default author-mark options.
' AfterProject resets the view, stores a non-default mark in the backup folder or deletes the old
' file, and then restores the default options.
Imports System.Windows.Forms
Imports log4net
Imports System.IO
Imports System.Text
Imports Microsoft.Office.Interop
Public Class Q2_12
    Inherits Q2Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ212")

    Public Overrides Sub BeforeProject(isTask As Boolean)
        Dim navPane As Word.TaskPane = _Word.App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
        navPane.Visible = False
        _Word.App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        ' 吹き出しを表示
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        ' 変更の表示スイッチ
        _Word.App.ActiveWindow.View.ShowInsertionsAndDeletions = True

        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        ' コメントも印刷する
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        ' In task mode only the view settings above are applied; no saved option is read.
        If isTask Then
            Return
        End If
        Dim studypath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim backupDir As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")

        Dim startMenu As velrovikStartMenu = My.Forms.velrovikStartMenu
        Dim fileName As String
        ' When startMenu.Exam.ExamExit_Click is True the file is read from the study folder;
        ' otherwise it is read from the backup folder that AfterProject writes.
        If startMenu.Exam.ExamExit_Click Then
            fileName = Path.Combine(studypath, "S2P3_ViewOptionsItem1.txt")
        Else
            fileName = Path.Combine(backupDir, "S2P3_ViewOptionsItem1.txt")
        End If
        If File.Exists(fileName) Then
            Dim chks As StreamReader = New StreamReader(fileName, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim readstring As String = chks.ReadToEnd()
            ' データの取得が終わったらすぐに閉じる
            chks.Close()
            ' The file holds the numeric enum value that AfterProject wrote with CStr, and CInt
            ' turns it back; only DeletedTextMark changes here, so the other revision options keep
            ' their current values.
            _Word.App.Options.DeletedTextMark = CInt(readstring)
        Else
            ' 変更履歴
            _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple

            ' Wordの作成者名 前半
            _Word.App.Options.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone

            ' Wordの作成者名 背景色
            _Word.App.Options.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor

            ' Wordの作成者名 後半
            _Word.App.Options.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
        End If
    End Sub


    Public Overrides Sub AfterProject(isTask As Boolean)
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        ' Both view settings are reset before the isTask return, so they apply in task mode too.
        _Word.App.ActiveWindow.View.RevisionsFilter.View = Word.WdRevisionsView.wdRevisionsViewFinal
        If isTask Then
            Return
        End If
        ' The backup file is written or removed only when ExamExit_Click is False.
        Dim backupDir As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")

        Dim startMenu As velrovikStartMenu = My.Forms.velrovikStartMenu
        If Not startMenu.Exam.ExamExit_Click Then
            ' With the default mark nothing is written, and an older saved file is removed so the
            ' defaults apply next time.
            If _Word.App.Options.DeletedTextMark <> Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough Then
                ' The writer's append flag is False, so any earlier file is overwritten with the
                ' current enum value as text.
                Dim fileName As String = "S2P3_ViewOptionsItem1.txt"
                Dim chku As StreamWriter = New StreamWriter(Path.Combine(backupDir, fileName), False, System.Text.Encoding.GetEncoding("shift_jis"))
                chku.Write(CStr(_Word.App.Options.DeletedTextMark))
                chku.Close()
            ElseIf File.Exists(Path.Combine(backupDir, "S2P3_ViewOptionsItem1.txt")) Then
                File.Delete(Path.Combine(backupDir, "S2P3_ViewOptionsItem1.txt"))
            End If
        End If

        ' Wordの作成者名 前半
        _Word.App.Options.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
        ' Wordの作成者名 背景色
        _Word.App.Options.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor

        ' Wordの作成者名 後半
        _Word.App.Options.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
    End Sub


End Class
