' Scores the comment-reply quest: the first two comments must hold the expected texts and share
' one creator, and fewer than two comments fails at once. The document's undo history is cleared
' after the checks.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' コメントの編集，既存のコメントの書式を維持する
''' </summary>
Public Class Q4_07
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ407")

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
            If activeDoc.Comments.Count >= 2 Then
                '追加した校閲者は自分か？
                res.AddResult(activeDoc.Comments(1).Range.Text = "1社あたり１名のみ参加可能とします。")
                res.AddResult(activeDoc.Comments(2).Range.Text = "了解しました。")
                ' Matching Creator values show that the second comment was written under the same
                ' author name as the first.
                res.AddResult(activeDoc.Comments(1).Creator = activeDoc.Comments(2).Creator)
            Else
                res.AddResult(False)
            End If

            activeDoc.UndoClear()


        Catch ex As Exception
            logger.Warn("QE03")
            res.AddResult(False)
        End Try

        logger.Info("QE02")
        Return res.IsRight
    End Function

End Class
