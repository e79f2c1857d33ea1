' Grades a table of contents. It needs a paragraph matched by CompStr against "内容" and at least
' one TOC. It then checks the first TOC's page-number alignment, heading levels, tab leader, exact
' start position and entry texts, plus the fonts of the 目次 1 to 3 styles. Each check is added to a
' clsResult whose IsRight is returned, and any failing Word call is caught and adds False.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core

''' <summary>
''' Q3-30 解析クラス
''' </summary>
''' <remarks></remarks>
Public Class Q3_30
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ330")

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' 問題採点処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean
        Dim QuestResult As New clsResult


        ' 問題採点開始
        logger.Info("QE01")
        Try
            Dim WordDoc As Document = _Word.App.ActiveDocument

            Dim Paragraphs As Paragraphs = WordDoc.Paragraphs
            Dim ParagraphsMax As Integer = Paragraphs.Count
            Dim InsertParagraphIndex As Integer = 0
            ' The loop stops at the first matching paragraph. The index only serves as a gate
            ' below and is never used as a position.
            For I As Integer = 1 To ParagraphsMax
                If CompStr(Paragraphs(I).Range.Text, "内容") = True Then
                    InsertParagraphIndex = I
                    Exit For
                End If
            Next

            ' And evaluates both sides. If either condition fails, a single False is added and no
            ' TOC check runs.
            If WordDoc.TablesOfContents.Count >= 1 And InsertParagraphIndex > 0 Then

                ' Only the first table of contents is checked; the collection is 1-based.
                Dim TOC As TableOfContents = WordDoc.TablesOfContents.Item(1)

                '「ページ番号を右揃えにする」が設定されていること。
                QuestResult.AddResult(TOC.RightAlignPageNumbers = True)

                ' 目次 1-3 のスタイルを確認する
                For Each stl As Word.Style In _Word.App.ActiveDocument.Styles
                    ' NameLocal is the style name in Word's UI language, so these cases match only
                    ' where the names are Japanese. A style that isn't found adds no result rather
                    ' than a False. Each matched style adds four results: automatic color, Bold 0,
                    ' Italic 0 and a size of exactly 10.5 points.
                    Select Case stl.NameLocal
                        Case "目次 1"
                            ' すべての段落が自動で色が設定されていること
                            QuestResult.AddResult(stl.Font.Color = WdColor.wdColorAutomatic)
                            ' 太字ではないこと
                            QuestResult.AddResult(stl.Font.Bold = 0)
                            ' 斜体ではないこと
                            QuestResult.AddResult(stl.Font.Italic = 0)
                            ' フォントサイズが 10.5 であること
                            QuestResult.AddResult(stl.Font.Size = 10.5F)
                        Case "目次 2"
                            ' すべての段落が自動で色が設定されていること
                            QuestResult.AddResult(stl.Font.Color = WdColor.wdColorAutomatic)
                            ' 太字ではないこと
                            QuestResult.AddResult(stl.Font.Bold = 0)
                            ' 斜体ではないこと
                            QuestResult.AddResult(stl.Font.Italic = 0)
                            ' フォントサイズが 10.5 であること
                            QuestResult.AddResult(stl.Font.Size = 10.5F)
                        Case "目次 3"
                            ' すべての段落が自動で色が設定されていること
                            QuestResult.AddResult(stl.Font.Color = WdColor.wdColorAutomatic)
                            ' 太字ではないこと
                            QuestResult.AddResult(stl.Font.Bold = 0)
                            ' 斜体ではないこと
                            QuestResult.AddResult(stl.Font.Italic = 0)
                            ' フォントサイズが 10.5 であること
                            QuestResult.AddResult(stl.Font.Size = 10.5F)
                    End Select
                Next

                ' 目次の開始位置  75
                QuestResult.AddResult(TOC.Range.Start = 75)


                ' 見出しレベル下限  3
                QuestResult.AddResult(TOC.LowerHeadingLevel = 3)
                ' 見出しレベル上限  1
                QuestResult.AddResult(TOC.UpperHeadingLevel = 1)
                ' 線種     ........................
                QuestResult.AddResult(TOC.TabLeader = WdTabLeader.wdTabLeaderDots)

                ' コンテンツが存在すること。
                If TOC.Range.Paragraphs.Count <> 8 Then
                    ' Any entry count other than 8 adds one False. With exactly 8, the first seven
                    ' paragraphs are compared by their opening text and the eighth is not checked.
                    QuestResult.AddResult(False)
                Else
                    ' Each entry must begin with its heading followed by its page number as
                    ' written here; the second entry, for example, needs 著作権 with page 3.
                    QuestResult.AddResult(BeginWith(TOC.Range.Paragraphs(1).Range.Text, "1.知的財産権  2"))
                    QuestResult.AddResult(BeginWith(TOC.Range.Paragraphs(2).Range.Text, "2.著作権  3"))
                    QuestResult.AddResult(BeginWith(TOC.Range.Paragraphs(3).Range.Text, "（1）著作者人格権  3"))
                    QuestResult.AddResult(BeginWith(TOC.Range.Paragraphs(4).Range.Text, "（2）著作財産権  3"))
                    QuestResult.AddResult(BeginWith(TOC.Range.Paragraphs(5).Range.Text, "3.産業財産権  4"))
                    QuestResult.AddResult(BeginWith(TOC.Range.Paragraphs(6).Range.Text, "（1）特許権  4"))
                    QuestResult.AddResult(BeginWith(TOC.Range.Paragraphs(7).Range.Text, "（2）その他の産業財産権  4"))
                End If
            Else

                ' Reached when the document has no TOC or no paragraph matching 内容.
                QuestResult.AddResult(False)
            End If

        Catch ex As Exception
            ' 問題ないがエラーになった場合
            ' 不正解にする場合
            logger.Warn("QE03")
            QuestResult.AddResult(False)

        End Try
        ' 問題採点終了
        logger.Info("QE02")

        ' 解析結果を返す
        Return QuestResult.IsRight

    End Function


End Class
