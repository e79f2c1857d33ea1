Imports log4net
Imports Microsoft.Office.Interop

Public Class Q1_17
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ117")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                ' When the document has no table of contents, the mark fails at once. When it has
                ' one, its start is compared with the exact character offset 27, so any text added
                ' or removed before it changes the result.
                If .TablesOfContents.Count < 1 Then
                    r.AddResult(False)
                Else
                    ' Only the first table of contents is examined.
                    Dim toc As Word.TableOfContents = .TablesOfContents(1)
                    '「２　費用」段落に設定する
                    r.AddResult(toc.Range.Start = 27)
                    '目次にレベル２までが表示されている
                    r.AddResult(toc.LowerHeadingLevel = 2)
                    '目次にレベル１以上が表示されている
                    r.AddResult(toc.UpperHeadingLevel = 1)

                    '目次更新は省略
                    If toc.Range.Paragraphs.Count = 8 Then
                        ' The first seven paragraphs are checked in order, and each must begin
                        ' with its expected heading. For example, paragraph 5 must start with
                        ' "2．費用". The eighth paragraph is counted but its text is not checked.
                        r.AddResult(BeginWith(toc.Range.Paragraphs(1).Range.Text, "1．コース"))
                        r.AddResult(BeginWith(toc.Range.Paragraphs(2).Range.Text, "●基礎コース（全12回）"))
                        r.AddResult(BeginWith(toc.Range.Paragraphs(3).Range.Text, "●応用コース（全12回）"))
                        r.AddResult(BeginWith(toc.Range.Paragraphs(4).Range.Text, "●師範コース（全8回）"))
                        r.AddResult(BeginWith(toc.Range.Paragraphs(5).Range.Text, "2．費用"))
                        r.AddResult(BeginWith(toc.Range.Paragraphs(6).Range.Text, "3．スケジュール"))
                        r.AddResult(BeginWith(toc.Range.Paragraphs(7).Range.Text, "4．無料体験レッスン"))
                    Else
                        ' When the count is anything other than 8, one failure is recorded and no
                        ' entry text is compared.
                        r.AddResult(False)
                    End If
                End If
            End With

        Catch ex As Exception
            ' A failure while reading the table of contents, such as a COM error, is logged and
            ' recorded as a failed check instead of being thrown.
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
