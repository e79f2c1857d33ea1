' Grades the page background: Mark reads the document's background shape and records four fill
' checks, all of which run: theme colour Accent2, the tint/shade value, fill visibility and a
' fixed RGB value. Any exception adds a failing result.
Imports log4net
Imports Microsoft.Office.Interop

Public Class Q1_06
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ106")
    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            Dim shp As Word.Shape = _Word.App.ActiveDocument.Background
            r.AddResult(shp.Fill.ForeColor.ObjectThemeColor = Word.WdThemeColorIndex.wdThemeColorAccent2)
            ' This is an exact Single comparison, so the tint must equal 0.8F with no rounding.
            r.AddResult(shp.Fill.ForeColor.TintAndShade = 0.8F)
            '段で差し色として使用ではなく、背景のベタ塗りを想定している。 
            r.AddResult(shp.Fill.Visible = Microsoft.Office.Core.MsoTriState.msoTrue)
            r.AddResult(shp.Fill.ForeColor.RGB = &HD5E4FB)

        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
