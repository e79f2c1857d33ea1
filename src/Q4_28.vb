' Grades the active Word document by requiring exactly one comment whose text equals a fixed
' sentence. No comments, several comments or an exception while reading them each add False to the
' result, whose IsRight is returned.
Option Explicit On

Imports Microsoft.Office.Interop
Imports log4net
Imports Microsoft.Office.Core

Public Class Q4_28
    Inherits Q4Base

    Private logger As ILog = LogManager.GetLogger("LQ428")

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        Dim objDoc As Word.Document

        logger.Info("QE01")

        Try
            objDoc = _Word.App.ActiveDocument

            If objDoc.Comments.Count = 1 Then

                'コメント文字列
                result.AddResult(objDoc.Comments.Item(1).Range.Text = "多要素認証も紹介する予定です。")

            Else
                result.AddResult(False)
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")

        Return result.IsRight

    End Function
End Class
