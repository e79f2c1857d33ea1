' Grades the font and paragraph formatting of the open Word document, paragraph by paragraph, and
' prepares the Word view around the grading. Mark walks every paragraph. It first checks the font
' name, then sorts the paragraph by its leading text into the title, a section heading, a question
' line or body text. Each group has its own size, colour, alignment and line-spacing expectations,
' and every check feeds one clsResult whose IsRight is returned. BeforeProject and AfterProject
' act only when isTask is False, and both clear the SymbolMRU value under clsMos.OfficeSymbolKey.
Imports Microsoft.Office.Interop
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_19
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ119")

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Acts only when isTask is False; Q1_22 and Q1_24 gate the same view setup on True instead.
    ''' </summary>
    Public Overrides Sub BeforeProject(ByVal isTask As Boolean)
        If isTask Then Exit Sub
        Dim p As WD.TaskPane = _Word.App.TaskPanes(WD.WdTaskPanes.wdTaskPaneSelection)

        p.Visible = False
        _Word.App.ActiveWindow.View.Type = WD.WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = WD.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WD.WdRevisionsMarkup.wdRevisionsMarkupAll
        _Word.App.ActiveWindow.View.ShowInsertionsAndDeletions = True
        ' Deleting the value here and again in AfterProject leaves SymbolMRU absent on both sides
        ' of the run.
        clsCommon.DeleteRegValue(clsMos.OfficeSymbolKey, "SymbolMRU")
    End Sub

    Public Overrides Sub AfterProject(ByVal isTask As Boolean)
        If isTask Then Exit Sub

        clsCommon.DeleteRegValue(clsMos.OfficeSymbolKey, "SymbolMRU")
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

            ' Every paragraph adds at least one result, blank ones included, so a stray paragraph
            ' in the wrong font or size adds failing checks too.
            For p As Integer = 1 To intParas
                Dim str As String = ps(p).Range.Text
                If str.StartsWith("→野菜ビビンパ、") Then
                    ' Word reports an empty font name for a range with mixed fonts, so this one
                    ' paragraph also passes when part of it is set in another font; every other
                    ' paragraph must be entirely 游明朝.
                    result.AddResult(If(ps(p).Range.Font.Name = "游明朝" OrElse ps(p).Range.Font.Name = "", True, False))
                Else
                    result.AddResult(If(ps(p).Range.Font.Name = "游明朝", True, False))
                End If
                ' The title must be 26 pt and not bold (Bold 0). It must also be explicitly black
                ' rather than automatic, right-aligned, and at exactly 12 pt line spacing.
                If str.StartsWith("給食試食会のご報告") Then
                    result.AddResult(If(ps(p).Range.Font.Size = 26, True, False))
                    result.AddResult(If(ps(p).Range.Font.Bold = 0, True, False))
                    result.AddResult(If(ps(p).Range.Font.ColorIndex = WD.WdColorIndex.wdBlack, True, False))
                    result.AddResult(If(ps(p).Alignment = WD.WdParagraphAlignment.wdAlignParagraphRight, True, False))
                    result.AddResult(If(ps(p).LineSpacing = 12, True, False))
                    Continue For
                ElseIf str.StartsWith("■献立・給食について") OrElse str.StartsWith("■試食会について") OrElse str.StartsWith("■栄養教諭") Then
                    result.AddResult(If(ps(p).Range.Font.Bold = 0, True, False))
                    result.AddResult(If(ps(p).Range.Font.Size = 16, True, False))
                    result.AddResult(If(ps(p).Range.Font.ColorIndex = WD.WdColorIndex.wdAuto, True, False))
                    result.AddResult(If(ps(p).Alignment = WD.WdParagraphAlignment.wdAlignParagraphLeft, True, False))
                    result.AddResult(If(ps(p).LineSpacing = 13.8F, True, False))
                    Continue For
                ElseIf str.StartsWith("Q1食材の") OrElse str.StartsWith("Q2子どもたちが") OrElse str.StartsWith("Q3子どもたちに") OrElse str.StartsWith("Q4調味料はどの") OrElse str.StartsWith("Q5給食で使っている") Then
                    result.AddResult(If(ps(p).Range.Font.Bold = 0, True, False))
                    result.AddResult(If(ps(p).Range.Font.Size = 14, True, False))
                    result.AddResult(If(ps(p).Range.Font.ColorIndex = WD.WdColorIndex.wdAuto, True, False))
                    result.AddResult(If(ps(p).Alignment = WD.WdParagraphAlignment.wdAlignParagraphLeft, True, False))
                    result.AddResult(If(ps(p).LineSpacing = 13.8F, True, False))
                    Continue For
                Else
                    result.AddResult(If(ps(p).Range.Font.Size = 10, True, False))
                    result.AddResult(If(ps(p).LineSpacing = 13.8F, True, False))
                End If
            Next
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")

        Return result.IsRight()
    End Function

End Class
