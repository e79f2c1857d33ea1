Imports log4net
Imports Microsoft.Office.Interop

Public Class Q1_15
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ115")
    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                ' A document with no tables records a failure straight away, and no table is
                ' searched.
                If .Tables.Count < 1 Then
                    r.AddResult(False)
                Else
                    ' tblcount keeps the 1-based index of the last table that has exactly 2
                    ' columns and 4 rows, and 0 means no table matched. For example, if tables 1
                    ' and 3 are both 2×4, table 3 is the one checked.
                    Dim tblcount As Integer = 0
                    For i As Integer = 1 To .Tables.Count
                        '２列４行の受講料一覧表は? もしくは３列以上では?
                        If .Tables(i).Columns.Count = 2 And .Tables(i).Rows.Count = 4 Then
                            tblcount = i
                        End If
                    Next
                    If tblcount > 0 Then
                        ' The expected text compared below ends each cell and each row with vbCr
                        ' followed by Chr(7), which is the marker Word places in Range.Text. Any
                        ' difference in that text, including a row-end marker, fails the check.
                        Dim tRange As Word.Table = .Tables(tblcount)
                        '［受講料一覧表］の度数分布表が選択されている
                        If tRange.Range.Cells.Count <> 8 Then
                            ' Exit Try adds no result, so the outcome rests on r as it already
                            ' stands.
                            Exit Try
                        End If
                        '度数分布表ではセルの結合なし
                        r.AddResult(CompStr(tRange.Range.Text, "コース" & vbCr & "受講料" & Chr(7) & vbCr & Chr(7) &
                                    vbCr & Chr(7) & "基礎コース" & vbCr & "4,500円" & vbCr & Chr(7) & vbCr & Chr(7) &
                                    "応用コース" & vbCr & Chr(7) & "5,000円" & vbCr & Chr(7) & vbCr & Chr(7) &
                                    "師範コース" & vbCr & "5,500円" & vbCr & Chr(7) & vbCr & Chr(7)
                                    ))
                        '［受講料一覧表］の度数分布表の幅が保持されている
                        '小数点２桁まで以外の場合に  70.85 or 70.9
                        r.AddResult(tRange.Range.Cells(1).Width = 70.85F OrElse tRange.Range.Cells(1).Width = 70.9F)
                        ' The second column's width must equal 85.05 points exactly as a Single.
                        ' Unlike the first and third cells, no rounded alternative is accepted.
                        r.AddResult(tRange.Range.Cells(2).Width = 85.05F)
                        r.AddResult(tRange.Range.Cells(3).Width = 70.85F OrElse tRange.Range.Cells(3).Width = 70.9F)

                    Else
                        ' When no 2-column, 4-row table exists, the document fails the mark.
                        r.AddResult(False)
                    End If
                End If
            End With
        Catch ex As Exception
            ' A failure while reading a table, such as a COM error, is logged and recorded as a
            ' failed check instead of being thrown.
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
