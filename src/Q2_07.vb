' Prepares and grades a Word task about a phone-number line and a symbol. BeforeProject sets up
' the window with print layout, a hidden navigation pane, simple revision markup in right-margin
' balloons, and fixed author-mark options. Mark finds the paragraph that holds the number. Only if
' the text checks pass does it parse the document's WordOpenXML to inspect symbol elements.
Imports System.Windows.Forms
Imports log4net
Imports Microsoft.Office.Interop
Public Class Q2_07
    Inherits Q2Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ207")

    Public Overrides Sub BeforeProject(isTask As Boolean)
        ' isTask is not used here; the same view and option settings are applied in every mode.
        Dim navPane As Word.TaskPane = _Word.App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
        navPane.Visible = False
        _Word.App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        ' Wordの作成者名 前半
        _Word.App.Options.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
        ' Wordの作成者名 背景色
        _Word.App.Options.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
        ' Wordの作成者名 後半
        _Word.App.Options.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
        ' 変更履歴とコメント
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        ' The final revisions view shows the document as if all tracked changes were accepted.
        _Word.App.ActiveWindow.View.RevisionsFilter.View = Word.WdRevisionsView.wdRevisionsViewFinal
        ' コメントも印刷する
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            Dim st As String = "045-XXX-XXXX"
            Dim p1 As Integer = 0
            Dim x As Word.Paragraphs
            x = doc.Paragraphs
            Dim p2 As Integer = x.Count
            ' The loop has no Exit For, so p1 ends at the last paragraph that contains the number.
            For i As Integer = 1 To p2
                If x.Item(i).Range.Text.IndexOf(st) <> -1 Then
                    p1 = i
                End If
            Next
            If p1 > 0 Then
                ' IndexOf = 0 means the paragraph text begins with "("; if it doesn't, this branch
                ' adds no result.
                If x.Item(p1).Range.Text.IndexOf("(") = 0 Then
                    result.AddResult(True)
                End If
            Else
                result.AddResult(False)
            End If

            ' The XML checks run only when IsRight already holds for the results recorded so far.
            If result.IsRight Then

                Dim omlDoc As New Xml.XmlDocument()
                ' With no resolver, loading the document XML resolves no external references.
                omlDoc.XmlResolver = Nothing
                Dim omlNametable = omlDoc.NameTable
                Dim omlNsmgr As New Xml.XmlNamespaceManager(omlNametable)
                clsXml.AddNamespace(omlNsmgr)
                ' WordOpenXML returns the whole document as one flat XML string; the w prefix in
                ' the queries relies on the namespaces that clsXml.AddNamespace registered on the
                ' manager.
                omlDoc.LoadXml(doc.WordOpenXML)

                Dim Result1 As Boolean = False
                Dim xmlNodeList As Xml.XmlNodeList = omlDoc.SelectNodes("//w:sym", omlNsmgr)

                ' Exactly one w:sym element may exist anywhere in the document, and its font and
                ' char attributes must equal the expected strings.
                result.AddResult(xmlNodeList.Count = 1)
                If xmlNodeList.Item(0).Attributes("w:font").Value = "Wingdings" _
                AndAlso xmlNodeList.Item(0).Attributes("w:char").Value = "F028" Then
                    result.AddResult(True)
                Else
                    result.AddResult(False)
                End If

            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
