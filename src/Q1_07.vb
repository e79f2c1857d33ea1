' Grades a bibliography task: Mark requires exactly one source and checks its type, date,
' interviewee and interviewer. It then checks where the interviewee's name sits in the case-study
' paragraph. AfterProject clears the SymbolMRU registry value, but only when isTask is false.
Imports log4net
Imports Microsoft.Office.Interop

Public Class Q1_07
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ107")

    Public Overrides Sub AfterProject(isTask As Boolean)
        If isTask = True Then
            Return
        End If
        clsCommon.DeleteRegValue(MOS2019.clsMos.OfficeSymbolKey, "SymbolMRU")
    End Sub

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                'ソースが一つであること
                If .Bibliography.Sources.Count <> 1 Then
                    ' Returning here skips the QE02 log line and adds no result.
                    Return False
                End If
                Dim src As Word.Source = .Bibliography.Sources(1)
                r.AddResult(src.Field("SourceType") = "Interview")
                r.AddResult(src.Field("Year") = "2020")
                r.AddResult(src.Field("Month") = "6")
                r.AddResult(src.Field("Day") = "15")
                ' Field takes a path with the b: prefix into the source's data, here reaching the
                ' last-name element of the interviewee's person entry.
                r.AddResult(src.Field("Author//b:Interviewee//b:NameList//b:Person//b:Last") = "わかば警察署長")
                r.AddResult(src.Field("Author//b:Interviewer//b:NameList//b:Person//b:Last") = "危機管理課長")
                '「被害事例紹介」中にインタビュー（わかば警察署長）の制御記号があることを見る
                Dim paraCont As Integer = .Paragraphs.Count
                Dim iIndex As Integer = 0
                ' The loop does not stop at a match, so the last paragraph with this prefix wins;
                ' if none matches, iIndex stays 0.
                For index As Integer = 1 To paraCont
                    Dim paraText As String = .Paragraphs(index).Range.Text
                    If paraText.StartsWith("わかば市の被害事例紹介") Then
                        iIndex = index
                    End If
                Next
                ' The prefix わかば市の被害事例紹介 is 11 characters long (offsets 0 to 10), so offset 13
                ' means exactly two characters sit between the prefix and the name.
                r.AddResult(.Paragraphs(iIndex).Range.Text.IndexOf("わかば警察署長") = 13)

            End With
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
