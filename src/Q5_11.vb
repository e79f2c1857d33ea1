' Grades the list numbering of three fixed sentences in the active document. Mark finds each
' sentence by its exact text and checks the ListString Word shows for it: (ア), then (イ), then (ウ).
' Each search starts at the paragraph where the previous sentence was found, so the sentences must
' appear in that order. Each later step runs only while res.IsRight is still True.
Imports Microsoft.Office.Interop.Word

Public Class Q5_11
	Inherits Q5Base

	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ511")

	''' <summary>
	''' 採点処理
	''' </summary>
	Protected Overrides Function Mark() As Boolean
		Dim res As New clsResult
		logger.Info("QE01")

		Try
			Dim oDoc As Document = _Word.App.ActiveDocument
			With oDoc
				'初期化
				Dim pCount As Integer = .Paragraphs.Count
				Dim P1Index As Integer = 0
				Dim P2Index As Integer = 0
				Dim P3Index As Integer = 0
				For i As Integer = 1 To pCount
					If clsOfficeQuest.CompStr(.Paragraphs(i).Range.Text, "トイレ休憩については、サービスエリア・パーキングエリアでの休憩を予定しておりますが、万一トイレに行きたくなった場合は、早めに組合スタッフにお声をおかけ下さい。") Then
						P1Index = i
						Exit For
					End If
				Next

				If P1Index > 0 Then
					res.AddResult(.Paragraphs(P1Index).Range.ListFormat.ListString = "(ア)")
				Else
					res.AddResult(False)
				End If

				' Once a check has failed, the remaining searches are skipped, so a miss on the
				' first sentence leaves one False and nothing more.
				If res.IsRight = True Then
					For i As Integer = P1Index To pCount
						If clsOfficeQuest.CompStr(.Paragraphs(i).Range.Text, "旅行中は傷害保険に加入しています。万一けがなどされた場合は、組合スタッフまたは乗務員までご連絡下さい。") Then
							P2Index = i
							Exit For
						End If
					Next

					If P2Index > 0 Then
						res.AddResult(.Paragraphs(P2Index).Range.ListFormat.ListString = "(イ)")
					Else
						res.AddResult(False)
					End If
				End If

				If res.IsRight = True Then
					' The search starts at P2Index rather than 1, so a third sentence placed
					' before the second one is not found.
					For i As Integer = P2Index To pCount
						If clsOfficeQuest.CompStr(.Paragraphs(i).Range.Text, "旅行中に撮影した写真は、支部ホームページ、支部ニュース等に掲載することがありますので、あらかじめご了承下さい。") Then
							P3Index = i
							Exit For
						End If
					Next

					If P3Index > 0 Then
						res.AddResult(.Paragraphs(P3Index).Range.ListFormat.ListString = "(ウ)")
					Else
						res.AddResult(False)
					End If
				End If

			End With

		Catch ex As Exception
			logger.Warn("QE03")
			res.AddResult(False)
		End Try

		logger.Info("QE02")
		Return res.IsRight

	End Function

End Class
