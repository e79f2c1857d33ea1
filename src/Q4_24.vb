' Checks a SmartArt graphic in the active document: its layout, size, quick style, position and
' node text. The first inline shape of SmartArt type is used, and its index sMart also serves as a
' found flag, since valid indexes start at 1. Missing inline shapes, a missing SmartArt or a
' missing anchor paragraph each record one failure.
Imports Microsoft.Office.Interop
Public Class Q4_24
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ424")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            Dim ps As Word.Paragraphs = doc.Paragraphs
            If doc.InlineShapes.Count <> 0 Then
                Dim sMart As Integer = 0
                For idx As Integer = 1 To doc.InlineShapes.Count
                    If doc.InlineShapes(idx).Type = Word.WdInlineShapeType.wdInlineShapeSmartArt Then
                        sMart = idx
                        Exit For
                    End If
                Next
                If sMart > 0 Then
                    objRes.AddResult(doc.InlineShapes(sMart).SmartArt.Layout.Category = "list")
                    objRes.AddResult(doc.InlineShapes(sMart).SmartArt.Layout.Name = "表型リスト")
                    ' Height and Width are compared as exact Single values, so a graphic that
                    ' differs by even a fraction of a point fails.
                    objRes.AddResult(doc.InlineShapes(sMart).Height = 119.05F)
                    objRes.AddResult(doc.InlineShapes(sMart).Width = 433.7F)
                    ' The quick style name is read from the first SmartArt inline shape.
                    objRes.AddResult(doc.InlineShapes(sMart).SmartArt.QuickStyle.Name = "シンプル")
                    Dim pEnd As Integer = 0
                    Dim pEndIdx As Integer = 0
                    For idx As Integer = 1 To ps.Count
                        ' The matched paragraph's End marks where the SmartArt must begin. pEnd
                        ' stays 0 when no paragraph matches, while a matched paragraph's End is
                        ' above 0 because its text includes the paragraph mark.
                        If clsOfficeQuest.CompStr(ps(idx).Range.Text, "ファシリティマネジメントを構成する活動には、施設や設備の管理と維持保全の2つがあります。" & vbCr) Then
                            pEnd = ps(idx).Range.End
                            pEndIdx = idx
                            Exit For

                        End If
                    Next
                    If pEnd > 0 Then
                        ' Equality means the SmartArt sits directly after that paragraph's mark,
                        ' with nothing in between.
                        objRes.AddResult(pEnd = doc.InlineShapes(sMart).Range.Start)

                        With doc.InlineShapes(sMart).SmartArt
                            ' The top node must have exactly two child nodes, and each child must
                            ' hold the given text in order.
                            objRes.AddResult(.Nodes(1).Nodes.Count = 2)
                            objRes.AddResult(.Nodes(1).TextFrame2.TextRange.Text = "ファシリティマネジメント")
                            objRes.AddResult(.Nodes(1).Nodes(1).TextFrame2.TextRange.Text = "施設や設備の管理")
                            objRes.AddResult(.Nodes(1).Nodes(2).TextFrame2.TextRange.Text = "施設や設備の維持保全")
                        End With
                    Else
                        objRes.AddResult(False)
                    End If

                Else
                    objRes.AddResult(False)
                End If

            Else
                objRes.AddResult(False)
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")

        Return objRes.IsRight
    End Function
End Class
