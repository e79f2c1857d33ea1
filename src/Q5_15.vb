' Grades table header rows. Mark records one check for each table in the active document, and each
' check passes when the table's first row is set to repeat as a heading row.
Imports System.Xml
Imports Microsoft.Office.Interop.Word

Public Class Q5_15
	Inherits Q5Base

	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ515")

	''' <summary>
	''' 採点処理
	''' </summary>
	Protected Overrides Function Mark() As Boolean
		Dim res As New clsResult
		logger.Info("QE01")

		Try
			' With no tables, one False is recorded and control jumps past the Catch to lbl_end.
			If _Word.App.ActiveDocument.Tables.Count < 1 Then res.AddResult(False) : GoTo lbl_end

			Dim xDoc As New XmlDocument
			Dim xNsMgr As XmlNamespaceManager
			Dim xNt As XmlNameTable = xDoc.NameTable
			xNsMgr = New XmlNamespaceManager(xNt)
			clsXml.AddNamespace(xNsMgr)
			xDoc.LoadXml(_Word.App.ActiveDocument.WordOpenXML)

			With _Word.App.ActiveDocument
				'採点
				For Each tbl As Table In .Tables
					' HeadingFormat reads as 0 when it is off, so any nonzero value passes,
					' including True read as -1.
					res.AddResult(tbl.Rows.Item(1).HeadingFormat <> 0)  'すべての表の1行目 をテキスト列として繰り返し指定する
				Next
			End With

		Catch ex As Exception
			logger.Warn("QE03")
			res.AddResult(False)
		End Try

lbl_end:
		logger.Info("QE02")
		Return res.IsRight

	End Function

End Class
