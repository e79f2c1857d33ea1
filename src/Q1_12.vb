Imports log4net

Public Class Q1_12
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ112")


    Protected Overrides Function Mark() As Boolean

        ' Each check below appends one Boolean to r, and the method returns r.IsRight; the two
        ' comments are read by 1-based index.
        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                'コメントを削除する　　初期作成数が２だから
                If .Comments.Count >= 2 Then
                    '成果物の独自コメントはいずれも削除
                    r.AddResult(.Comments(1).Range.Text = "配布用の設置場所リストを用意してください。")
                    r.AddResult(.Comments(2).Range.Text = "当日持参します。")
                    ' Both comments must have the same Creator value.
                    r.AddResult(.Comments(1).Creator = .Comments(2).Creator)
                Else
                    r.AddResult(False)
                End If
                '元に戻す履歴をクリアする
                .UndoClear()
            End With
        Catch ex As Exception
            ' A failure while reading the comments, such as a COM error, is logged and recorded as
            ' a failed check instead of being thrown.
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
