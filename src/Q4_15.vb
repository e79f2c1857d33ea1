' Checks the wording of two specific paragraphs in the active Word document, finding each one by
' the text it must begin with. The second paragraph is searched for only when the first one
' passed, and a missing second paragraph is recorded as a failure.
Imports Microsoft.Office.Interop

Public Class Q4_15
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ415")
    Protected Overrides Function Mark() As Boolean

        Dim objRes As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            Dim ps As Word.Paragraphs = doc.Paragraphs
            Dim pcount As Integer = ps.Count
            For idx As Integer = 1 To pcount
                If ps(idx).Range.Text.StartsWith("館内は、アール・ヌーヴォーのガラス工芸を中心とした") Then
                    ' Slashes are removed before CompStr runs. The expected text ends with vbCr
                    ' because a paragraph's Range.Text includes its paragraph mark, and a single
                    ' ChrW(&H2005) character must appear directly before 氏.
                    objRes.AddResult(clsOfficeQuest.CompStr(ps(idx).Range.Text.Replace("/", ""), "館内は、アール・ヌーヴォーのガラス工芸を中心とした藤城正孝" & ChrW(&H2005) & "氏の美術コレクションが常設展示物として多数展示され、幻想的な雰囲気をかもしだしています。" & vbCr))
                    Exit For
                End If
            Next
            If objRes.IsRight Then
                Dim found As Boolean = False
                For idx As Integer = 1 To pcount
                    If ps(idx).Range.Text.StartsWith("また、館内工房におきまして、新進のガラス工芸作家") Then
                        objRes.AddResult(clsOfficeQuest.CompStr(ps(idx).Range.Text.Replace("/", ""), "また、館内工房におきまして、新進のガラス工芸作家、宮野里美" & ChrW(&H2005) & "氏によるステンドグラス教室が開催されています。" & vbCr))
                        found = True
                        Exit For
                    End If
                Next
                ' found separates a missing paragraph from a failed comparison, because the loop
                ' adds nothing when no paragraph matches.
                If Not found Then objRes.AddResult(False)
            Else
                objRes.AddResult(False)
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objRes.IsRight
    End Function
End Class
