' Grades a question by requiring every comment in the active document to be marked done, with one
' result recorded per comment.
Imports Microsoft.Office.Interop.Word
Imports log4net

Public Class Q3_04
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ304")
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult()
        logger.Info("QE01")
        Try
            Dim objDocument As Document = _Word.App.ActiveDocument
            For Each objComment As Comment In objDocument.Comments
                objResult.AddResult(objComment.Done)
            Next
            ' Clears the document's undo list; this is reached only when every comment was read
            ' without error.
            objDocument.UndoClear()
        Catch ex As Exception
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
