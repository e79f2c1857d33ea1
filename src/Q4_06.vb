' Scores the watermark quest by looking at the shapes anchored in the first-page header of every
' section. A shape whose name contains PowerPlusWaterMarkObject adds a passing result. While every
' result so far passes, each shape also has to carry the alternative text 原本, the given fill
' colours and the font ＭＳ 明朝.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' 水鳥プラス挿入
''' </summary>
Public Class Q4_06
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ406")

    ''' <summary>
    ''' 確認処理
    ''' </summary>
    ''' <returns>確認結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean

        Dim res As New clsResult

        logger.Info("QE01")
        Try

            Dim activeDoc As Word.Document = App.ActiveDocument
            For Each section In activeDoc.Sections
                ' Only the first-page header is searched, so a watermark placed only in the
                ' primary header adds no result.
                Dim header = section.Headers(Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range
                For Each sh As Word.Shape In header.ShapeRange
                    Dim name As String = sh.Name
                    If InStr(name, "PowerPlusWaterMarkObject") > 0 Then
                        '透かし
                        res.AddResult(True)
                    End If
                    If res.IsRight Then
                        res.AddResult(sh.AlternativeText = "原本")
                        res.AddResult(sh.Fill.ForeColor.RGB = 192)
                        res.AddResult(sh.Fill.BackColor.RGB = &HFFFFFF)
                        res.AddResult(sh.TextEffect.FontName = "ＭＳ 明朝")
                    End If
                Next

            Next

        Catch ex As Exception
            logger.Warn("QE03")
            res.AddResult(False)
        End Try

        logger.Info("QE02")
        Return res.IsRight
    End Function

End Class
