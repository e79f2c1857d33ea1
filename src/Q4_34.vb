' Grades the active document by requiring exactly two endnotes. It adds that one comparison, or
' False on any exception, to the clsResult, whose IsRight is returned.
Option Explicit On

Imports Microsoft.Office.Interop
Imports log4net
Imports Microsoft.Office.Core

Public Class Q4_34
    Inherits Q4Base

    Private logger As ILog = LogManager.GetLogger("LQ434")

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        Dim objDoc As Word.Document

        logger.Info("QE01")

        Try
            objDoc = _Word.App.ActiveDocument
            result.AddResult(objDoc.Endnotes.Count = 2)

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")

        Return result.IsRight

    End Function

End Class
