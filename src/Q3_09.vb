' Grades a section break placed after a given sentence. There must be two sections, the second
' starting on a new page with the top and bottom margins tested below, which section 1 must not
' share.
Imports log4net
Imports Microsoft.Office.Interop.Word

Public Class Q3_09
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ309")
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult()
        logger.Info("QE01")
        Try
            Dim objDocument As Document = _Word.App.ActiveDocument
            Dim secBreakIdx = 0
            objResult.AddResult(objDocument.Sections.Count = 2)
            If objDocument.Sections.Count > 0 Then
                ' Word ends a non-final section's text with Chr(12). Section 1 must therefore end
                ' with the sentence followed by the break, with or without a paragraph mark
                ' between them.
                If ((objDocument.Sections.Item(1).Range.Text.EndsWith("具体的な目標を設定することが大切です。" & Chr(13) & Chr(12)) OrElse objDocument.Sections.Item(1).Range.Text.EndsWith("具体的な目標を設定することが大切です。" & Chr(12)))) Then
                    ' secBreakIdx becomes 2 only if section 2 also opens with the heading or an
                    ' empty paragraph. With a single section, Item(2) throws and the Catch records
                    ' a failure.
                    If (objDocument.Sections.Item(2).Range.Text.StartsWith("2020年度開講予定コース") OrElse objDocument.Sections.Item(2).Range.Text.StartsWith(Chr(13))) Then
                        secBreakIdx = 2
                    End If
                Else
                    objResult.AddResult(False)
                End If
            Else
                objResult.AddResult(False)
            End If

            If secBreakIdx > 1 Then
                objResult.AddResult(objDocument.Sections.Item(secBreakIdx - 1).Range.Paragraphs.Item(objDocument.Sections.Item(secBreakIdx - 1).Range.Paragraphs.Count - 1).Range.Text.IndexOf(Chr(12)) < 0)
                objResult.AddResult(objDocument.Sections.Item(secBreakIdx).PageSetup.SectionStart = WdSectionStart.wdSectionNewPage)
            Else
                objResult.AddResult(False)
            End If
            ' If secBreakIdx is still 0, Item(0) lies outside Word's 1-based collection and
            ' throws, which also ends in a failing result.
            objResult.AddResult(objDocument.Sections.Item(secBreakIdx).PageSetup.TopMargin = 42.55F)
            objResult.AddResult(objDocument.Sections.Item(secBreakIdx).PageSetup.BottomMargin = 42.55F)

            objResult.AddResult(objDocument.Sections.Item(1).PageSetup.TopMargin <> 42.55F)
            objResult.AddResult(objDocument.Sections.Item(1).PageSetup.BottomMargin <> 42.55F)
        Catch ex As Exception
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
