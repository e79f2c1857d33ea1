' Verifies the exact text of the first three tables in the active document, each holding one
' course description. Each table is compared only if all earlier checks passed; otherwise a
' failure is recorded in its place. With no tables at all, the mark fails at once.
Imports Microsoft.Office.Interop

Public Class Q4_21
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ421")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            If doc.Tables.Count >= 1 Then
                Dim tbl As Word.Table = doc.Tables(1)
                ' Each cell ends with vbCr plus Chr(7) and the row adds a further pair. This
                ' expects one row of two cells: the multi-paragraph description first, then a cell
                ' containing only a slash.
                objRes.AddResult(tbl.Range.Text = "★センスアップ・フォトテクニック★" & vbCr & "一眼レフカメラを買ったけど、今ひとつ使いこなせていないと感じている方や、もっとすてきな写真を撮りたいと感じている方のための講座です。撮影会を開いたり、撮影した写真を持ち寄ってみんなでディスカッションしたり、気軽に楽しくテクニックを学べます。" & vbCr & "開講期間：10月4日～12月20日" & vbCr & "曜日/時間：毎週日曜日　10：00～11：30" & vbCr & "受講料金：36,000円" & vbCr & Chr(7) & "/" & vbCr & Chr(7) & vbCr & Chr(7))


                ' This index is read without a count check. With fewer tables, Word raises an
                ' error and the Catch records False.
                Dim tbl2 As Word.Table = doc.Tables(2)
                If objRes.IsRight Then
                    ' Here the cell order is reversed: the slash cell comes first and the
                    ' description second.
                    objRes.AddResult(tbl2.Range.Text = "/" & vbCr & Chr(7) & "★プリザーブドフラワー★" & vbCr & "ヨーロッパで注目され、日本でも人気急上昇のプリザーブドフラワー。生花の水分を抜いたあと、オーガニックの色素を吸わせることで、生花のようなみずみずしさと柔らかな質感を数年保つことができる魔法のお花です。お友達へのプレゼント、ご自宅のテーブルアレンジメントなどにも最適です。" & vbCr & "開講期間：10月2日～12月18日" & vbCr & "曜日/時間：毎週金曜日　17：00～18：30" & vbCr & "受講料金：48,000円（材料費込み）" & vbCr & Chr(7) & vbCr & Chr(7))
                Else
                    objRes.AddResult(False)
                End If

                Dim tbl3 As Word.Table = doc.Tables(3)
                If objRes.IsRight Then
                    ' Three wordings of the third table are accepted. They differ only in the
                    ' phrase naming the conversation course inside the description.
                    objRes.AddResult(
                                    tbl3.Range.Text = "★ワンポイント旅行英会話★" & vbCr & "世界の共通言語である英語。旅行に行ったとき「もう少し英語が話せたら…」と思ったことはありませんか？世界50か国を旅した外国人講師が、すぐに使えるトラベル英会話をご紹介します。" & vbCr & "開講期間：10月8日～10月29日" & vbCr & "曜日/時間：毎週木曜日　14：00～15：00" & vbCr & "受講料金：10,000円" & vbCr & Chr(7) & "/" & vbCr & Chr(7) & vbCr & Chr(7) _
                                        OrElse tbl3.Range.Text = "★ワンポイント旅行英会話★" & vbCr & "世界の共通言語である英語。旅行に行ったとき「もう少し英語が話せたら…」と思ったことはありませんか？世界50か国を旅した外国人講師が、すぐに使える旅行英会話をご紹介します。" & vbCr & "開講期間：10月8日～10月29日" & vbCr & "曜日/時間：毎週木曜日　14：00～15：00" & vbCr & "受講料金：10,000円" & vbCr & Chr(7) & "/" & vbCr & Chr(7) & vbCr & Chr(7) _
                                        OrElse tbl3.Range.Text = "★ワンポイント旅行英会話★" & vbCr & "世界の共通言語である英語。旅行に行ったとき「もう少し英語が話せたら…」と思ったことはありませんか？世界50か国を旅した外国人講師が、すぐに使える旅行英会話トラベル英会話をご紹介します。" & vbCr & "開講期間：10月8日～10月29日" & vbCr & "曜日/時間：毎週木曜日　14：00～15：00" & vbCr & "受講料金：10,000円" & vbCr & Chr(7) & "/" & vbCr & Chr(7) & vbCr & Chr(7))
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
