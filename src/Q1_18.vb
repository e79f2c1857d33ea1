Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports WD = Microsoft.Office.Interop.Word

Public Class Q1_18
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ118")

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets up the Word window for the review task, then copies dice.glb from the resources folder
    ''' to the two places that AfterProject later removes. isTask is not read here.
    ''' </summary>
    Public Overrides Sub BeforeProject(ByVal isTask As Boolean)
        ' The selection task pane is fetched only so that it can be hidden.
        Dim p As WD.TaskPane = _Word.App.TaskPanes(WD.WdTaskPanes.wdTaskPaneSelection)

        p.Visible = False
        ' Switches to print layout, puts revision balloons in the right margin and shows all
        ' markup, then runs the named ribbon command by its control id.
        _Word.App.ActiveWindow.View.Type = WD.WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = WD.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WD.WdRevisionsMarkup.wdRevisionsMarkupAll
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

        Dim resourcesFolder As String = clsMosBase.GetResourcesFolderPath(1)
        Dim srcFile As String = Path.Combine(resourcesFolder, "dice.glb")
        ' The first destination is the study folder inside the study data folder. AfterProject
        ' rebuilds this exact path to delete it.
        Dim desPath = Path.Combine(clsMos._StudyDataFolderName, clsMos._StudyFolderName)
        Dim desFile As String = Path.Combine(desPath, "dice.glb")

        clsCommon.CopyFile(srcFile, desFile)

        ' desPath is reused for the second destination: the study folder under the 3D object
        ' folder in the user profile. The same source file goes to both.
        desPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), clsMos._3DObjectFolderName, clsMos._StudyFolderName)
        desFile = Path.Combine(desPath, "dice.glb")

        clsCommon.CopyFile(srcFile, desFile)
    End Sub

    ''' <summary>
    ''' Removes both copies of dice.glb first, then both folders recursively. Errors are swallowed
    ''' so a locked folder does not stop the rest of the cleanup.
    ''' </summary>
    Public Overrides Sub AfterProject(ByVal isTask As Boolean)
        Dim desPath As String = Path.Combine(clsMos._StudyDataFolderName, clsMos._StudyFolderName)
        Dim desFile As String = Path.Combine(desPath, "dice.glb")
        clsCommon.DeleteFile(desFile, 0)

        ' This path is built the same way as in BeforeProject, so it names the second copy and its
        ' folder.
        Dim objectPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), clsMos._3DObjectFolderName, clsMos._StudyFolderName)
        desFile = Path.Combine(objectPath, "dice.glb")
        clsCommon.DeleteFile(desFile, 0)

        ' desPath is the study data folder itself, so anything else left in it is deleted too.
        If System.IO.Directory.Exists(desPath) Then

            Dim objPath As System.IO.DirectoryInfo = New IO.DirectoryInfo(desPath)
            Try
                objPath.Delete(True)
            Catch ex As System.Exception
            End Try
        End If
        ' This folder is checked on its own, so a failure deleting the first folder does not skip
        ' this one.
        If System.IO.Directory.Exists(objectPath) Then
            Dim objPath As System.IO.DirectoryInfo = New IO.DirectoryInfo(objectPath)
            Try
                objPath.Delete(True)
            Catch ex As System.Exception
            End Try
        End If
    End Sub

End Class
