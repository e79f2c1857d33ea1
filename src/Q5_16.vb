Imports Microsoft.Office.Interop.Word

''' <summary>
''' Grades a Word exercise by reading the top and bottom padding of chosen cells in the active
''' document's first table, overriding Mark from Q5Base.
''' </summary>
Public Class Q5_16
	Inherits Q5Base

	''' <summary>
	''' Writes only short codes: QE01 on entry, QE02 on exit, and QE03 when an exception is caught.
	''' </summary>
	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ516")

	''' <summary>
	''' 採点処理
	''' </summary>
	Protected Overrides Function Mark() As Boolean
		' Gathers one Boolean per check in call order; the method's verdict is whatever IsRight
		' forms from them.
		Dim res As New clsResult
		logger.Info("QE01")

		Try
			' Grades whichever document is active in the Word instance held by _Word when Mark
			' runs.
			Dim oDoc As Document = _Word.App.ActiveDocument
			With oDoc
				' Only the first table is graded. A document with no table records False and jumps
				' to the closing log line.
				If oDoc.Tables.Count < 1 Then res.AddResult(False) : GoTo lbl_exit

				' Cells(n) on the table's Range counts cells left to right, row by row, so in a
				' table whose first row has three cells, index 4 is the first cell of row two.
				With oDoc.Tables.Item(1)
					'上下余白　変更 該当部分のセルを選択して、セルの余白を適切にする
					res.AddResult(.Range.Cells(1).TopPadding = 0.0F)
					' Padding is compared by exact Single equality, so each value must match
					' exactly; a mismatch only records False and the checks go on.
					res.AddResult(.Range.Cells(1).BottomPadding = 0.0F)
					res.AddResult(.Range.Cells(4).TopPadding = 0.0F)
					res.AddResult(.Range.Cells(4).BottomPadding = 0.0F)
					res.AddResult(.Range.Cells(8).TopPadding = 0.0F)
					res.AddResult(.Range.Cells(8).BottomPadding = 0.0F)

					'中央揃え　セル幅を決める。*セルを選択した状態で　文字列を中央揃え
					res.AddResult(.Range.Cells(11).TopPadding = 1.4F)
					' Cells 11, 13 to 16, 37, 40 to 43, 82 and 85 to 88 must each have 1.4 on both
					' top and bottom.
					res.AddResult(.Range.Cells(11).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(37).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(37).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(82).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(82).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(13).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(13).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(40).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(40).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(85).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(85).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(14).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(14).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(41).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(41).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(86).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(86).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(15).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(15).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(42).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(42).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(87).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(87).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(16).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(16).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(43).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(43).BottomPadding = 1.4F)
					res.AddResult(.Range.Cells(88).TopPadding = 1.4F)
					res.AddResult(.Range.Cells(88).BottomPadding = 1.4F)

				End With
			End With

		Catch ex As Exception
			' An index beyond the table's cell count also ends up here and records False.
			logger.Warn("QE03")
			' Results recorded before the exception stay, and this False is appended after them.
			res.AddResult(False)
		End Try

' Reached by the no-table jump, after all checks, and after the catch.
lbl_exit:
		logger.Info("QE02")
		Return res.IsRight

	End Function

End Class
