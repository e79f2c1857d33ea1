''' <summary>
''' Grades list numbering: every paragraph whose text begins with the given heading adds one result,
''' true only when the list number Word displays for it is "3.".
''' </summary>
Public Class Q3_14
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ314")
#End Region
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Dim bkListNum As String
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument
            Dim i As Integer
            Dim cntPara As Integer
            Dim ParaList As Microsoft.Office.Interop.Word.Paragraphs
            ParaList = doc.Paragraphs
            cntPara = ParaList.Count
            For i = 1 To cntPara
                Dim vTxt As String = ParaList(i).Range.Text
                If vTxt.StartsWith("被験者の条件") Then
                    ' ListString returns the rendered number text, such as "3." for the third
                    ' item, so a different number, another number format or an unnumbered
                    ' paragraph all fail.
                    bkListNum = ParaList(i).Range.ListFormat.ListString()
                    result.AddResult(bkListNum = "3.")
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
