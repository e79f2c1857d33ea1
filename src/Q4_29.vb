' Grades the built-in Keywords property of the active document and accepts the two expected
' keywords in either order, joined by a semicolon. The comparison goes into a clsResult, whose
' IsRight is returned.
Option Explicit On

Imports Microsoft.Office.Interop
Imports log4net
Imports Microsoft.Office.Core

Public Class Q4_29
    Inherits Q4Base

    Private logger As ILog = LogManager.GetLogger("LQ429")

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        Dim objDoc As Word.Document
        Dim objproperty As Object
        Dim strPropertyName As String
        Dim strValue As String

        logger.Info("QE01")

        Try
            objDoc = _Word.App.ActiveDocument

            objproperty = objDoc.BuiltInDocumentProperties

            strPropertyName = [Enum].GetName(GetType(Word.WdBuiltInProperty), Word.WdBuiltInProperty.wdPropertyKeywords)
            ' The late-bound Item lookup and Value read happen inside the Try, so a failed lookup
            ' or a failed conversion to String is caught and recorded as False.
            strValue = objproperty.Item(Word.WdBuiltInProperty.wdPropertyKeywords).Value

            result.AddResult(strValue = "勉強会;ファシリティマネジメント" OrElse strValue = "ファシリティマネジメント;勉強会")


        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")

        Return result.IsRight

    End Function
End Class
