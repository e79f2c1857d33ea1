' Checks the paragraph starting with "最初はついつい入れ込んで、" for a given text color, no bold, and the 游明朝
' font.
Imports log4net
Imports Microsoft.Office.Interop.Word

Public Class Q3_07
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ307")
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult()
        logger.Info("QE01")
        Try
            Dim objDocument As Document = _Word.App.ActiveDocument
            Dim objParagraphs As Paragraphs = objDocument.Paragraphs
            Dim nParagraphsCount As Integer = objParagraphs.Count
            For iCnt As Integer = 1 To nParagraphsCount
                Dim strText As String = objParagraphs.Item(iCnt).Range.Text
                ' Every paragraph with this opening is checked; if none exists, no result is added
                ' here.
                If strText.StartsWith("最初はついつい入れ込んで、") Then
                    objResult.AddResult(objParagraphs.Item(iCnt).Range.Font.TextColor.RGB = -16777216)
                    ' Font.Bold reports 0 only when no part of the range is bold, so a partly bold
                    ' paragraph fails.
                    objResult.AddResult(objParagraphs.Item(iCnt).Range.Font.Bold = 0)
                    objResult.AddResult(objParagraphs.Item(iCnt).Range.Font.Name = "游明朝")
                End If
            Next
        Catch ex As Exception
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
