' Scores the footnote task: the document must have footnotes, the first with the given text and
' uppercase-letter numbering, and the second laid out in two columns.
Imports Microsoft.Office.Interop

Public Class Q5_29
    Inherits Q5Base
    Dim logger As log4net.ILog
    Sub New()
        MyBase.New()
        logger = log4net.LogManager.GetLogger("LQ529")
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim clsResult As New clsResult
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                Dim Undocol As Word.Paragraphs = .Paragraphs
                ' With no footnotes a single failure is recorded. Any exception, such as a missing
                ' second footnote, logs QE03 and records a failure.
                If .Footnotes.Count >= 1 Then
                    With .Footnotes.Item(1)
                        clsResult.AddResult(.Range.Text = "ナツメグで代用可")
                        clsResult.AddResult(.Range.FootnoteOptions.NumberStyle = Word.WdNoteNumberStyle.wdNoteNumberStyleUppercaseLetter)
                    End With
                    With .Footnotes.Item(2)
                        clsResult.AddResult(.Range.FootnoteOptions.LayoutColumns = 2)
                    End With
                Else
                    clsResult.AddResult(False)
                End If
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            clsResult.AddResult(False)
        End Try
        logger.Info("QE02")
        ' The result is clsResult.IsRight over the recorded checks.
        Return clsResult.IsRight
    End Function
End Class
