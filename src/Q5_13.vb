' Grades a citation exercise. BeforeProject sets the view and tracked-change marks on every call
' and switches the bibliography style to APA. Mark requires exactly one source, checks its type
' and four fields against fixed values, and checks where the author's name sits in one body
' paragraph.
Imports Microsoft.Office.Interop.Word

Public Class Q5_13
	Inherits Q5Base

	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ513")

	''' <summary>
	''' プロジェクト開始前処理
	''' </summary>
	Public Overrides Sub BeforeProject(isTask As Boolean)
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

		''引用文献スタイルを変更する　APAスタイル (他のスタイルは日本語が挿入できない)
		_Word.App.ActiveDocument.Bibliography.BibliographyStyle = "APA"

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

				' Any other source count returns False at once, before any check is recorded and
				' without the closing QE02 log.
				If .Bibliography.Sources.Count <> 1 Then Return False '文献が一つであること
				Dim oSource As Source = .Bibliography.Sources(1)
				'共通の設定項目 参考文献　Book
				res.AddResult(oSource.Field("SourceType") = "Book")
				res.AddResult(oSource.Field("Author") = "中沢晴人")
				res.AddResult(oSource.Field("Title") = "守ろう個人情報")
				res.AddResult(oSource.Field("Publisher") = "FOM学園出版")
				res.AddResult(oSource.Field("Year") = "2019")

				Dim pCount As Integer = .Paragraphs.Count
				Dim StartPIndex As Integer = 0
				' The loop never stops early, so the last paragraph that starts with this text
				' wins. If no paragraph does, StartPIndex stays 0.
				For i As Integer = 1 To pCount
					Dim txt = .Paragraphs.Item(i).Range.Text
					If txt.StartsWith("個人情報とは、個人に関する情報であり、") Then
						StartPIndex = i
					End If
				Next
				' IndexOf is zero-based, so the name must start exactly at character 158. Word
				' collections start at 1, so with StartPIndex 0 the read of Paragraphs(0) fails
				' and the Catch records False.
				res.AddResult(.Paragraphs(StartPIndex).Range.Text.IndexOf("中沢晴人") = 158) '文中５行目の（中沢晴人）名前の参照が挿入されていること


			End With

		Catch ex As Exception
			logger.Warn("QE03")
			res.AddResult(False)
		End Try

		logger.Info("QE02")
		Return res.IsRight

	End Function

End Class
