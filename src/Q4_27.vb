' Grades the table of contents in the active Word document. At least one table of contents must
' exist, and only the first is inspected for right-aligned page numbers, heading levels 1 to 3 and
' dotted tab leaders. When that table has 12 paragraphs and the document has one section, each of
' its first eleven entries is compared with its expected text and page number. Every paragraph of
' the document is then scanned for a given body sentence. Each check goes into one clsResult,
' whose IsRight becomes the mark, and any exception adds False instead.
Option Explicit On

Imports Microsoft.Office.Interop
Imports log4net
Imports Microsoft.Office.Core

Public Class Q4_27
    Inherits Q4Base

    Private logger As ILog = LogManager.GetLogger("LQ427")

    ''' <summary>
    ''' The markers QE01 and QE02 bracket every run, and QE02 is still logged after an exception has
    ''' been caught.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        Dim objDoc As Word.Document
        Dim objToc As Word.TableOfContents
        Dim objSections As Word.Sections
        Dim objParagraphs As Word.Paragraphs
        Dim intPara As Integer
        Dim intCnt As Integer

        logger.Info("QE01")

        Try
            objDoc = _Word.App.ActiveDocument

            ' Only item 1 is examined, even when the document holds several tables of contents.
            If objDoc.TablesOfContents.Count >= 1 Then

                '目次
                objToc = objDoc.TablesOfContents.Item(1)

                'ページ番号を右揃え
                result.AddResult(objToc.RightAlignPageNumbers)

                '見出しスタイル　最下位=3
                result.AddResult(objToc.LowerHeadingLevel = 3)

                '見出しスタイル　最上位＝1
                result.AddResult(objToc.UpperHeadingLevel = 1)

                'タブリーダー　...
                result.AddResult(objToc.TabLeader = Word.WdTabLeader.wdTabLeaderDots)

                objSections = objDoc.Sections

                '目次段落数　12
                'セクション数　1
                If objToc.Range.Paragraphs.Count = 12 And objSections.Count = 1 Then
                    ' The count condition makes sure items 1 to 11 exist. Each expected string
                    ' joins the entry text, a tab and the page number, so the page number is
                    ' checked along with the text.
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(1).Range.Text, "1．ファシリティマネジメントの目的と考え方" & vbTab & "2"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(2).Range.Text, "2．施設や設備の管理" & vbTab & "3"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(3).Range.Text, "（1）耐震耐火設備" & vbTab & "3"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(4).Range.Text, "●UPS" & vbTab & "3"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(5).Range.Text, "●サージ防護プロテクトの付いたOAタップやモデム" & vbTab & "3"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(6).Range.Text, "●自家発電装置" & vbTab & "4"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(7).Range.Text, "●耐震・免震装置" & vbTab & "4"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(8).Range.Text, "（2）セキュリティ対策" & vbTab & "4"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(9).Range.Text, "●セキュリティワイヤ" & vbTab & "4"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(10).Range.Text, "●入退室管理" & vbTab & "4"))
                    result.AddResult(clsOfficeQuest.BeginWith(objToc.Range.Paragraphs.Item(11).Range.Text, "3．施設や設備の維持保全" & vbTab & "5"))

                Else
                    ' This single False takes the place of all eleven entry checks.
                    result.AddResult(False)
                End If

                objParagraphs = objDoc.Paragraphs
                intPara = objParagraphs.Count

                '目次が先頭ページに挿入されるので、すべてのセクションが挿入した目次によって区切れているか空白があれば1ページ目が空白になることを確認
                For intCnt = 1 To intPara
                    ' The loop never exits early, so each matching paragraph adds its own False.
                    If objParagraphs.Item(intCnt).Range.Text.StartsWith("多種多様なIT機器が市場に出回り電力消費量が問題視される中で、") Then
                        result.AddResult(False)
                    End If
                Next

            Else
                result.AddResult(False)
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")

        Return result.IsRight

    End Function

End Class
