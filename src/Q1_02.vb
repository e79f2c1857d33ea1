' Grades the active document by requiring that it contain no tables and that the first paragraph
' beginning with a fixed heading text start directly with that text rather than with a tab.
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Net.Mime.MediaTypeNames
Imports log4net

Public Class Q1_02
    Inherits Q1Base

    Private logger As ILog = LogManager.GetLogger("LQ102")

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument

            If doc.Tables.Count = 0 Then
                '段落に分けたタブ　設定が入る
                Dim flag As Boolean = False
                Dim paragraphs As Word.Paragraphs = doc.Paragraphs
                ' Both branches exit the loop, so only the first paragraph that starts with the
                ' heading, with or without a tab in front, decides the result; if none does, flag
                ' stays False and the grade fails.
                For Each para As Word.Paragraph In paragraphs
                    If para.Range.Text.ToString.StartsWith(vbTab & "ごはんがすすむ！") Then
                        flag = False
                        Exit For
                    End If
                    If para.Range.Text.ToString.StartsWith("ごはんがすすむ！") Then
                        flag = True
                        Exit For
                    End If
                Next
                result.AddResult(flag)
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
