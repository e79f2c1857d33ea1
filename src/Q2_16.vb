' Checks the whole body text of the active document: one string must be absent and another
' present, and both tests combine into one result. Any exception adds a failure.
Imports Microsoft.Office.Interop
Public Class Q2_16
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ216")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try

            With App.ActiveDocument

                'B ことりが削除されていて、かつ、たかなしが残っている
                Dim deletedText As String = "ことり"
                Dim keptText As String = "たかなし"
                ' Both searches always run, since And does not short-circuit.
                r.AddResult(.Range().Text.IndexOf(deletedText) = -1 And .Range().Text.IndexOf(keptText) > 0)

            End With
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try


        logger.Info("QE02")
        Return r.IsRight
    End Function


End Class
