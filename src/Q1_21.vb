' Checks that the five paragraphs after the ■試食会について■ heading carry the list numbers 8. through
' 12. This means their numbering must continue from an earlier list rather than restart. Mark
' finds the heading once, then reads the ListString Word renders for each following paragraph.
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_21
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ121")

    Public Sub New()
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult

        logger.Info("QE01")

        Try
            Dim d As WD.Document = _Word.App.ActiveDocument
            Dim ps As WD.Paragraphs
            Dim intParas As Integer
            ps = d.Paragraphs
            intParas = ps.Count

            ' Paragraph indexes start at 1, so 0 marks that the heading was not found.
            Dim startPosition As Integer = 0
            For p As Integer = 1 To intParas
                Dim str As String = ps(p).Range.Text
                If str.StartsWith("■試食会について■") Then
                    startPosition = p
                    Exit For
                End If
            Next
            If startPosition > 0 Then
                ' With the heading at paragraph 20, paragraphs 21 to 25 are read; if fewer than
                ' five follow, the index call throws and the Catch records a failure.
                result.AddResult(ps(startPosition + 1).Range.ListFormat.ListString = "8.")
                result.AddResult(ps(startPosition + 2).Range.ListFormat.ListString = "9.")
                result.AddResult(ps(startPosition + 3).Range.ListFormat.ListString = "10.")
                result.AddResult(ps(startPosition + 4).Range.ListFormat.ListString = "11.")
                result.AddResult(ps(startPosition + 5).Range.ListFormat.ListString = "12.")
            Else
                ' A missing heading adds a single failing check.
                result.AddResult(False)
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight
    End Function

End Class
