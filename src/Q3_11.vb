Imports log4net
Imports Microsoft.Office.Interop.Word

Public Class Q3_11
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ311")
    ''' <summary>
    ''' Scans every paragraph once and records a single result: whether the count of matching
    ''' paragraphs is exactly six.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult()
        logger.Info("QE01")
        Try
            ' Includes the registered sign, so "TOEIC" without it does not match. IndexOf(String)
            ' compares using the current culture.
            Dim strTargetText As String = "TOEIC®"
            Dim objDocument As Document = _Word.App.ActiveDocument
            Dim nbTOEIC = 0
            Dim objParagraphs As Paragraphs = objDocument.Paragraphs
            Dim iParagraphsCount As Integer = objParagraphs.Count
            For iCnt As Integer = 1 To iParagraphsCount
                Dim strParaText As String = objParagraphs.Item(iCnt).Range.Text

                If strParaText.IndexOf(strTargetText) <> -1 Then
                    ' A paragraph counts once however many times the text appears in it. Exactly 6
                    ' matching paragraphs are required.
                    nbTOEIC += 1
                End If
            Next
            ' Five or seven matching paragraphs both record False.
            objResult.AddResult(nbTOEIC = 6)
        Catch ex As Exception
            logger.Warn("QE03")
            ' If reading any paragraph throws, the count is discarded and this False is recorded
            ' instead.
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
