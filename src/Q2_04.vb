' Grades the section layout of the active Word document, which should have two sections. The first
' section must end at the citation paragraph or with a page break, and the second must start with
' the heading. The page setup of section 2 is checked only when that boundary test sets lNo;
' otherwise section 1 must still be portrait A4. Each check goes into clsResult, and any exception
' is logged and recorded as a failure.
Imports System.Windows.Forms
Imports log4net
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Public Class Q2_04
    Inherits Q2Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ204")

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try

            Dim document As Document = _Word.App.ActiveDocument

            Dim bResult As Boolean = False
            Dim lNo As Integer = 0
            Dim doc As Document = _Word.App.ActiveDocument
            Dim x As Word.Paragraphs
            x = _Word.App.ActiveDocument.Paragraphs
            result.AddResult((doc.Sections.Count = 2))
            If (doc.Sections.Count > 0) Then
                ' Section text ends with vbCr and vbFormFeed, so this accepts either the citation
                ' paragraph directly before the break or a bare page-break character.
                If (doc.Sections(1).Range.Text.EndsWith("[佐藤一郎, 2019]" & vbCr & vbFormFeed) = True OrElse doc.Sections(1).Range.Text.EndsWith(vbFormFeed) = True) Then
                    ' lNo becomes 2 only when both boundary tests pass, and every later page-setup
                    ' check depends on it.
                    If (doc.Sections(2).Range.Text.StartsWith("掃除の裏ワザ") = True OrElse doc.Sections(2).Range.Text.StartsWith("" & vbCr & "") = True) Then
                        lNo = 2
                    End If
                    Dim lSection As Integer = 0

                    ' Takes the first paragraph that CompStr matches against the citation, which
                    ' must be paragraph 17; lSection stays 0 if no paragraph matches.
                    For i As Integer = 1 To x.Count
                        If clsOfficeQuest.CompStr(x.Item(i).Range.Text, "[佐藤一郎, 2019]") = True Then
                            lSection = i
                            Exit For
                        End If
                    Next
                    result.AddResult((lSection = 17))
                Else

                    result.AddResult(False)

                End If
            Else
                result.AddResult(False)
            End If
            If lNo > 1 Then
                bResult = True
                ' With lNo = 2 this reads the second-to-last paragraph of section 1, which must
                ' contain no form feed.
                result.AddResult(doc.Sections(lNo - 1).Range.Paragraphs(doc.Sections(lNo - 1).Range.Paragraphs.Count - 1).Range.Text.IndexOf(vbFormFeed) <= -1)
                result.AddResult((doc.Sections(lNo).PageSetup.SectionStart = Word.WdSectionStart.wdSectionNewPage))
                result.AddResult((doc.Sections(lNo).PageSetup.Orientation = Word.WdOrientation.wdOrientLandscape))
                result.AddResult((doc.Sections(lNo).PageSetup.PaperSize = Word.WdPaperSize.wdPaperCustom))
                ' Each page size accepts either of two close point values, so the height may be
                ' 283.5 or 283.45 and the width 419.6 or 419.55.
                result.AddResult((doc.Sections(lNo).PageSetup.PageHeight = 283.5F OrElse doc.Sections(lNo).PageSetup.PageHeight = 283.45F))
                result.AddResult((doc.Sections(lNo).PageSetup.PageWidth = 419.6F OrElse doc.Sections(lNo).PageSetup.PageWidth = 419.55F))
                result.AddResult((doc.Sections(lNo).PageSetup.TopMargin = 14.2F))
                result.AddResult((doc.Sections(lNo).PageSetup.BottomMargin = 14.2F))
                result.AddResult((doc.Sections(lNo).PageSetup.LeftMargin = 14.2F))
                result.AddResult((doc.Sections(lNo).PageSetup.RightMargin = 14.2F))
            Else
                result.AddResult((doc.Sections(1).PageSetup.Orientation = Word.WdOrientation.wdOrientPortrait))
                result.AddResult((doc.Sections(1).PageSetup.PaperSize = Word.WdPaperSize.wdPaperA4))
            End If
            ' bResult is set only on the lNo path, so this check also fails whenever the
            ' section-boundary test failed.
            result.AddResult((bResult And 2 <= document.Sections.Count))

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function

End Class
