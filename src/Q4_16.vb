' Checks the document's first footnote: its text, its numbering style, and the text placed just
' before its reference mark.
Imports Microsoft.Office.Interop

Public Class Q4_16
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ416")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            If doc.Footnotes.Count >= 1 Then
                Dim fnt As Word.Footnote = doc.Footnotes(1)
                objRes.AddResult(fnt.Range.Text = "祝日の場合は開館し、翌日休館します。")
                ' The surrounding text is examined only if both footnote checks have passed.
                objRes.AddResult(fnt.Range.FootnoteOptions.NumberStyle = 0)
                If objRes.IsRight Then
                    Dim idx As Integer = fnt.Reference.Start
                    ' Reference.Start is the character position of the footnote mark. The range
                    ' from seven positions earlier up to that mark is compared with CompStr.
                    objRes.AddResult(clsOfficeQuest.CompStr(doc.Range(idx - 7, idx).Text, "休館日" & vbTab & "月曜日" & Chr(2) & vbCr))
                End If
            Else
                objRes.AddResult(False)
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")

        Return objRes.IsRight
    End Function
End Class
