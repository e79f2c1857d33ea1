' Checks that every comment in the active document is marked done, adding one result per comment.
' It then clears the document's undo history.
Imports Microsoft.Office.Interop
Public Class Q2_23
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ223")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try

            With App.ActiveDocument
                'D.  読み原稿　の　コメントが解決されている
                Dim comment As Word.Comment
                ' A document without comments adds no result here.
                For Each comment In .Comments
                    r.AddResult(comment.Done = True)
                Next

                .UndoClear()
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try

        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
