' Grades a table of contents in the active document. Using the first table of contents, Mark
' checks for right-aligned page numbers, heading levels 1 to 3, dot leaders and a fixed start
' position, and that paragraph 6 begins with 目次. It also scans the styles named 目次 1, 目次 2 and 目次
' 3 and requires automatic colour, no bold or italic, and 10.5 pt text. Checks are added without
' stopping at the first failure. A document with no table of contents yields one failed check.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
''' <summary>
''' 操作対象のWordVBAオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class Q2_30
    Inherits Q2Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ230")

    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult
        Dim objDoc As Document
        Dim objTocs As TableOfContents
        Dim objStyle As Style

        logger.Info("QE01")
        Try
            objDoc = _Word.App.ActiveDocument
            If objDoc.TablesOfContents.Count >= 1 Then
                objTocs = objDoc.TablesOfContents.Item(1)
                objResult.AddResult(objTocs.RightAlignPageNumbers)
                ' Styles are matched by NameLocal, so if Word's local names differ, none of these
                ' cases match and no style checks are added.
                For Each objStyle In _Word.App.ActiveDocument.Styles
                    Select Case objStyle.NameLocal
                        Case "目次 1"
                            objResult.AddResult(objStyle.Font.Color = WdColor.wdColorAutomatic)
                            ' 0 is Word's false value here, so True (-1) or a mixed-format value
                            ' fails.
                            objResult.AddResult(objStyle.Font.Bold = 0)
                            objResult.AddResult(objStyle.Font.Italic = 0)
                            objResult.AddResult(objStyle.Font.Size = 10.5)
                        Case "目次 2"
                            objResult.AddResult(objStyle.Font.Color = WdColor.wdColorAutomatic)
                            objResult.AddResult(objStyle.Font.Bold = 0)
                            objResult.AddResult(objStyle.Font.Italic = 0)
                            objResult.AddResult(objStyle.Font.Size = 10.5)
                        Case "目次 3"
                            objResult.AddResult(objStyle.Font.Color = WdColor.wdColorAutomatic)
                            objResult.AddResult(objStyle.Font.Bold = 0)
                            objResult.AddResult(objStyle.Font.Italic = 0)
                            objResult.AddResult(objStyle.Font.Size = 10.5)
                    End Select
                Next
                ' Start is a character offset into the document, so any text added or removed
                ' before the table of contents changes it.
                objResult.AddResult(objTocs.Range.Start = 90)
                objResult.AddResult(objTocs.LowerHeadingLevel = 3)
                objResult.AddResult(objTocs.UpperHeadingLevel = 1)
                objResult.AddResult(objTocs.TabLeader = WdTabLeader.wdTabLeaderDots)
                objResult.AddResult(objDoc.Paragraphs.Item(6).Range.Text.StartsWith("目次"))
            Else
                objResult.AddResult(False)
            End If
        Catch ex As Exception
            'ドキュメントを操作できない
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
