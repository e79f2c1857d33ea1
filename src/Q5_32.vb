' Scores the page background: a fill colour from theme accent 4 with a 0.8 tint, a visible fill,
' and an exact RGB value.
Imports Microsoft.Office.Interop

Public Class Q5_32
    Inherits Q5Base
    Dim logger As log4net.ILog
    Sub New()
        MyBase.New()
        logger = log4net.LogManager.GetLogger("LQ532")
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim clsResult As New clsResult
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument.Background

                clsResult.AddResult(.Fill.ForeColor.ObjectThemeColor = Word.WdThemeColorIndex.wdThemeColorAccent4)
                clsResult.AddResult(.Fill.ForeColor.TintAndShade = 0.8F)
                ' -1 is the Office tri-state true value; all four checks are recorded even if one
                ' of them fails.
                clsResult.AddResult(.Fill.Visible = -1)
                clsResult.AddResult(.Fill.ForeColor.RGB = 13431551)
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            clsResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return clsResult.IsRight
    End Function
End Class
