' Requires every table with exactly four rows and two columns to have cell spacing of 1.1 points.
' Tables of any other shape are ignored.
Imports Microsoft.Office.Interop

Public Class Q4_17
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ417")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            For Each tbl As Word.Table In doc.Tables
                ' And evaluates both counts. When no table matches, no result is added at all.
                If tbl.Rows.Count = 4 And tbl.Columns.Count = 2 Then
                    objRes.AddResult(tbl.Spacing = 1.1F)
                End If
            Next
        Catch ex As Exception
            logger.Warn("QE03")
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objRes.IsRight
    End Function
End Class
