' Scores the advanced-search quest by requiring zero points of space before each paragraph that
' starts with the lunch notice.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' 詳細検索設定の使用
''' </summary>
Public Class Q4_10
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ410")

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
            Dim paraIndexEnd As Integer = paras.Count
            For paraIndex As Integer = 1 To paraIndexEnd
                Dim text As String = paras(paraIndex).Range.Text
                ' Every matching paragraph adds its own result, so duplicates must all pass; when
                ' no paragraph matches, no result is added and the outcome depends on how
                ' clsResult treats an empty set.
                If text.StartsWith("※昼食は各自でご用意願います。") Then
                    res.AddResult(paras(paraIndex).SpaceBefore = 0)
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
