' Grades a three-column, four-row table in the active document. It checks the table's full text
' when the table has twelve cells, and the widths of its three columns. Each comparison feeds one
' clsResult; no tables, no table of that shape, or an exception each add a failing result.
Imports Microsoft.Office.Interop
Public Class Q2_20
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ220")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try

            With App.ActiveDocument

                If .Tables.Count >= 1 Then
                    '3列4行の表を探す
                    Dim iNum As Integer = 0
                    ' iNum is overwritten on each match, so the last table of that shape is
                    ' graded.
                    For i = 1 To .Tables.Count
                        If .Tables(i).Columns.Count = 3 And .Tables(i).Rows.Count = 4 Then
                            iNum = i
                        End If
                    Next


                    If iNum > 0 Then
                        ' The three widths sum to 31.8 + 49.55 + 388.35 = 469.7 points, and each
                        ' is compared with exact Single equality.
                        With .Tables(iNum)
                            ' If the table holds any other number of cells, the text check is
                            ' skipped while the widths are still checked.
                            If .Range.Cells.Count = 12 Then
                                ' Each cell ends in ChrW(13) followed by ChrW(7), and each row
                                ' adds one more such pair, matching how Word reports table text.
                                r.AddResult(.Range.Text = ("順位" & ChrW(13) + ChrW(7) + "場所" & ChrW(13) + ChrW(7) + "特徴" & ChrW(13) + ChrW(7) + ChrW(13) + ChrW(7) + "1位" & ChrW(13) + ChrW(7) + "パラオ" & ChrW(2) & ChrW(13) + ChrW(7) + "南国の海洋生物を楽しむならココ！世界中のダイバーが憧れるダイビングエリアです。" & ChrW(13) + ChrW(7) + ChrW(13) + ChrW(7) + "2位" & ChrW(13) + ChrW(7) + "ケアンズ" & ChrW(13) + ChrW(7) + "ケアンズ近郊のグレートバリアリーフでは、世界最大のサンゴ礁を楽しめます。" & ChrW(13) + ChrW(7) + ChrW(13) + ChrW(7) + "3位" & ChrW(13) + ChrW(7) + "サイパン" & ChrW(13) + ChrW(7) + "潜りやすいポイントが多くビギナーの方にオススメ！日本人も多いので安心です。" & ChrW(13) + ChrW(7) + ChrW(13) + ChrW(7)))
                            End If
                            'A-b 表の右端がページ幅より大きくならないように調整する
                            r.AddResult(.Columns(1).Width = 31.8F)
                            r.AddResult(.Columns(2).Width = 49.55F)
                            r.AddResult(.Columns(3).Width = 388.35F)

                        End With
                    Else
                        r.AddResult(False)
                    End If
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
