' Requires every paragraph that begins with the given prefix to have the font text color RGB value
' -16777216. If no paragraph has that prefix, no result is added.
Imports Microsoft.Office.Interop
Public Class Q4_26
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ426")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            Dim ps As Word.Paragraphs = doc.Paragraphs
            Dim pcount As Integer = ps.Count
            For idx As Integer = 1 To pcount
                Dim s As String = ps(idx).Range.Text
                If s.StartsWith("セキュリティワイヤとは、") Then
                    ' Range.Font covers the whole paragraph, including its paragraph mark.
                    objRes.AddResult(ps(idx).Range.Font.TextColor.RGB = -16777216)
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
