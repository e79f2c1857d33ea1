' Grades a table in the active Word document that has two columns and seven rows. The last table
' with those dimensions is chosen. Its cell count is checked first, then its full text and the
' widths of its first three cells are compared with fixed values. Each comparison goes into
' clsResult, and an exception is logged and recorded as a failure.
Imports System.Windows.Forms
Imports log4net
Imports Microsoft.Office.Interop

Public Class Q2_05
    Inherits Q2Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ205")

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")

        Try
            Dim document As Word.Document = _Word.App.ActiveDocument
            If document.Tables.Count >= 1 Then
                Dim lNo As Integer = 0
                For i As Integer = 1 To document.Tables.Count
                    ' The loop has no Exit For, so when several tables match, lNo ends at the last
                    ' one; 0 means no table matched.
                    If (document.Tables.Item(i).Columns.Count = 2 And document.Tables.Item(i).Rows.Count = 7) = True Then
                        lNo = i
                    End If
                Next
                If lNo > 0 Then
                    Dim tbl As Word.Table

                    tbl = document.Tables.Item(lNo)
                    ' The text check below shows rows 1 and 5 as single cells, so 7 rows × 2 cells
                    ' − 2 = 12; any other count jumps to JumpHere and records nothing for the
                    ' table.
                    If tbl.Range.Cells.Count <> 12 Then
                        GoTo JumpHere
                    End If
                    'セル内容の確認
                    result.AddResult(tbl.Range.Text = "台所" & vbCr & vbBell & vbCr & vbBell & "やかんの湯垢" & vbCr & vbBell & "少量の酢を入れた濃い塩水に一晩つけて置き、スチールウールでこすり落とします。" & vbCr & vbBell & vbCr & vbBell & "茶渋" & vbCr & vbBell & "みかんの皮に塩をまぶして茶渋をこすりとり、布に水を含ませた重曹をつけて磨きます。" & vbCr & vbBell & vbCr & vbBell & "まな板" & vbCr & vbBell & "レモンの切れ端でこすり、漂白します。" & vbCr & vbBell & vbCr & vbBell & "洗面所" & vbCr & vbBell & vbCr & vbBell & "鏡" & vbCr & vbBell & "クエン酸を水で溶かしたものをスプレーします。しばらく放置してから水拭きします。" & vbCr & vbBell & vbCr & vbBell & "蛇口" & vbCr & vbBell & "古いストッキングやナイロンタオルで磨きます。" & vbCr & vbBell & vbCr & vbBell)
                    '１列目幅
                    result.AddResult((tbl.Range.Cells(1).Width = 385.55F Or tbl.Range.Cells(1).Width = 382.75F Or tbl.Range.Cells(1).Width = 385.6F))
                    ' 列目幅
                    result.AddResult((tbl.Range.Cells(2).Width = 59.55F Or tbl.Range.Cells(2).Width = 56.7F Or tbl.Range.Cells(2).Width = 59.55F))
                    ' 列目幅 
                    result.AddResult((tbl.Range.Cells(3).Width = 326.0F Or tbl.Range.Cells(3).Width = 326.05F))
                Else
                    ' Reached when tables exist but none has two columns and seven rows.
                    result.AddResult(False)
                End If
' Target of the cell-count jump; control leaves the If block without adding any result.
JumpHere:
            Else
                ' The document has no tables at all.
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
