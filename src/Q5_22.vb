' Marks two tables and two paragraphs. The first and second tables must each be 2 columns by 5
' rows, and the paragraphs starting with This and Next must share the same formatting and sit next
' to the expected paragraphs. The paragraph positions found in one scan are reused as indexes for
' all later checks.
Imports Microsoft.Office.Interop

Public Class Q5_22
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ522")


#Region "採点処理"

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")

        Dim strBefore As String = ""
        Dim strParaThis As String = ""
        Dim strNext As String = ""

        Try
            Dim oDoc As Word.Document = App.ActiveDocument

            If oDoc.Tables.Count >= 1 Then
                Dim i As Integer = 1
                Dim myTable As Word.Table = oDoc.Tables.Item(i)

                result.AddResult(myTable.Columns.Count = 2)
                result.AddResult(myTable.Rows.Count = 5)


                Dim im As Integer = 2
                ' With only one table this lookup raises an error, which the Catch records as a
                ' failure.
                Dim myTable2 As Word.Table = oDoc.Tables.Item(im)

                result.AddResult(myTable2.Columns.Count = 2)
                result.AddResult(myTable2.Rows.Count = 5)


            Else : result.AddResult(False)
            End If

            Dim oParasAll As Word.Paragraphs = oDoc.Paragraphs

            Dim Counter_Number_ThisPara As Integer = 0
            Dim Counter_Number_NextPara As Integer = 0

            ' A later match overwrites an earlier one, so the last paragraph starting with each
            ' word is used, and 0 means it was not found.
            For i As Integer = 1 To oParasAll.Count
                Dim strPara As String = oParasAll(i).Range.Text

                If strPara.StartsWith("This") Then Counter_Number_ThisPara = i
                If strPara.StartsWith("Next") Then Counter_Number_NextPara = i

            Next

            If Counter_Number_ThisPara > 0 Then

                ' Colour is compared both as theme colour and as RGB, so both must agree between
                ' the two paragraphs.
                result.AddResult(oParasAll(Counter_Number_ThisPara).Range.Bold = oParasAll(Counter_Number_NextPara).Range.Bold)
                result.AddResult(oParasAll(Counter_Number_ThisPara).Range.Font.TextColor.ObjectThemeColor = oParasAll(Counter_Number_NextPara).Range.Font.TextColor.ObjectThemeColor)
                result.AddResult(oParasAll(Counter_Number_ThisPara).Range.Font.TextColor.RGB = oParasAll(Counter_Number_NextPara).Range.Font.TextColor.RGB)
                result.AddResult(oParasAll(Counter_Number_ThisPara).Range.Font.Size = oParasAll(Counter_Number_NextPara).Range.Font.Size)
                result.AddResult(oParasAll(Counter_Number_ThisPara).Range.Italic = oParasAll(Counter_Number_NextPara).Range.Italic)

                ' Checks the surroundings: the paragraph before This, and the ones right after
                ' This and Next, must start with the expected text.
                result.AddResult(oParasAll(Counter_Number_ThisPara - 1).Range.Text.StartsWith("800円とは思えないボリューム"))
                result.AddResult(oParasAll(Counter_Number_ThisPara + 1).Range.Text.StartsWith("9日(月)"))
                result.AddResult(oParasAll(Counter_Number_NextPara + 1).Range.Text.StartsWith("16日(月)"))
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
