' Q5_05 checks the comments in the active document.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Runtime.InteropServices.Marshal

Public Class Q5_05
    Inherits Q5Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ505")

    Sub New()
        MyBase.New()

    End Sub



    ''' <summary>
    ''' 採点メソッド
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean

        Dim ret As New clsResult

        logger.Info("QE01")

        Try

            Dim ActiveDocument As Microsoft.Office.Interop.Word.Document = _Word.App.ActiveDocument


            Dim Comment As Microsoft.Office.Interop.Word.Comment
            ' Each comment adds three results: it must not be marked done, its text must match
            ' exactly, and the text it is anchored to must match exactly. The three results are
            ' added for every comment, not just the first.
            For Each Comment In ActiveDocument.Comments
                'チェックされていない
                ret.AddResult(Not Comment.Done)
                'コメントの内容「最新の結果は公表され次第、入力する。」を参照
                ret.AddResult(Comment.Range.Text = "最新の結果は公表され次第、入力する。")
                'コメントの入ったスコープ「今までのB-1 グランプリの開催結果は、
                '次のとおりである。」〈目的語〉を参照
                ret.AddResult(Comment.Scope.Text = "今までのB-1グランプリの開催結果は、次のとおりである。")
            Next
            ' The undo history is cleared only after every comment passes the checks without an
            ' exception. Clearing it discards the undo steps in the open document.
            ActiveDocument.UndoClear()

        Catch ex As Exception
            logger.Warn("QE03")
            ret.AddResult(False)

        End Try

        logger.Info("QE02")

        Return ret.IsRight
    End Function

End Class
