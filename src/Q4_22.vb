' Checks the primary footer of the document's first section: its paragraph alignment, and that it
' holds a single paragraph with the given text.
Imports Microsoft.Office.Interop

Public Class Q4_22
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ422")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")

        Try
            Dim sec As Word.Section = _Word.App.ActiveDocument.Sections(1)
            ' Or evaluates both alignment comparisons. Either the right-alignment value or the
            ' literal 9999999 is accepted.
            objRes.AddResult(sec.Footers(1).Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight Or sec.Footers(1).Range.ParagraphFormat.Alignment = 9999999)

            ' A footer with more than one paragraph fails without its text being compared.
            If sec.Footers(1).Range.Paragraphs.Count = 1 Then
                objRes.AddResult(sec.Footers(1).Range.Paragraphs(1).Range.Text = "秋の新講座" & vbCr)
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
