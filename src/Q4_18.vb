' Checks that the active document's main range contains no hyperlinks and that its text still
' includes the given notice sentence. The two checks are recorded independently.
Imports Microsoft.Office.Interop

Public Class Q4_18
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ418")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            objRes.AddResult(doc.Range.Hyperlinks.Count = 0)
            objRes.AddResult(doc.Range.Text.Contains("特別企画展スケジュールは、別ページをご覧ください。"))
        Catch ex As Exception
            logger.Warn("QE03")
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objRes.IsRight
    End Function
End Class
