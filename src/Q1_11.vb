' Grades row heights: Mark checks every table with exactly 4 rows and 2 columns and adds one
' result per row, each requiring a height of 34 points. Tables of any other shape add nothing.
Imports log4net
Imports Microsoft.Office.Interop

Public Class Q1_11
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ111")
    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                For Each tbl As Word.Table In .Tables
                    '4行２列のボタン表
                    If tbl.Rows.Count = 4 AndAlso tbl.Columns.Count = 2 Then
                        'ボタン行の高さ 1.2cm
                        For i As Integer = 1 To tbl.Rows.Count
                            ' The comment's 1.2 cm is about 34.02 points, but the comparison here
                            ' is exact against 34.
                            r.AddResult(tbl.Rows(i).Height = 34)
                        Next
                    End If
                Next
            End With

        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
