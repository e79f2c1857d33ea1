' Grades line spacing. Mark records one check for each paragraph that starts with one of three
' fixed texts, and each check requires that paragraph's LineSpacing to equal 18 points.
Imports Microsoft.Office.Interop.Word

Public Class Q5_14
	Inherits Q5Base

	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ514")

	''' <summary>
	''' 採点処理
	''' </summary>
	Protected Overrides Function Mark() As Boolean
		Dim res As New clsResult
		logger.Info("QE01")

		Try
			Dim oDoc As Document = _Word.App.ActiveDocument
			With oDoc

				Dim pCount As Integer = .Paragraphs.Count
				For i As Integer = 1 To pCount
					Dim txt = .Paragraphs.Item(i).Range.Text
					' The matching branches are empty and fall through to the check, while every
					' other paragraph skips it. If no paragraph matches, no check is recorded.
					If txt.StartsWith("当社が自信をもって") Then
					ElseIf txt.StartsWith("横浜市には、山下公園、赤レンガ倉庫、") Then
					ElseIf txt.StartsWith("気になる物件がございましたら、まずはご連絡ください。") Then
					Else
						Continue For
					End If
					res.AddResult(.Paragraphs(i).LineSpacing = 18) '１．５行

				Next
			End With

		Catch ex As Exception
			logger.Warn("QE03")
			res.AddResult(False)
		End Try

		logger.Info("QE02")
		Return res.IsRight

	End Function


End Class
