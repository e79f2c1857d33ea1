' Checks that Word's AutoFormat-as-you-type bullet option is enabled. Only then does it check that
' the document has exactly nine list paragraphs, each showing the same bullet character.
Imports Microsoft.Office.Interop

Public Class Q4_19
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ419")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            Dim ps As Word.ListParagraphs = doc.ListParagraphs
            Dim pcount As Integer = ps.Count
            ' This reads an application-wide option, not a property of the document, so it
            ' reflects the settings of the running Word instance.
            objRes.AddResult(_Word.App.Options.AutoFormatAsYouTypeApplyBulletedLists)
            If objRes.IsRight Then
                ' Any count other than nine fails without inspecting the bullets.
                If pcount = 9 Then
                    For idx As Integer = 1 To pcount
                        objRes.AddResult(ps(idx).Range.ListFormat.ListString = ChrW(&HF075))
                    Next

                Else
                    objRes.AddResult(False)
                End If
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objRes.IsRight
    End Function
End Class
