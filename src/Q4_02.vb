' Scores the autoformat quest by requiring a one-character first-line indent on a run of body
' paragraphs. After a quest run that is not a task, it clears a symbol history value from the
' registry.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' オートフォーマット，オートコレクトオプションを使用する
''' </summary>
Public Class Q4_02
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ402")

    ''' <summary>
    ''' クエスト終了後の処理（採点や評価のための処理）
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub AfterProject(isTask As Boolean)
        ' With isTask true nothing is deleted; only the other case removes the SymbolMRU value
        ' under OfficeSymbolKey.
        If isTask Then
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
            Dim paraIndexStart As Integer = 0
            Dim paraIndexEnd As Integer = paras.Count
            Dim isBeforText As Boolean = False
            Dim isAfterText As Boolean = False
            For i As Integer = 1 To paraIndexEnd
                Dim text As String = paras(i).Range.Text
                If text.StartsWith("近年、テレワークを導入する企業") Or
                   text.StartsWith("しかし、実際にテレワークを導入するにあたり、") Or
                   text.StartsWith("そのような背景を踏まえ、") Then
                    '初文確認
                    isBeforText = True
                End If
                ' Checking starts at the first paragraph that begins with any of the three
                ' openings and stops after the paragraph ending with the closing sentence. That
                ' closing paragraph is itself checked, because the end flag is set after the
                ' check. Example: paragraphs A, B (opening), C, D (closing), E give checks for B,
                ' C and D only.
                If isBeforText And Not isAfterText Then
                    res.AddResult(paras(i).CharacterUnitFirstLineIndent = 1)
                End If

                If text.EndsWith("ぜひお気軽にお申し込みください。" + ChrW(13)) Then
                    isAfterText = True
                End If
            Next


        Catch ex As Exception
            logger.Warn("QE03")
            res.AddResult(False)
        End Try

        logger.Info("QE02")
        Return res.IsRight
    End Function

End Class
