''' <summary>
''' Grades cell padding in the active document's first table. For a fixed set of cells, it compares
''' top and bottom padding with 1.4 points and feeds each comparison to a clsResult, whose IsRight
''' becomes the mark. A missing table, or any exception while the table is read, adds a failing
''' result instead. log4net records entry, exit and the exception case.
''' </summary>
Public Class Q2_13
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ213")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try
            With App.ActiveDocument

                If .Tables.Count >= 1 Then
                    ' Range.Cells numbers the table's cells in one sequence, so indices 1, 5, 9 …
                    ' 37 and then 43 reach eleven cells and add 22 results. An index past the last
                    ' cell raises an error, which lands in the Catch. The comparisons are exact
                    ' Single equality.
                    With .Tables(1)

                        ' テーブル内の行間が1.4
                        r.AddResult(.Range.Cells(1).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(1).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(5).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(5).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(9).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(9).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(13).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(13).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(17).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(17).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(21).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(21).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(25).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(25).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(29).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(29).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(33).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(33).BottomPadding = 1.4F)
                        r.AddResult(.Range.Cells(37).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(37).BottomPadding = 1.4F)

                        r.AddResult(.Range.Cells(43).TopPadding = 1.4F)
                        r.AddResult(.Range.Cells(43).BottomPadding = 1.4F)


                    End With

                Else
                    ' With no table at all, this single False result stands for the whole check.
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
