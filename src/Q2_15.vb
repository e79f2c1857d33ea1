' Checks the text of the active document's third table against a fixed schedule listing. The
' table's Range.Text and the expected string go to clsOfficeQuest.IsInnerStr, whose Boolean
' becomes the only result. A document without tables, or any exception, adds a failing result
' instead.
Imports Microsoft.Office.Interop
Public Class Q2_15
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ215")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try
            With App.ActiveDocument
                If .Tables.Count >= 1 Then

                    ' Only a count of at least one table is tested, so with one or two tables
                    ' Tables(3) raises an error and the Catch records a failure.
                    With .Tables(3)
                        ' The expected text holds thirteen records of six fields: month, day,
                        ' weekday, time, event name and remarks, with the remarks sometimes empty.
                        ' Each field ends in ChrW(13), and each record closes with ChrW(7), with
                        ' the next record starting after another ChrW(13).
                        r.AddResult(clsOfficeQuest.IsInnerStr(.Range.Text, "4" + ChrW(13) + "6" + ChrW(13) + "月" + ChrW(13) + "14:00～" + ChrW(13) + "入学式準備" + ChrW(13) + ChrW(13) + ChrW(7) + ChrW(13) + "4" + ChrW(13) + "7" + ChrW(13) + "火" + ChrW(13) + "～14:00" + ChrW(13) + "入学式" + ChrW(13) + ChrW(13) + ChrW(7) + ChrW(13) + "5" + ChrW(13) + "10" + ChrW(13) + "日" + ChrW(13) + "全日" + ChrW(13) + "市民体育祭バレーボールの部" + ChrW(13) + "もみじ市体育課" + ChrW(13) + ChrW(7) + ChrW(13) + "5" + ChrW(13) + "24" + ChrW(13) + "日" + ChrW(13) + "全日" + ChrW(13) + "もみじ町内会運動会" + ChrW(13) + "もみじ市体育課" + ChrW(13) + ChrW(7) + ChrW(13) + "6" + ChrW(13) + "5" + ChrW(13) + "金" + ChrW(13) + "17:00～" + ChrW(13) + "地域交流祭" + ChrW(13) + "街づくり推進会" + ChrW(13) + ChrW(7) + ChrW(13) + "6" + ChrW(13) + "6" + ChrW(13) + "土" + ChrW(13) + "～18:00" + ChrW(13) + "地域交流祭" + ChrW(13) + "街づくり推進会" + ChrW(13) + ChrW(7) + ChrW(13) + "6" + ChrW(13) + "27" + ChrW(13) + "土" + ChrW(13) + "全日" + ChrW(13) + "PTAバレーボール大会" + ChrW(13) + ChrW(13) + ChrW(7) + ChrW(13) + "10" + ChrW(13) + "23" + ChrW(13) + "金" + ChrW(13) + "13:00～" + ChrW(13) + "もみじ中学校体育祭準備" + ChrW(13) + ChrW(13) + ChrW(7) + ChrW(13) + "10" + ChrW(13) + "24" + ChrW(13) + "土" + ChrW(13) + "全日" + ChrW(13) + "もみじ中学校体育祭" + ChrW(13) + ChrW(13) + ChrW(7) + ChrW(13) + "10" + ChrW(13) + "25" + ChrW(13) + "日" + ChrW(13) + "全日" + ChrW(13) + "もみじ中学校体育祭予備日" + ChrW(13) + ChrW(13) + ChrW(7) + ChrW(13) + "10" + ChrW(13) + "31" + ChrW(13) + "土" + ChrW(13) + "全日" + ChrW(13) + "もみじ中学校体育祭予備日" + ChrW(13) + ChrW(13) + ChrW(7) + ChrW(13) + "11" + ChrW(13) + "12" + ChrW(13) + "木" + ChrW(13) + "16:00～" + ChrW(13) + "もみじ中学校音楽祭準備" + ChrW(13) + ChrW(13) + ChrW(7) + ChrW(13) + "11" + ChrW(13) + "13" + ChrW(13) + "金" + ChrW(13) + "～18:00" + ChrW(13) + "もみじ中学校音楽祭" + ChrW(13) + ChrW(13) + ChrW(7)))

                    End With
                Else
                    r.AddResult(False)
                End If
            End With

        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try

        logger.Info("QE02")
        Return r.IsRight
    End Function


End Class
