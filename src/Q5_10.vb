' Grades a SmartArt graphic in the active document. Mark takes the first inline shape whose type
' is SmartArt and records three checks on it: its layout category, its layout name and its colour
' scheme.
Imports Microsoft.Office.Interop.Word

Public Class Q5_10
	Inherits Q5Base

	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ510")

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
				Dim oParas As Paragraphs = .Paragraphs
				' If there are no inline shapes at all, one False is recorded before the jump to
				' lbl_exit.
				If .InlineShapes.Count = 0 Then
					res.AddResult(False)
					GoTo lbl_exit
				Else
					'挿入図（SmartArt）遷移図があるか？
					Dim ShapeIndex As Integer = 0
					For j As Integer = 1 To .InlineShapes.Count
						If .InlineShapes(j).Type = WdInlineShapeType.wdInlineShapeSmartArt Then
							ShapeIndex = j
							Exit For
						End If
					Next
					' If inline shapes exist but none of them is SmartArt, the jump to lbl_exit
					' records no check.
					If ShapeIndex <= 0 Then GoTo lbl_exit

					'SmartArtの分類
					res.AddResult(.InlineShapes(ShapeIndex).SmartArt.Layout.Category = "process")
					'SmartArtのレイアウト
					res.AddResult(.InlineShapes(ShapeIndex).SmartArt.Layout.Name = "分割ステップ")
					'色
					res.AddResult(.InlineShapes(ShapeIndex).SmartArt.Color.Name = "カラフル - アクセント 2 から 3")
				End If

			End With

		Catch ex As Exception
			logger.Warn("QE03")
			res.AddResult(False)
		End Try

lbl_exit:
		logger.Info("QE02")
		Return res.IsRight

	End Function

End Class
