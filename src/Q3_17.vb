''' <summary>
''' Grades SmartArt direction: every inline shape of SmartArt type adds a result that is true only
''' when its Reverse flag is msoTrue. A document with no inline shapes adds False.
''' </summary>
Public Class Q3_17
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ317")
#End Region
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument

            If doc.InlineShapes.Count > 0 Then
                For i As Integer = 1 To doc.InlineShapes.Count
                    ' Pictures and other inline shapes are skipped, so a document whose inline
                    ' shapes include no SmartArt adds no result at all.
                    If doc.InlineShapes.Item(i).Type = Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapeSmartArt Then
                        result.AddResult(doc.InlineShapes.Item(i).SmartArt.Reverse = Microsoft.Office.Core.MsoTriState.msoTrue)
                    End If
                Next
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
