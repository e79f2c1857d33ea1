' Prepares the review view and a picture file for tasks and removes the file afterwards.
' BeforeProject, only when isTask is True, hides the navigation pane and sets print view,
' right-margin balloons and simple markup. It then copies the picture from resource folder 2 into
' the desktop study folder, and AfterProject deletes that copy under the same condition. Mark logs
' its start and end and returns clsResult.IsRight, adding a failure only if an exception is
' caught.
Imports Microsoft.Office.Interop
Public Class Q2_19
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ219")

    Public Overrides Sub BeforeProject(isTask As Boolean)

        ' Unlike Q2_18, non-task runs skip the view setup as well as the copy.
        If Not isTask Then Exit Sub
        ''作業ウィンドウを非表示
        With App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
            .Visible = False
        End With
        ''ビューを変更履歴ハイライト
        App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        ''吹き出しオプションを表示
        Call App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        Dim saveFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim resourceFolder As String = clsMosBase.GetResourcesFolderPath(2)

        Dim saveFile As String = IO.Path.Combine(saveFolder, "海.jpg")
        Dim copyFile As String = IO.Path.Combine(resourceFolder, "海.jpg")
        ' A picture left from an earlier run is replaced. AfterProject deletes it.
        IO.File.Copy(copyFile, saveFile, True)

    End Sub

    Public Overrides Sub AfterProject(isTask As Boolean)
        If Not isTask Then Exit Sub
        Dim saveFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim copyFile As String = IO.Path.Combine(saveFolder, "海.jpg")

        ' Raises no error if the file is already gone; a missing study folder would throw.
        IO.File.Delete(copyFile)

    End Sub


    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try

            With App.ActiveDocument

            End With

        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try


        logger.Info("QE02")
        Return r.IsRight
    End Function
End Class
