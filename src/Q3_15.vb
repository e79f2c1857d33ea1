''' <summary>
''' Grades an endnote: the first endnote must have the expected text and uppercase-letter numbering,
''' and only when both hold is the text just before its reference mark compared with the phrase it
''' should follow. A document with zero endnotes adds False.
''' </summary>
Public Class Q3_15
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ315")
#End Region
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument
            Dim ParaList As Microsoft.Office.Interop.Word.Paragraphs
            ParaList = doc.Paragraphs
            Dim doEnote As Microsoft.Office.Interop.Word.Endnote
            If doc.Endnotes.Count >= 1 Then
                doEnote = _Word.App.ActiveDocument.Endnotes(1)
                result.AddResult(doEnote.Range.Text = "在住期間は5年以上とする。")
                result.AddResult(doEnote.Range.EndnoteOptions.NumberStyle = Microsoft.Office.Interop.Word.WdNoteNumberStyle.wdNoteNumberStyleUppercaseLetter)
                ' Exit Try leaves the block early, so the position check is skipped once the text
                ' or numbering check has failed.
                If result.IsRight = False Then
                    Exit Try
                End If
                Dim intStart As Integer = doEnote.Reference.Start()
                ' The range starts 13 characters before the reference, the length of the expected
                ' phrase, so the phrase must sit directly before the mark; for a reference at
                ' position 200 the range is 187 to 200.
                result.AddResult(clsOfficeQuest.CompStr(doc.Range(intStart - 13, intStart).Text, "岡山県出身・在住であること"))
            Else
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
