' Inspects tracked revisions. Every deletion must remove one of two given strings and every
' insertion must add one of two others, and afterwards revision tracking must be switched off.
Imports Microsoft.Office.Interop

Public Class Q4_23
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ423")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            Dim cnt As Integer = doc.Revisions.Count
            If cnt > 0 Then
                For idx As Integer = 1 To cnt
                    Dim chg As Word.Revision = doc.Revisions(idx)
                    ' Deletions are checked on every revision, while insertions are checked only
                    ' as long as all results so far pass. Other revision types are skipped.
                    If chg.Type = Word.WdRevisionType.wdRevisionDelete Then
                        objRes.AddResult(chg.Range.Text = "トラベル" Or chg.Range.Text = "トラベル英会話")
                    End If
                    If objRes.IsRight And chg.Type = Word.WdRevisionType.wdRevisionInsert Then
                        objRes.AddResult(chg.Range.Text = "旅行" Or chg.Range.Text = "旅行英会話")
                    End If
                Next
            Else
                ' A document with no revisions fails outright.
                objRes.AddResult(False)
            End If
            If objRes.IsRight Then
                objRes.AddResult(doc.TrackRevisions = False)
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")

        Return objRes.IsRight
    End Function
End Class
