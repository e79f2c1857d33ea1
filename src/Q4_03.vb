' Scores the bulleted-list autoformat quest and, after a quest run marked as a task, deletes the
' SymbolMRU registry value. Mark first requires Word's option for automatic bulleted lists to be
' on. Only then does it find the schedule line starting with 日時. That line and the two paragraphs
' after it must be bulleted list items indented 21 points with the list string ChrW(9827).
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' オートフォーマット，オートコレクトオプションを使用する
''' </summary>
Public Class Q4_03
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ403")

    ''' <summary>
    ''' クエスト終了後の処理（採点や評価のための処理）
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub AfterProject(isTask As Boolean)
        ' This is the opposite condition to Q4_02: here the value is removed only when isTask is
        ' true.
        If Not isTask Then
            Exit Sub
        End If

        DeleteRegValue(OfficeSymbolKey, "SymbolMRU")
    End Sub

    ''' <summary>
    ''' 確認処理
    ''' </summary>
    ''' <returns>確認結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean

        Dim res As New clsResult

        logger.Info("QE01")
        Try

            Dim activeDoc As Word.Document = App.ActiveDocument
            Dim paras As Word.Paragraphs = activeDoc.Paragraphs
            res.AddResult(App.Options.AutoFormatAsYouTypeApplyBulletedLists)
            Dim objParaNum As Integer = 0
            Dim maxParaNum As Integer = paras.Count
            If res.IsRight Then
                '行を特定
                For paraNum As Integer = 1 To maxParaNum
                    If CompStr(paras(paraNum).Range.Text, "日時" & vbTab & "2020年4月24日（金）14：00～16：30" + ChrW(13)) Then
                        objParaNum = paraNum
                        ' Only the first matching paragraph is used; objParaNum stays 0 when none
                        ' matches, which adds a failing result below.
                        Exit For
                    End If
                Next

                If objParaNum > 0 Then
                    res.AddResult(paras(objParaNum).LeftIndent = 21)
                    res.AddResult(paras(objParaNum).Range.ListFormat.ListType = Word.WdListType.wdListBullet)
                    res.AddResult(paras(objParaNum).Range.ListFormat.ListString = ChrW(9827))

                    ' If the matched paragraph is one of the last two, indexing past
                    ' Paragraphs.Count raises an error that the Catch turns into a failing result.
                    res.AddResult(paras(objParaNum + 1).LeftIndent = 21)
                    res.AddResult(paras(objParaNum + 1).Range.ListFormat.ListType = Word.WdListType.wdListBullet)
                    res.AddResult(paras(objParaNum + 1).Range.ListFormat.ListString = ChrW(9827))

                    res.AddResult(paras(objParaNum + 2).LeftIndent = 21)
                    res.AddResult(paras(objParaNum + 2).Range.ListFormat.ListType = Word.WdListType.wdListBullet)
                    res.AddResult(paras(objParaNum + 2).Range.ListFormat.ListString = ChrW(9827))
                Else
                    res.AddResult(False)
                End If
            End If


        Catch ex As Exception
            logger.Warn("QE03")
            res.AddResult(False)
        End Try

        logger.Info("QE02")
        Return res.IsRight
    End Function

End Class
