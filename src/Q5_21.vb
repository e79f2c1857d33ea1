' Marks bold formatting: every paragraph whose text begins with the booking phrase must be
' entirely bold.
Imports Microsoft.Office.Interop

Public Class Q5_21
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ521")
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim wDoc As Word.Document = App.ActiveDocument
            Dim docParaAll As Word.Paragraphs = wDoc.Paragraphs
            Dim paraCount As Integer = docParaAll.Count
            Dim para As Word.Range
            Dim paraText As String

            For i As Integer = 1 To paraCount
                para = docParaAll(i).Range
                paraText = para.Text

                If paraText.StartsWith("ご予約は") Then
                    ' Word reports -1 (True) only when the whole range is bold, so partly bold
                    ' text gives another value and fails. Each matching paragraph adds its own
                    ' check.
                    result.AddResult(docParaAll(i).Range.Bold = -1)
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
