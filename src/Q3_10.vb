' Grades a 4-column, 8-row course table on three counts. These are its full text, its position
' between a lead paragraph and the "●留学準備コース" heading, and its preferred width setting. Only the
' last table of that size in the document is graded. A document with no tables, or with no table
' of that size, fails outright.
Imports log4net
Imports Microsoft.Office.Interop.Word

Public Class Q3_10
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ310")
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult()
        logger.Info("QE01")
        Try
            Dim objDocument As Document = _Word.App.ActiveDocument
            If objDocument.Tables.Count >= 1 Then
                Dim tbIdx = 0
                ' Later matches overwrite tbIdx, so when tables 1 and 3 are both 4x8, table 3 is
                ' graded.
                For iCnt As Integer = 1 To objDocument.Tables.Count
                    If (objDocument.Tables(iCnt).Columns.Count = 4 And objDocument.Tables(iCnt).Rows.Count = 8) Then
                        tbIdx = iCnt
                    End If
                Next

                If tbIdx > 0 Then
                    Dim objTable As Table = objDocument.Tables(tbIdx)
                    objResult.AddResult(objTable.Columns.Count = 4)
                    objResult.AddResult(objTable.Rows.Count = 8)
                    ' 4 columns by 8 rows gives 32 cells. Merged or split cells change this count,
                    ' and then no text result is added.
                    If objTable.Range.Cells.Count = 32 Then
                        ' Range.Text ends each cell with Chr(13) & Chr(7) and adds one more such
                        ' pair at the end of each row. A row of cells a, b, c, d therefore reads a
                        ' CR BEL b CR BEL c CR BEL d CR BEL CR BEL. The alternatives accept the
                        ' course names with or without "®" after TOEIC, and each must match the
                        ' header row plus seven course rows exactly.
                        objResult.AddResult(objTable.Range.Text = "コースNo." & Chr(13) & Chr(7) & "コース名" & Chr(13) & Chr(7) & "回数" & Chr(13) & Chr(7) & "受講料" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-001" & Chr(13) & Chr(7) & "TOEIC600" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-002" & Chr(13) & Chr(7) & "TOEIC800" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-003" & Chr(13) & Chr(7) & "英検2級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-004" & Chr(13) & Chr(7) & "英検準1級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-005" & Chr(13) & Chr(7) & "英検1級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-006" & Chr(13) & Chr(7) & "TOEIC総合" & Chr(13) & Chr(7) & "30分×20回（チケット制）" & Chr(13) & Chr(7) & "100,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-007" & Chr(13) & Chr(7) & "英検総合" & Chr(13) & Chr(7) & "30分×20回（チケット制）" & Chr(13) & Chr(7) & "100,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) Or objTable.Range.Text = "コースNo." & Chr(13) & Chr(7) & "コース名" & Chr(13) & Chr(7) & "回数" & Chr(13) & Chr(7) & "受講料" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-001" & Chr(13) & Chr(7) & "TOEIC®600" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-002" & Chr(13) & Chr(7) & "TOEIC®800" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-003" & Chr(13) & Chr(7) & "英検2級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-004" & Chr(13) & Chr(7) & "英検準1級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-005" & Chr(13) & Chr(7) & "英検1級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-006" & Chr(13) & Chr(7) & "TOEIC®総合" & Chr(13) & Chr(7) & "30分×20回（チケット制）" & Chr(13) & Chr(7) & "100,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-007" & Chr(13) & Chr(7) & "英検総合" & Chr(13) & Chr(7) & "30分×20回（チケット制）" & Chr(13) & Chr(7) & "100,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) Or objTable.Range.Text = "コースNo." & Chr(13) & Chr(7) & "コース名" & Chr(13) & Chr(7) & "回数" & Chr(13) & Chr(7) & "受講料" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-001" & Chr(13) & Chr(7) & "TOEIC®600" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-002" & Chr(13) & Chr(7) & "TOEIC®800" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-003" & Chr(13) & Chr(7) & "英検2級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-004" & Chr(13) & Chr(7) & "英検準1級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-005" & Chr(13) & Chr(7) & "英検1級" & Chr(13) & Chr(7) & "40分×月4回（月謝制）" & Chr(13) & Chr(7) & "21,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-006" & Chr(13) & Chr(7) & "TOEIC®総合" & Chr(13) & Chr(7) & "30分×20回（チケット制）" & Chr(13) & Chr(7) & "100,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7) & "C2020-007" & Chr(13) & Chr(7) & "英検総合" & Chr(13) & Chr(7) & "30分×20回（チケット制）" & Chr(13) & Chr(7) & "100,000円（税別）" & Chr(13) & Chr(7) & Chr(13) & Chr(7))
                    End If

                    ' IndexOf gives a character offset into the whole document text. That offset
                    ' is compared below with the table's Range.Start and Range.End character
                    ' positions.
                    Dim idxTextTable1 As Integer = objDocument.Range.Text.IndexOf("TOEICのスコアアップ、英検の合格を目指し、個人のレベルに合わせた勉強方法を提案します。リスニング、スピーキング、リーディング、ライティングの各スキルを総合的に養成します。")
                    Dim idxTextTable2 As Integer = objDocument.Range.Text.IndexOf("●留学準備コース")

                    ' The table must start after the lead paragraph begins and end before the
                    ' heading. If the heading is absent, IndexOf returns -1 and the end check
                    ' fails.
                    objResult.AddResult(objTable.Range.Start > idxTextTable1)
                    objResult.AddResult(objTable.Range.End < idxTextTable2)
                    ' The preferred width must be given as a percentage rather than in points or
                    ' left automatic.
                    objResult.AddResult(objTable.PreferredWidthType = WdPreferredWidthType.wdPreferredWidthPercent)
                    objResult.AddResult(objTable.PreferredWidth = 9999999)
                Else
                    ' Reached when the document has tables but none has 4 columns and 8 rows.
                    objResult.AddResult(False)
                End If
            Else
                objResult.AddResult(False)
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
