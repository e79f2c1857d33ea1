' Grades a SmartArt diagram. It takes the first inline SmartArt and checks its layout category and
' name, height and quick style. It then requires the diagram to start right where a given
' paragraph ends, and compares the text of nine nodes in a two-level tree under one root. A
' missing shape or paragraph adds False through the nested Else branches, and a node index past
' the end raises an error that the Catch turns into False.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core

''' <summary>
''' Q3-32 解析クラス
''' </summary>
''' <remarks></remarks>
Public Class Q3_32
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ332")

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

            Dim ITEM As InlineShape
            Dim Graph As Microsoft.Office.Core.SmartArt

            '5.SmartArtが挿入されていること
            ' スマートアートのレイアウトの LayoutInfo 項目や種類を確認する（種類 横方向階層 / 分類 hierarchy）
            If WordDoc.InlineShapes.Count <> 0 Then
                Dim InsertShapeIndex As Integer = 0
                ' Only the first SmartArt shape counts; pictures and other inline shapes are
                ' skipped.
                For I As Integer = 1 To WordDoc.InlineShapes.Count
                    If WordDoc.InlineShapes.Item(I).Type = WdInlineShapeType.wdInlineShapeSmartArt Then
                        InsertShapeIndex = I
                        Exit For
                    End If
                Next
                If InsertShapeIndex > 0 Then

                    QuestResult.AddResult(WordDoc.InlineShapes.Item(InsertShapeIndex).SmartArt.Layout.Category = "hierarchy")
                    QuestResult.AddResult(WordDoc.InlineShapes.Item(InsertShapeIndex).SmartArt.Layout.Name = "横方向階層")
                    ' Height is compared exactly as a Single, so a height off by any fraction of a
                    ' point fails.
                    QuestResult.AddResult(WordDoc.InlineShapes.Item(InsertShapeIndex).Height = 422.35F)
                    ' ｽﾀｲﾙ 「光沢」 を適用していること。
                    QuestResult.AddResult(WordDoc.InlineShapes(InsertShapeIndex).SmartArt.QuickStyle.Name = "光沢")

                    ' 「次のように分類できます。」の段落終わりの位置にあること。 
                    Dim InsertParagraphIndex As Integer = 0
                    Dim InsertPosition As Integer = 0
                    For I As Integer = 1 To Paragraphs.Count
                        ' CompStr is given the whole expected paragraph text, and the first
                        ' paragraph that matches supplies the position.
                        If CompStr(Paragraphs.Item(I).Range.Text, _
                           "「知的財産権」とは、人の知的な創作活動によって生み出されたものを保護するために与えられた権利のことです。知的財産権は、次のように分類できます。") = True Then
                            InsertPosition = Paragraphs.Item(I).Range.End
                            InsertParagraphIndex = I
                            Exit For
                        End If
                    Next


                    If InsertPosition > 0 Then
                        ' A paragraph's Range.End lies past its paragraph mark, so the diagram
                        ' must open the next paragraph. For example, a paragraph spanning 100 to
                        ' 160 needs the shape's Range.Start to be 160.
                        QuestResult.AddResult(InsertPosition = WordDoc.InlineShapes.Item(InsertShapeIndex).Range.Start)

                        ITEM = WordDoc.InlineShapes.Item(InsertShapeIndex)
                        Graph = ITEM.SmartArt

                        ' The expected tree has the root 知的財産権. Its first child, 著作権, has two
                        ' children, and its second child, 産業財産権, has four, each in this order.
                        QuestResult.AddResult(Graph.Nodes.Item(1).TextFrame2.TextRange.Text = "知的財産権")
                        QuestResult.AddResult(Graph.Nodes.Item(1).Nodes.Item(1).TextFrame2.TextRange.Text = "著作権")
                        QuestResult.AddResult(Graph.Nodes.Item(1).Nodes.Item(2).TextFrame2.TextRange.Text = "産業財産権")
                        QuestResult.AddResult(Graph.Nodes.Item(1).Nodes.Item(1).Nodes.Item(1).TextFrame2.TextRange.Text = "著作者人格権")
                        QuestResult.AddResult(Graph.Nodes.Item(1).Nodes.Item(1).Nodes.Item(2).TextFrame2.TextRange.Text = "著作財産権")
                        QuestResult.AddResult(Graph.Nodes.Item(1).Nodes.Item(2).Nodes.Item(1).TextFrame2.TextRange.Text = "特許権")
                        QuestResult.AddResult(Graph.Nodes.Item(1).Nodes.Item(2).Nodes.Item(2).TextFrame2.TextRange.Text = "実用新案権")
                        QuestResult.AddResult(Graph.Nodes.Item(1).Nodes.Item(2).Nodes.Item(3).TextFrame2.TextRange.Text = "意匠権")
                        QuestResult.AddResult(Graph.Nodes.Item(1).Nodes.Item(2).Nodes.Item(4).TextFrame2.TextRange.Text = "商標権")
                    Else
                        QuestResult.AddResult(False)
                    End If
                Else
                    QuestResult.AddResult(False)
                End If
            Else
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
