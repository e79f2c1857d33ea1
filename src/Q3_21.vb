' Prepares a task that uses an image. Only when isTask is True, BeforeProject configures Word's
' review display, removes the list gallery file and copies an image from resource folder 3 into
' the study folder, and AfterProject later deletes that copy. With isTask False both methods
' return at once.
Imports System.IO

Public Class Q3_21
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ321")
#End Region
    Public Overrides Sub BeforeProject(isTask As Boolean)
        ' The guard comes first, so a non-task run leaves Word's view and revision options exactly
        ' as they were.
        If isTask = False Then
            Exit Sub
        End If
        Dim tpHpe As Microsoft.Office.Interop.Word.TaskPane
        tpHpe = _Word.App.TaskPanes(Microsoft.Office.Interop.Word.WdTaskPanes.wdTaskPaneNav)
        tpHpe.Visible = False
        _Word.App.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Microsoft.Office.Interop.Word.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        With _Word.App.Options
            .InsertedTextMark = Microsoft.Office.Interop.Word.WdInsertedTextMark.wdInsertedTextMarkItalic
            .InsertedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
            .DeletedTextMark = Microsoft.Office.Interop.Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
            .DeletedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
            .RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            .RevisedPropertiesColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
        End With
        ' A leftover list gallery file is deleted only when it exists, before the image copy runs.
        Dim listGalFileName As String = clsWordQuest.GetListGalFileName
        If IO.File.Exists(listGalFileName) Then
            IO.File.Delete(listGalFileName)
        End If

        '画像ファイルコピー
        Dim studyFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim sourceResourceFolder As String = clsMosBase.GetResourcesFolderPath(3)
        Const imageFilePath As String = "スキー.jpg"
        Dim sourceImageFile As String = System.IO.Path.Combine(studyFolderPath, imageFilePath)
        ' copyImageFile is the source in the resource folder and sourceImageFile the target in the
        ' study folder, the reverse of what the names suggest.
        Dim copyImageFile As String = System.IO.Path.Combine(sourceResourceFolder, imageFilePath)

        ' Overwrite is on, so a copy left by an earlier run is replaced; a missing resource image
        ' raises an exception that this method does not catch.
        System.IO.File.Copy(copyImageFile, sourceImageFile, True)


    End Sub

    Public Overrides Sub AfterProject(isTask As Boolean)
        ' This uses the same guard as BeforeProject, so the delete happens only for runs that made
        ' the copy.
        If isTask = False Then
            Exit Sub
        End If
        Const imageFilePath As String = "スキー.jpg"
        Dim studyFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim delImage As String = System.IO.Path.Combine(studyFolderPath, imageFilePath)
        ' Deleting a file that is already gone does not raise, so a second call finds nothing to
        ' do.
        System.IO.File.Delete(delImage)

    End Sub
End Class
