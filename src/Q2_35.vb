' Grades a SmartArt graphic and a merged table in the active document. Mark checks the alternative
' text of the first SmartArt inline shape and records whether one was found. It then requires the
' first table to have 5 columns and 9 rows and checks the column index of cells 17, 18, 29 and 30
' in reading order. The SmartArt presence result is added last, so a missing graphic fails even
' when the table passes.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
Public Class Q2_35
    Inherits Q2Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ235")

    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult
        Dim objDoc As Document
        Dim blnSmartArt As Boolean
        Dim objTable As Word.Table
        Dim lngShape As Integer

        logger.Info("QE01")
        Try
            objDoc = _Word.App.ActiveDocument
            blnSmartArt = False
            If objDoc.InlineShapes.Count <> 0 Then
                For lngShape = 1 To objDoc.InlineShapes.Count
                    'インラインシェイプであり
                    If objDoc.InlineShapes.Item(lngShape).Type = WdInlineShapeType.wdInlineShapeSmartArt Then
                        'Altテキストは「契約の流れ」である
                        objResult.AddResult(objDoc.InlineShapes.Item(lngShape).AlternativeText = "契約の流れ")
                        blnSmartArt = True
                        Exit For
                    End If
                Next
            End If
            ' A document with no table makes Item raise, which the Catch turns into a failed
            ' check.
            objTable = objDoc.Tables.Item(1)
            objResult.AddResult(objTable.Columns.Count = 5)
            objResult.AddResult(objTable.Rows.Count = 9)
            ' For example, if rows 1–3 each keep five cells (cells 1–15), cells 16 and 17 are row
            ' 4's columns 1 and 2, and cell 18 being in column 1 means row 4 ends after two cells.
            ' With fewer than 30 cells, Item raises into the Catch.
            If objTable.Range.Cells.Item(17).ColumnIndex = 2 And objTable.Range.Cells.Item(18).ColumnIndex = 1 And objTable.Range.Cells.Item(29).ColumnIndex = 2 And objTable.Range.Cells.Item(30).ColumnIndex = 1 Then
                objResult.AddResult(True)
            Else
                objResult.AddResult(False)
            End If
            objResult.AddResult(blnSmartArt)
        Catch ex As Exception
            'ドキュメントを操作できない
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
