' Grades comment removal: the active Word document passes only if no comments remain, and an
' exception during the check is logged and recorded as a failure.
Imports System.Windows.Forms
Imports log4net
Imports Microsoft.Office.Interop

Public Class Q2_06
    Inherits Q2Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ206")

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim document As Word.Document = _Word.App.ActiveDocument
            result.AddResult(document.Comments.Count = 0)
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
