' Grades bullet formatting under two headings. Mark first adds the
' AutoFormatAsYouTypeApplyBulletedLists option value as a result. Only if that holds does it check
' the 会場 line, the three paragraphs after it and the 申込方法 paragraph, each for a 21-point left
' indent, a bullet list type and ◙ as the list string. AfterProject clears the SymbolMRU registry
' value when isTask is true.
Imports log4net
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

Public Class Q1_10
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ110")

    Public Overrides Sub AfterProject(isTask As Boolean)
        If isTask = False Then
            Return
        End If
        clsCommon.DeleteRegValue(MOS2019.clsMos.OfficeSymbolKey, "SymbolMRU")

    End Sub

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                With .Paragraphs
                    '1）「オートフォーマット中に自動的にリストを作成する」機能がOFFである
                    r.AddResult(_Word.App.Options.AutoFormatAsYouTypeApplyBulletedLists)
                    '2）「会場」と「申込方法」の項目以下にこの段落設定（左インデント／ぶら下げ／番号を付けない／先頭文字変更）が適用された箇条書きがある。　

                    Dim index1 As Integer = 0
                    Dim index2 As Integer = 0
                    Dim paraCont As Integer = .Count
                    If r.IsRight Then
                        For i As Integer = 1 To paraCont
                            ' The text must include the tab and the trailing paragraph mark
                            ' exactly as written here; Exit For keeps the first matching
                            ' paragraph.
                            If CompStr(.Item(i).Range.Text, "会　　場" & vbTab & "わかば市文化会館　3階　会議室A" & vbCr) Then
                                index1 = i
                                Exit For
                            End If
                        Next
                        If index1 > 0 Then
                            ' Paragraphs index1 through index1 + 3 must all carry the same three
                            ' settings. If fewer than three paragraphs follow, any error from Item
                            ' ends in the Catch with a failing result.
                            r.AddResult(.Item(index1).LeftIndent = 21)
                            r.AddResult(.Item(index1).Range.ListFormat.ListType = Word.WdListType.wdListBullet)
                            r.AddResult(.Item(index1).Range.ListFormat.ListString = "◙")
                            '２つめ
                            r.AddResult(.Item(index1 + 1).LeftIndent = 21)
                            r.AddResult(.Item(index1 + 1).Range.ListFormat.ListType = Word.WdListType.wdListBullet)
                            r.AddResult(.Item(index1 + 1).Range.ListFormat.ListString = "◙")
                            '箇条書きでひとつ
                            r.AddResult(.Item(index1 + 2).LeftIndent = 21)
                            r.AddResult(.Item(index1 + 2).Range.ListFormat.ListType = Word.WdListType.wdListBullet)
                            r.AddResult(.Item(index1 + 2).Range.ListFormat.ListString = "◙")
                            '２つめ
                            r.AddResult(.Item(index1 + 3).LeftIndent = 21)
                            r.AddResult(.Item(index1 + 3).Range.ListFormat.ListType = Word.WdListType.wdListBullet)
                            r.AddResult(.Item(index1 + 3).Range.ListFormat.ListString = "◙")
                        Else
                            r.AddResult(False)
                        End If
                    End If

                    If r.IsRight Then
                        For i As Integer = 1 To paraCont
                            ' Only the heading paragraph itself, matched together with its
                            ' paragraph mark, is checked below, not the paragraphs after it.
                            If CompStr(.Item(i).Range.Text, "申込方法" & vbCr) Then
                                index2 = i
                                Exit For
                            End If
                        Next
                        If index1 > 0 Then
                            r.AddResult(.Item(index2).LeftIndent = 21)
                            r.AddResult(.Item(index2).Range.ListFormat.ListType = Word.WdListType.wdListBullet)
                            r.AddResult(.Item(index2).Range.ListFormat.ListString = "◙")
                        End If

                    End If

                End With
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
