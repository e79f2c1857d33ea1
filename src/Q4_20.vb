' Checks a picture effect on the document's inline shapes. When at least one inline shape exists,
' each picture found triggers the same two checks on the second inline shape's first picture
' effect: its type and the value of its first parameter.
Imports Microsoft.Office.Interop

Public Class Q4_20
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ420")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            If doc.InlineShapes.Count > 0 Then
                For idx As Integer = 1 To doc.InlineShapes.Count
                    If doc.InlineShapes(idx).Type = Word.WdInlineShapeType.wdInlineShapePicture Then
                        objRes.AddResult(doc.InlineShapes(2).Fill.PictureEffects(1).Type = 24)
                        Dim csz As Object = doc.InlineShapes(2).Fill.PictureEffects(1).EffectParameters(1).Value
                        ' csz is an Object, so this comparison with 2.0 is resolved at run time.
                        objRes.AddResult(csz = 2.0)
                    End If
                Next
            Else
                objRes.AddResult(False)
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objRes.IsRight
    End Function
End Class
