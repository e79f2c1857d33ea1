''' <summary>
''' Grades the active document by scanning every paragraph for one whose text begins with an
''' expected sentence followed directly by a paragraph mark; each matching paragraph adds a passing
''' result.
''' </summary>
Public Class Q3_13
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ313")
#End Region
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument
            Dim cntPara As Integer
            Dim ParaList As Microsoft.Office.Interop.Word.Paragraphs
            ParaList = doc.Paragraphs
            cntPara = ParaList.Count
            For i As Integer = 1 To cntPara
                Dim vTxt As String = ParaList(i).Range.Text
                ' Because vbCr is part of the prefix, the sentence must end its paragraph, and
                ' extra text after it in the same paragraph fails the match; no match adds nothing
                ' to result.
                If vTxt.StartsWith("若者の中で方言が廃れていると言われることがよくある。 [若者と方言]" & vbCr) Then
                    result.AddResult(True)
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
