' Scores the page setup of the first section and keeps Q5Base's close handling by calling it
' directly.
Imports Microsoft.Office.Interop

Public Class Q5_31
    Inherits Q5Base
    Dim logger As log4net.ILog
    Sub New()
        MyBase.New()
        logger = log4net.LogManager.GetLogger("LQ531")
    End Sub

    Public Overrides Sub BeforeClose()
        MyBase.BeforeClose()

    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim clsResult As New clsResult
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                With .Sections(1)
                End With
                With .Sections(1).PageSetup
                    ' Width and height each accept either of two point values, and the paper size
                    ' must also report A4.
                    clsResult.AddResult(.PageWidth = 595.3F OrElse .PageWidth = 595.35F)
                    clsResult.AddResult(.PageHeight = 842.0F OrElse .PageHeight = 841.9F)
                    clsResult.AddResult(.PaperSize = Word.WdPaperSize.wdPaperA4)
                End With
            End With

        Catch ex As Exception
            logger.Warn("QE03")
            ' Any failure while reading the document logs QE03 and adds a failed check.
            clsResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return clsResult.IsRight
    End Function
End Class
