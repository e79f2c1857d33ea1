' Checks that the document contains no tables and that a lead paragraph is followed by six
' numbered paragraphs with exact wording. The lead paragraph is found by its full text, and the
' six items are then read from the paragraphs directly after it.
Imports Microsoft.Office.Interop
Public Class Q4_25
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ425")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            If doc.Tables.Count = 0 Then
                Dim ps As Word.Paragraphs = doc.Paragraphs
                Dim pidx As Integer = 0
                Dim pend As Integer = ps.Count
                For idx As Integer = 1 To pend
                    If clsOfficeQuest.CompStr(ps(idx).Range.Text, "ファシリティは重要な経営資源でもあるため、これらを適切に管理することにより、次のような効果が期待できます。" & vbCr) Then
                        pidx = idx
                        Exit For
                    End If
                Next

                ' The search loop adds no result, so the lead paragraph's match is recorded here,
                ' before the items.
                If pidx > 0 Then
                    objRes.AddResult(clsOfficeQuest.CompStr(ps(pidx).Range.Text, "ファシリティは重要な経営資源でもあるため、これらを適切に管理することにより、次のような効果が期待できます。" & vbCr))
                    ' Items are found by offset: if the lead is paragraph 5, items 1 to 6 must be
                    ' paragraphs 6 to 11. If fewer paragraphs follow, Word raises an error, which
                    ' the Catch records as False.
                    objRes.AddResult(clsOfficeQuest.CompStr(ps(pidx + 1).Range.Text, "1, 施設や設備の運営コストを可視化し、コストの最適化を促進する。" & vbCr))
                    objRes.AddResult(clsOfficeQuest.CompStr(ps(pidx + 2).Range.Text, "2, 施設や設備の戦略的活用に向けた意思決定を支援する。" & vbCr))
                    objRes.AddResult(clsOfficeQuest.CompStr(ps(pidx + 3).Range.Text, "3, 常に最適な環境のもとでITサービスを提供し、顧客満足度を高める。" & vbCr))
                    objRes.AddResult(clsOfficeQuest.CompStr(ps(pidx + 4).Range.Text, "4, 施設や設備にかかわるトラブルに速やかに対応する。" & vbCr))
                    objRes.AddResult(clsOfficeQuest.CompStr(ps(pidx + 5).Range.Text, "5, セキュリティレベルや事業継続性が向上する。" & vbCr))
                    objRes.AddResult(clsOfficeQuest.CompStr(ps(pidx + 6).Range.Text, "6, 電力量や排熱量を抑え、環境負荷を低減する。" & vbCr))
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
