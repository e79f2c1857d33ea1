' Checks the text effects on the ～医療費について考える～ heading in the Word document: black colour, the
' legacy Font.Shadow off, an outer shadow through TextShadow, and no bold. Mark stops at the first
' matching paragraph, and if none exists it adds no results.
Imports Microsoft.Office
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_26
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ126")

    Public Sub New()
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult

        logger.Info("QE01")

        Try
            Dim d As WD.Document = _Word.App.ActiveDocument
            Dim ps As WD.Paragraphs
            Dim intParas As Integer
            ps = d.Paragraphs
            intParas = ps.Count

            For p As Integer = 1 To intParas
                Dim str As String = ps(p).Range.Text
                If str.StartsWith("～医療費について考える～") Then
                    result.AddResult(If(ps(p).Range.Font.ColorIndex = WD.WdColorIndex.wdBlack, True, False))
                    ' Both shadow conditions must hold together: the plain Shadow flag must be off
                    ' while TextShadow reports the outer style. MsoShadowStyle comes from
                    ' Microsoft.Office.Core through the Core alias of Imports Microsoft.Office.
                    result.AddResult(If(ps(p).Range.Font.Shadow = 0, True, False))
                    result.AddResult(If(ps(p).Range.Font.TextShadow.Style = Core.MsoShadowStyle.msoShadowStyleOuterShadow, True, False))
                    result.AddResult(If(ps(p).Range.Font.Bold = 0, True, False))
                    Exit For
                End If
            Next
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight
    End Function

End Class
