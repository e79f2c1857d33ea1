' Marks two numbered lists found by their first paragraphs, one beginning with サーモン and the other
' with 赤、白ワイン. The list strings at fixed offsets from each start must read 1., 5., 9. and 1., 3.,
' 5., so the second list must restart at 1 rather than continue the first.
Imports Microsoft.Office.Interop

Public Class Q5_24
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ524")
#Region "採点処理"

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim oDoc As Word.Document = App.ActiveDocument
            If oDoc.Tables.Count >= 1 Then
                Dim i As Integer = 1
                Dim myTable As Word.Table = oDoc.Tables.Item(i)

            End If


            Dim oParasAll As Word.Paragraphs = oDoc.Paragraphs


            Dim Counter_Number_ThisPara As Integer = 0
            Dim Counter_Number_NextPara As Integer = 0

            ' The last paragraph starting with each text wins, and 0 means the anchor was not
            ' found, which adds one failure below.
            For i As Integer = 1 To oParasAll.Count
                Dim strPara As String = oParasAll(i).Range.Text

                If strPara.StartsWith("サーモン") Then Counter_Number_ThisPara = i
                If strPara.StartsWith("赤、白ワイン") Then Counter_Number_NextPara = i

            Next

            If Counter_Number_ThisPara > 0 Then

                result.AddResult(oParasAll(Counter_Number_ThisPara).Range.ListFormat.ListString = "1.")
                ' Offsets assume one list item per paragraph: for start index 10 the checks read
                ' paragraphs 10, 14 and 18. An index past the end raises an error that the Catch
                ' turns into a failure.
                result.AddResult(oParasAll(Counter_Number_ThisPara + 4).Range.ListFormat.ListString = "5.")
                result.AddResult(oParasAll(Counter_Number_ThisPara + 8).Range.ListFormat.ListString = "9.")
            Else : result.AddResult(False)

            End If
            If Counter_Number_NextPara > 0 Then
                result.AddResult(oParasAll(Counter_Number_NextPara).Range.ListFormat.ListString = "1.")
                result.AddResult(oParasAll(Counter_Number_NextPara + 2).Range.ListFormat.ListString = "3.")
                result.AddResult(oParasAll(Counter_Number_NextPara + 4).Range.ListFormat.ListString = "5.")
            Else : result.AddResult(False)

            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)

        End Try

        logger.Info("QE02")
        Return result.IsRight
    End Function

#End Region

End Class
