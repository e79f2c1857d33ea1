' Checks that one answer paragraph of the Word document reads exactly as a target sentence,
' including the 🍚 character. BeforeProject and AfterProject run only when isTask is True. They
' reset the view to print layout with all revisions shown, and they clear the SymbolMRU value
' under clsMos.OfficeSymbolKey. Mark stops at the first paragraph beginning with →野菜ビビンパ、 and
' compares its whole text.
Imports Microsoft.Office.Interop
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_22
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ122")

    Public Sub New()
    End Sub

    Public Overrides Sub BeforeProject(ByVal isTask As Boolean)
        ' Opposite gate to Q1_19: the setup runs only when isTask is True.
        If Not isTask Then Exit Sub
        Dim p As WD.TaskPane = _Word.App.TaskPanes(WD.WdTaskPanes.wdTaskPaneSelection)

        p.Visible = False
        _Word.App.ActiveWindow.View.Type = WD.WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = WD.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WD.WdRevisionsMarkup.wdRevisionsMarkupAll
        _Word.App.ActiveWindow.View.ShowInsertionsAndDeletions = True
        clsCommon.DeleteRegValue(clsMos.OfficeSymbolKey, "SymbolMRU")
    End Sub

    Public Overrides Sub AfterProject(ByVal isTask As Boolean)
        If Not isTask Then Exit Sub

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

            For p As Integer = 1 To intParas
                ' If no paragraph starts this way, the loop adds no result at all.
                If ps(p).Range.Text.StartsWith("→野菜ビビンパ、") Then
                    ' A paragraph's Range.Text ends with its paragraph mark, hence the trailing
                    ' vbCr; any extra or missing character, even a space, fails the comparison.
                    result.AddResult(If(ps(p).Range.Text = "→野菜ビビンパ、きつねっこごはん、たけのこごはんなどの混ぜご飯🍚が人気です。" & vbCr, True, False))
                    Exit For
                End If
            Next
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight
    End Function

End Class
