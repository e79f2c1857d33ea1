' Checks the page margins of the first two sections of the Word document, in points. Both sections
' need a 72-point top and a 53.85-point bottom margin. Section 1 needs 70.9-point side margins and
' section 2 narrower 53.85-point ones.
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_25
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ125")

    Public Sub New()
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult

        logger.Info("QE01")

        Try
            Dim d As WD.Document = _Word.App.ActiveDocument
            ' Margins are in points at 72 per inch, so 2.5 cm works out to 2.5 × 72 / 2.54 ≈ 70.87
            ' points, while the test compares exactly with 70.9.
            result.AddResult(d.Sections(1).PageSetup.TopMargin = 72) '2.54cm
            result.AddResult(d.Sections(1).PageSetup.BottomMargin = 53.85F) '1.9cm
            result.AddResult(d.Sections(1).PageSetup.LeftMargin = 70.9F) '2.5cm
            result.AddResult(d.Sections(1).PageSetup.RightMargin = 70.9F) '2.5cm

            ' A document with only one section makes Sections(2) throw, which records a failure.
            result.AddResult(d.Sections(2).PageSetup.TopMargin = 72) '2.54cm
            result.AddResult(d.Sections(2).PageSetup.BottomMargin = 53.85F) '1.9cm
            result.AddResult(d.Sections(2).PageSetup.LeftMargin = 53.85F) '1.9cm
            result.AddResult(d.Sections(2).PageSetup.RightMargin = 53.85F) '1.9cm
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight()
    End Function

End Class
