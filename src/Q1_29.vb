Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_29
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ129")

    Public Sub New()
    End Sub


    ''' <summary>
    ''' Returns true when exactly two comments remain and the first comment anchored on the given
    ''' text is marked Done.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult

        logger.Info("QE01")

        Try
            Dim d As WD.Document = _Word.App.ActiveDocument
            ' Exactly two comments must remain. Only the one anchored on this exact text must be
            ' marked Done.
            result.AddResult(d.Comments.Count = 2)
            ' The Done check runs only if the count check passed. If no comment matches the text,
            ' nothing more is added.
            If result.IsRight Then
                For i As Integer = 1 To d.Comments.Count
                    If d.Comments(i).Scope.Text = "医療費控除額の算出方法" Then
                        result.AddResult(d.Comments(i).Done)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            logger.Warn("QE03")

            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
