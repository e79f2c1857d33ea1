' Grades a table with 31 columns and 9 rows in the active document. The table must hold no text,
' sit after the given explanatory sentence and use an automatic preferred width. Its column widths
' must come from fixed sets of point values. Each check goes into one clsResult, whose IsRight is
' returned, and False is added when there are no tables, no table of that shape or an exception.
Option Explicit On

Imports Microsoft.Office.Interop
Imports log4net
Imports Microsoft.Office.Core

Public Class Q4_33
    Inherits Q4Base

    Private logger As ILog = LogManager.GetLogger("LQ433")

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        Dim objDoc As Word.Document
        Dim objTbl As Word.Table
        Dim intTblPos As Integer
        Dim cntTbl As Integer
        Dim cntCol As Integer
        Dim intBottom As Integer

        logger.Info("QE01")

        Try
            objDoc = _Word.App.ActiveDocument

            If objDoc.Tables.Count >= 1 Then
                'テーブル取得　列数31行数9
                intTblPos = 0
                ' With no Exit For, the last table of that shape is the one kept when several
                ' match.
                For cntTbl = 1 To objDoc.Tables.Count
                    If objDoc.Tables.Item(cntTbl).Columns.Count = 31 And objDoc.Tables.Item(cntTbl).Rows.Count = 9 Then
                        intTblPos = cntTbl
                    End If
                Next

                If intTblPos > 0 Then

                    ' The text check below runs only when the table has exactly 279 cells (31 ×
                    ' 9); otherwise it adds no result at all. Removing every end marker (a
                    ' carriage return followed by Chr(7)) leaves an empty string only when no cell
                    ' holds text.
                    objTbl = objDoc.Tables.Item(intTblPos)


                    '列数　31
                    result.AddResult(objTbl.Columns.Count = 31)
                    '行数　9
                    result.AddResult(objTbl.Rows.Count = 9)
                    'セル数　279
                    If objTbl.Range.Cells.Count = 279 Then
                        ' 項目名セルへのテキスト入力なし
                        result.AddResult(objTbl.Range.Text.Replace(vbCr & Chr(7), "") = "")
                    End If
                    '説明文「○」は空室あり、「－」は予約済みのため空室なしです。の後に表
                    intBottom = objDoc.Range.Text.IndexOf("「○」は空室あり、「－」は予約済みのため空室なしです。")
                    ' IndexOf returns a 0-based offset into the document text, or -1 when the
                    ' sentence is absent. In that case any table start passes the comparison.
                    result.AddResult(objTbl.Range.Start > intBottom)
                    'テーブルの幅　自動
                    result.AddResult(objTbl.PreferredWidthType = Word.WdPreferredWidthType.wdPreferredWidthAuto)

                    '列幅（pt）
                    For cntCol = 1 To objTbl.Columns.Count
                        ' Or does not short-circuit, so every width comparison runs. Exact Single
                        ' equality means that a width such as 21.31 matches none of the listed
                        ' values.
                        If cntCol = 1 Then
                            result.AddResult(objTbl.Columns.Item(cntCol).Width = 63.3F Or objTbl.Columns.Item(cntCol).Width = 15.25F)
                        ElseIf cntCol = 2 Then
                            result.AddResult(objTbl.Columns.Item(cntCol).Width = 27.15F Or objTbl.Columns.Item(cntCol).Width = 17.7F)
                        Else
                            result.AddResult(objTbl.Columns.Item(cntCol).Width = 21.3F Or objTbl.Columns.Item(cntCol).Width = 22.2F Or objTbl.Columns.Item(cntCol).Width = 15.25F Or objTbl.Columns.Item(cntCol).Width = 15.55F Or objTbl.Columns.Item(cntCol).Width = 15.2F)
                        End If
                    Next

                Else
                    result.AddResult(False)
                End If
            Else
                result.AddResult(False)
            End If


        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")

        Return result.IsRight

    End Function

End Class
