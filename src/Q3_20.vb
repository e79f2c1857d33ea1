''' <summary>
''' Grades comments: every comment in the document adds three results. Each comment must still be
''' open rather than resolved, must carry the expected text, and must be anchored on the section
''' heading, with or without its leading mark. A document without comments adds no result, and the
''' undo history is cleared once the loop finishes.
''' </summary>
Public Class Q3_20
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ320")
#End Region
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument

            Dim cmt As Microsoft.Office.Interop.Word.Comment
            For Each cmt In doc.Comments
                result.AddResult(cmt.Done = False)
                result.AddResult(cmt.Range.Text = "保護者説明会の実施を検討してください。")
                ' Scope is the span the comment is attached to, so anchoring it on more or less
                ' than the heading text fails this check.
                result.AddResult(cmt.Scope.Text = "■申し込みについて" Or cmt.Scope.Text = "申し込みについて")
            Next
            ' 設問対象範囲以外に作成されてしまった場合、その要素の存在検出ができない
            ' クエストチェックを格納しておくと文書内の個数を確認できるため、要素の消失を確認できるが、
            ' 新規に作成された要素の場所は検出不可

            doc.UndoClear()

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
