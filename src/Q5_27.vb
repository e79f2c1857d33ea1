' Marks a numbered list whose numbering continues between two parts. The paragraph starting with
' 厚手のなべに must show ③, later paragraphs must follow in steps, and the list ends with ⑩ at the
' paragraph starting with お好みで野菜の.
Imports Microsoft.Office.Interop

Public Class Q5_27
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ527")

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim wDoc As Word.Document = App.ActiveDocument
            Dim docParaAll As Word.Paragraphs = wDoc.Paragraphs
            Dim paraCount As Integer = docParaAll.Count
            Dim para As Word.Range
            Dim paraText As String


            Dim Counter_Number_ThisPara As Integer = 0
            Dim Counter_Number_NextPara As Integer = 0

            ' Later matches overwrite earlier ones, so the last paragraph beginning with each text
            ' is used, and 0 means it was not found.
            For i As Integer = 1 To paraCount
                para = docParaAll(i).Range
                paraText = para.Text

                If paraText.StartsWith("厚手のなべに") Then Counter_Number_ThisPara = i
                If paraText.StartsWith("お好みで野菜の") Then Counter_Number_NextPara = i

            Next
            If Counter_Number_ThisPara > 0 Then
                result.AddResult(docParaAll(Counter_Number_ThisPara).Range.ListFormat.ListString = "③")
                ' Offsets 3 and 6 expect one item per paragraph: from ③ at index 12, paragraphs 15
                ' and 18 must show ⑥ and ⑨.
                result.AddResult(docParaAll(Counter_Number_ThisPara + 3).Range.ListFormat.ListString = "⑥")
                result.AddResult(docParaAll(Counter_Number_ThisPara + 6).Range.ListFormat.ListString = "⑨")
            Else : result.AddResult(False)
            End If

            If Counter_Number_NextPara > 0 Then
                ' Checking ⑩ separately confirms that the second part continues the count rather
                ' than restarting.
                result.AddResult(docParaAll(Counter_Number_NextPara).Range.ListFormat.ListString = "⑩")
            Else : result.AddResult(False)

            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
