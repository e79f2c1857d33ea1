' Grades the bibliography of the active Word document. The document must hold exactly two sources,
' and each listed field of the second source is compared with a fixed expected string, giving one
' recorded check per field. The method returns whatever IsRight reports for those checks, and any
' COM or lookup error is logged and recorded as a failed check.
Imports System.Windows.Forms
Imports log4net
Imports Microsoft.Office.Interop

Public Class Q2_02
    Inherits Q2Base

    Private logger As ILog = LogManager.GetLogger("LQ202")

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            ' With any other source count the method returns False at once and skips the closing
            ' log entry.
            If doc.Bibliography.Sources.Count <> 2 Then
                Return False
            End If
            Dim s As Word.Source = doc.Bibliography.Sources.Item(2)
            result.AddResult(s.Field("Year") = "2020")
            result.AddResult(s.Field("Title") = "家族でお掃除はじめよう")
            result.AddResult(s.Field("SourceType") = "ArticleInAPeriodical")
            result.AddResult(s.Field("Author/b:Author/b:NameList/b:Person/b:Last") = "鈴木花子")
            result.AddResult(s.Field("Month") = "12")
            result.AddResult(s.Field("Day") = "15")
            result.AddResult(s.Field("PeriodicalTitle") = "毎朝新聞")
            result.AddResult(s.Field("Pages") = "13")
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function

End Class
