' Grades a SmartArt graphic in the active document. The first inline shape of SmartArt type must
' have the expected layout category and name, a height of 63 points and the expected quick style.
' The graphic must then start exactly where the paragraph matching the given heading ends, and its
' first three nodes must carry the expected texts. A missing shape, SmartArt or heading adds
' False, and so does any exception.
Option Explicit On

Imports Microsoft.Office.Interop
Imports log4net
Imports Microsoft.Office.Core

Public Class Q4_30
    Inherits Q4Base

    Private logger As ILog = LogManager.GetLogger("LQ430")

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        Dim objDoc As Word.Document
        Dim objPara As Word.Paragraph
        Dim objParas As Word.Paragraphs
        Dim intSmartart As Integer
        Dim intPara As Integer
        Dim intParaPos As Integer
        Dim objSmartArt As SmartArt
        Dim objShape As Word.InlineShape

        logger.Info("QE01")

        Try
            objDoc = _Word.App.ActiveDocument
            objParas = objDoc.Paragraphs

            '文書にSmartArt挿入
            If objDoc.InlineShapes.Count = 0 Then
                result.AddResult(False)
            Else

                '--------------------
                'SmartArt
                '    ・プロセス　「基本ステップ」
                '    ・SmartArtスタイル　シンプル
                '    ・高さ　63pt
                '--------------------
                intSmartart = 0
                ' The loop stops at the first SmartArt and passes over other inline shapes;
                ' intSmartart stays 0 when no shape has that type.
                For intPara = 1 To objDoc.InlineShapes.Count
                    If objDoc.InlineShapes.Item(intPara).Type = Word.WdInlineShapeType.wdInlineShapeSmartArt Then
                        intSmartart = intPara
                        Exit For
                    End If
                Next

                If intSmartart > 0 Then

                    result.AddResult(objDoc.InlineShapes.Item(intSmartart).SmartArt.Layout.Category = "process")
                    result.AddResult(objDoc.InlineShapes.Item(intSmartart).SmartArt.Layout.Name = "基本ステップ")
                    ' Height is compared exactly with 63, so a value of 63.05 points fails.
                    result.AddResult(objDoc.InlineShapes.Item(intSmartart).Height = 63)
                    result.AddResult(objDoc.InlineShapes.Item(intSmartart).SmartArt.QuickStyle.Name = "シンプル")

                    '--------------------
                    '「ご予約の流れ」段落の直後にSmartArtがあるか
                    '--------------------
                    intParaPos = 0
                    intPara = 0
                    Dim cntPara As Integer
                    ' intPara is reused here as the heading's paragraph index. The loop stops at
                    ' the first paragraph that CompStr matches against the heading text plus a
                    ' paragraph mark.
                    For cntPara = 1 To objParas.Count
                        If clsOfficeQuest.CompStr(objParas.Item(cntPara).Range.Text, "ご予約の流れ" & vbCr) = True Then
                            intParaPos = objParas.Item(cntPara).Range.End
                            intPara = cntPara
                            Exit For
                        End If
                    Next

                    If intParaPos > 0 Then

                        ' A paragraph's Range.End lies just after its mark, so equality means the
                        ' SmartArt opens the next paragraph. For example, if the heading ends at
                        ' 120, the shape must start at 120.
                        result.AddResult(intParaPos = objDoc.InlineShapes.Item(intSmartart).Range.Start)

                        objShape = objDoc.InlineShapes.Item(intSmartart)

                        objSmartArt = objShape.SmartArt
                        ' Nodes are read by position, so the order of the three steps matters as
                        ' well as their text.
                        result.AddResult(objSmartArt.Nodes.Item(1).TextFrame2.TextRange.Text = "予約申込書に記入して送付")
                        result.AddResult(objSmartArt.Nodes.Item(2).TextFrame2.TextRange.Text = "予約センターから電話確認")
                        result.AddResult(objSmartArt.Nodes.Item(3).TextFrame2.TextRange.Text = "予約完了")

                    Else
                        result.AddResult(False)
                    End If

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
