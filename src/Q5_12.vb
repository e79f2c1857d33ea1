' Copies bus.glb into two study folders before an exercise and deletes it afterwards, but, unlike
' Q5_07, both methods act only when isTask is True. BeforeProject sets the view and the
' tracked-change marks, deletes the gallery file, copies the file from resource folder 5 into the
' study data folder and into a folder under the user profile, then waits one second. AfterProject
' deletes both copies and then both folders with their contents.
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop.Word

Public Class Q5_12
	Inherits Q5Base

	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ512")

	''' <summary>
	''' プロジェクト開始前処理
	''' </summary>
	Public Overrides Sub BeforeProject(isTask As Boolean)
		' When isTask is False even the view settings are skipped, whereas in Q5_07 they run on
		' both paths.
		If isTask = False Then Return

		_Word.App.TaskPanes(WdTaskPanes.wdTaskPaneNav).Visible = False
		_Word.App.ActiveWindow.View.Type = WdViewType.wdPrintView
		_Word.App.ActiveWindow.View.RevisionsBalloonSide = WdRevisionsBalloonMargin.wdRightMargin
		_Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

		With _Word.App.Options
			.InsertedTextMark = WdInsertedTextMark.wdInsertedTextMarkItalic
			.InsertedTextColor = WdColorIndex.wdByAuthor
			.DeletedTextMark = WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
			.DeletedTextColor = WdColorIndex.wdByAuthor
			.RevisedPropertiesMark = WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
			.RevisedPropertiesColor = WdColorIndex.wdByAuthor
		End With


		Const BUS_3D_FILE_NAME As String = "bus.glb"
		'ギャラリーファイル削除
		Dim sFileName As String = clsWordQuest.GetListGalFileName()
		If File.Exists(sFileName) Then File.Delete(sFileName)

		Dim sFromPath As String = Path.Combine(clsMosBase.GetResourcesFolderPath(5), BUS_3D_FILE_NAME)


		' AfterProject builds these same two paths, so a change to a folder name here needs the
		' same change there.
		Dim sVbaFolder As String = Path.Combine(clsMos._StudyDataFolderName, clsMos._StudyFolderName)
		Dim sToPath As String = Path.Combine(sVbaFolder, BUS_3D_FILE_NAME)
		clsCommon.CopyFile(sFromPath, sToPath)

		Dim sFilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), clsMos._3DObjectFolderName, clsMos._StudyFolderName)
		sToPath = Path.Combine(sFilePath, BUS_3D_FILE_NAME)
		clsCommon.CopyFile(sFromPath, sToPath)

		System.Threading.Thread.Sleep(1000)

	End Sub

	''' <summary>
	''' プロジェクト終了後処理
	''' </summary>
	Public Overrides Sub AfterProject(isTask As Boolean)
		If isTask = False Then Return
		Const BUS_3D_FILE_NAME As String = "bus.glb"

		Dim sVbaFolder As String = Path.Combine(clsMos._StudyDataFolderName, clsMos._StudyFolderName)
		Dim sToPath As String = Path.Combine(sVbaFolder, BUS_3D_FILE_NAME)
		clsCommon.DeleteFile(sToPath, 0)

		Dim sFilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), clsMos._3DObjectFolderName, clsMos._StudyFolderName)
		sToPath = Path.Combine(sFilePath, BUS_3D_FILE_NAME)
		clsCommon.DeleteFile(sToPath, 0)

		' Delete(True) removes the folder with everything left in it. Failures are caught and
		' ignored so the second folder is still attempted.
		If Directory.Exists(sVbaFolder) Then
			Dim di As New DirectoryInfo(sVbaFolder)
			Try
				di.Delete(True)
			Catch ex As Exception
			End Try
		End If

		If Directory.Exists(sFilePath) Then
			Dim di As New DirectoryInfo(sFilePath)
			Try
				di.Delete(True)
			Catch ex As Exception
			End Try
		End If

	End Sub

End Class
