' Prepares Word and two study folders for one exercise, grades the active document's table of
' contents, and removes the folders afterwards. BeforeProject always sets the view. Only when
' isTask is False does it also set the tracked-change marks, delete the gallery file and copy
' bus.glb from resource folder 5 into both folders. AfterProject undoes those copies on the same
' False path. Mark records each condition with res.AddResult and returns res.IsRight.
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop.Word

Public Class Q5_07
	Inherits Q5Base

	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ507")

	''' <summary>
	''' プロジェクト開始前処理
	''' </summary>
	Public Overrides Sub BeforeProject(isTask As Boolean)
		_Word.App.TaskPanes(WdTaskPanes.wdTaskPaneNav).Visible = False
		_Word.App.ActiveWindow.View.Type = WdViewType.wdPrintView
		_Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
		_Word.App.ActiveWindow.View.RevisionsBalloonSide = WdRevisionsBalloonMargin.wdRightMargin

		If isTask = True Then Return

		' These are set only when isTask is False: inserted text italic, deleted text struck
		' through and property changes unmarked, all coloured by author.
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


		' AfterProject rebuilds these two paths from the same clsMos names in order to delete
		' them, so the two methods must change together.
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

		If isTask = True Then Return

		Const BUS_3D_FILE_NAME As String = "bus.glb"

		Dim sVbaFolder As String = Path.Combine(clsMos._StudyDataFolderName, clsMos._StudyFolderName)
		Dim sToPath As String = Path.Combine(sVbaFolder, BUS_3D_FILE_NAME)
		clsCommon.DeleteFile(sToPath, 0)

		Dim sFilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), clsMos._3DObjectFolderName, clsMos._StudyFolderName)
		sToPath = Path.Combine(sFilePath, BUS_3D_FILE_NAME)
		clsCommon.DeleteFile(sToPath, 0)

		' Delete(True) removes the folder with its contents, and errors are swallowed so the
		' second folder is still tried.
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

	''' <summary>
	''' クローズ前処理
	''' </summary>
	Public Overrides Sub BeforeClose()
		MyBase.BeforeClose()

	End Sub

	''' <summary>
	''' 採点処理
	''' </summary>
	Protected Overrides Function Mark() As Boolean
		Dim res As New clsResult
		logger.Info("QE01")

		Try
			Dim oDoc As Document = _Word.App.ActiveDocument
			With oDoc
				'<CONTENTS>段落を検索
				Dim pCount As Integer = .Paragraphs.Count
				Dim paraIndex As Integer = 0 'paraIndex=0なら"<CONTENTS>"段落削除済とする
				' The loop stops at the first match, and paraIndex stays 0 when no paragraph
				' matches.
				For i As Integer = 1 To pCount
					If clsOfficeQuest.CompStr(.Paragraphs(i).Range.Text, "<CONTENTS>") Then
						paraIndex = i
						Exit For
					End If
				Next

				' And does not short-circuit, so both sides are evaluated, and if either fails one
				' False is recorded at the Else.
				If .TablesOfContents.Count >= 1 And paraIndex > 0 Then
					With .TablesOfContents(1)
						'採点
						res.AddResult(.RightAlignPageNumbers) '右揃えになっている
						res.AddResult(.TabLeader = WdTabLeader.wdTabLeaderDots) 'リーダーが点線になっている
						' The five font checks are added once for each style named 目次 2, and not
						' at all if no style has that name.
						For Each sty As Style In _Word.App.ActiveDocument.Styles
							Select Case sty.NameLocal
								Case "目次 2"
									res.AddResult(CInt(sty.Font.Color) = WdColor.wdColorAutomatic)	'目次２書式 、色、自動になっていない
									res.AddResult(sty.Font.Bold = 0)	'目次２太字になっていない
									res.AddResult(sty.Font.Italic = 0)	'目次２斜体になっていない
									res.AddResult(sty.Font.Size = 10) '目次２サイズ
									res.AddResult(sty.Font.Name = "游明朝") 'フォント
							End Select
						Next

						' Range.Start is a character offset from the start of the document, so the
						' table of contents must begin exactly at position 43.
						res.AddResult(.Range.Start = 43) '変更履歴を開始した位置から開始された目次になっていない
						res.AddResult(.LowerHeadingLevel = 2) '開始段落レベル2
						res.AddResult(.UpperHeadingLevel = 2) '終了段落レベル2
						res.AddResult(.IncludePageNumbers = False) '頁番号が表示されている
						' Exactly six paragraphs are needed. The first five must begin with these
						' headings in this order, the sixth is not tested, and any other count
						' records one False.
						If .Range.Paragraphs.Count = 6 Then
							res.AddResult(clsOfficeQuest.BeginWith(.Range.Paragraphs(1).Range.Text, "■ツアー内容"))
							res.AddResult(clsOfficeQuest.BeginWith(.Range.Paragraphs(2).Range.Text, "■集合・解散場所"))
							res.AddResult(clsOfficeQuest.BeginWith(.Range.Paragraphs(3).Range.Text, "■旅程表"))
							res.AddResult(clsOfficeQuest.BeginWith(.Range.Paragraphs(4).Range.Text, "■緊急連絡先"))
							res.AddResult(clsOfficeQuest.BeginWith(.Range.Paragraphs(5).Range.Text, "■その他"))
						Else
							res.AddResult(False)
						End If
					End With
				Else
					res.AddResult(False)
				End If

			End With

		Catch ex As Exception
			' Any error while reading the document counts as one failed check.
			logger.Warn("QE03")
			res.AddResult(False)
		End Try

		logger.Info("QE02")
		Return res.IsRight

	End Function


End Class
