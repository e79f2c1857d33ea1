' Checks that no tracked revisions remain in the Word document and that three opening paragraphs
' have the expected lengths. It also checks that four Q&A answers are blue, that the document XML
' holds no deleted text and that change tracking is off. Mark anchors on the title paragraph and
' the Q&A heading and checks paragraphs at fixed offsets from each. The paragraph checks and the
' XML parse run only while result.IsRight still holds, so an earlier failure skips them.
' BeforeProject, active only when isTask is True, sets print layout with all markup shown.
Imports System.Xml
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_24
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ124")

    Public Sub New()
    End Sub

    Public Overrides Sub BeforeProject(ByVal isTask As Boolean)
        If Not isTask Then Exit Sub
        Dim p As WD.TaskPane = _Word.App.TaskPanes(WD.WdTaskPanes.wdTaskPaneSelection)

        p.Visible = False
        _Word.App.ActiveWindow.View.Type = WD.WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = WD.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WD.WdRevisionsMarkup.wdRevisionsMarkupAll
        _Word.App.ActiveWindow.View.ShowInsertionsAndDeletions = True
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult

        logger.Info("QE01")

        Try
            Dim d As WD.Document = _Word.App.ActiveDocument
            ' Any remaining insertion or deletion fails here and skips every paragraph and XML
            ' check below.
            result.AddResult(d.Revisions.Count = 0)
            If result.IsRight Then
                Dim ps As WD.Paragraphs
                Dim intParas As Integer
                ps = d.Paragraphs
                intParas = ps.Count
                ' Both anchors stay 0 if their text is absent, so the offsets below then count
                ' from the first paragraph of the document.
                Dim start1 As Integer = 0
                Dim start2 As Integer = 0
                For p As Integer = 1 To intParas
                    Dim str As String = ps(p).Range.Text
                    If str.StartsWith("給食試食会のご報告") Then
                        start1 = p
                        Exit For
                    End If
                Next
                For p As Integer = 1 To intParas
                    Dim str As String = ps(p).Range.Text
                    If str.StartsWith("■栄養教諭　田中先生とのQ&A■") Then
                        start2 = p
                        Exit For
                    End If
                Next
                If ps(start1 + 1).Range.Text.StartsWith("初秋の候、皆様におかれまして") Then
                    ' Length counts UTF-16 characters including the closing paragraph mark, so 73
                    ' means 72 visible characters plus vbCr. The prefix picks the paragraph, and
                    ' the length tests the rest of its text.
                    result.AddResult(ps(start1 + 1).Range.Text.Length = 73)
                Else
                    result.AddResult(False)
                End If
                If ps(start1 + 2).Range.Text.StartsWith("さて、去る9月30日（水）に多目的室にて") Then
                    result.AddResult(ps(start1 + 2).Range.Text.Length = 254)
                Else
                    result.AddResult(False)
                End If
                If ps(start1 + 3).Range.Text.StartsWith("当日の献立「野菜ビビンパ」「鶏肉団子スープ」") Then
                    result.AddResult(ps(start1 + 3).Range.Text.Length = 129)
                Else
                    result.AddResult(False)
                End If
                ' The answers sit at offsets 2, 5, 8 and 14 from the Q&A heading, and each must be
                ' wdBlue as a whole range.
                If ps(start2 + 2).Range.Text.StartsWith("→野菜、果物、肉類は国産で新鮮なものを購入しています。") Then
                    result.AddResult(If(ps(start2 + 2).Range.Font.ColorIndex = WD.WdColorIndex.wdBlue, True, False))
                Else
                    result.AddResult(False)
                End If
                If ps(start2 + 5).Range.Text.StartsWith("→食材の組み合わせや調理時間など工夫して") Then
                    result.AddResult(If(ps(start2 + 5).Range.Font.ColorIndex = WD.WdColorIndex.wdBlue, True, False))
                Else
                    result.AddResult(False)
                End If
                If ps(start2 + 8).Range.Text.StartsWith("→野菜ビビンパ、きつねっこごはん、") Then
                    result.AddResult(If(ps(start2 + 8).Range.Font.ColorIndex = WD.WdColorIndex.wdBlue, True, False))
                Else
                    result.AddResult(False)
                End If
                If ps(start2 + 14).Range.Text.StartsWith("→食器はすべて強化磁器となっており、") Then
                    result.AddResult(If(ps(start2 + 14).Range.Font.ColorIndex = WD.WdColorIndex.wdBlue, True, False))
                Else
                    result.AddResult(False)
                End If

            End If

            If result.IsRight Then

                Dim xd As New XmlDocument
                Dim nm As XmlNamespaceManager
                Dim nt As XmlNameTable = xd.NameTable
                nm = New XmlNamespaceManager(nt)
                ' The w prefix in the XPath below resolves only if clsXml.AddNamespace registers
                ' it on nm; an unregistered prefix makes SelectNodes throw, which the Catch turns
                ' into a failure.
                clsXml.AddNamespace(nm)
                ' WordOpenXML serialises the whole document as XML, so any tracked deletion still
                ' stored in it appears as a w:delText element.
                xd.LoadXml(d.WordOpenXML)
                Dim c As Boolean = False
                Dim nodes As XmlNodeList = xd.SelectNodes("//w:delText", nm)
                If nodes.Count = 0 Then
                    c = True
                Else
                    c = False
                End If
                result.AddResult(c)
            End If

            ' Checked regardless of the earlier gates, so tracking still switched on adds a
            ' failing check even when the other checks passed.
            result.AddResult(d.TrackRevisions = False)
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight()
    End Function

End Class
