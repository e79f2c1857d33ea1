''' <summary>
''' Grades an inserted table and where it sits. The second table must be 2 by 5, with set column
''' widths and the expected text, and must start after a heading. The heading and a name label must
''' then have exactly one paragraph between them. The paragraph scan runs only when every table
''' check has passed.
''' </summary>
Public Class Q3_22
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ322")
#End Region
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Dim bakCellConHead As Integer
        Dim bakCellConName As Integer
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument
            Dim tbl1 As Microsoft.Office.Interop.Word.Table
            Dim cntPara As Integer
            Dim ParaList As Microsoft.Office.Interop.Word.Paragraphs
            If doc.Tables.Count >= 1 Then
                ' Tables(2) is read; with fewer than two tables the call raises and the Catch adds
                ' False.
                tbl1 = doc.Tables(2)
                result.AddResult(tbl1.Columns.Count = 2)
                result.AddResult(tbl1.Rows.Count = 5)
                If result.IsRight Then
                    ' Widths are compared as exact Single values, so a width that differs by even
                    ' a fraction of a point fails.
                    If tbl1.Columns(1).Width = 113.4F Then
                        result.AddResult(tbl1.Columns(1).Width = 113.4F)
                        result.AddResult(tbl1.Columns(2).Width = 212.35F)
                    Else
                        result.AddResult(False)
                    End If
                    result.AddResult(tbl1.Range.Text = "" & vbCr & "" & vbCr & "" & vbCr & "" & vbCr)
                    ' IndexOf gives the heading's character position in the whole document text,
                    ' or -1 when it is absent, and any table start exceeds -1.
                    bakCellConHead = doc.Range().Text.IndexOf("参加申込書（仮）")


                    result.AddResult(CBool(tbl1.Range.Start > bakCellConHead))

                Else
                    result.AddResult(False)
                End If
            Else
                result.AddResult(False)
            End If

            If result.IsRight Then
                ' テーブル直前の段落と直後の段落の位置を確認する
                ParaList = _Word.App.ActiveDocument.Paragraphs
                ' The counters are reused to hold paragraph numbers; if a text appears in more
                ' than one paragraph, the last matching paragraph wins.
                bakCellConHead = 0
                bakCellConName = 0
                cntPara = ParaList.Count
                For i As Integer = 1 To cntPara
                    If clsOfficeQuest.CompStr(ParaList(i).Range.Text, "参加申込書（仮）") Then
                        bakCellConHead = i
                    End If
                    If clsOfficeQuest.CompStr(ParaList(i).Range.Text, "参加者氏名") Then
                        bakCellConName = i
                    End If
                Next
                result.AddResult(CBool(bakCellConName > bakCellConHead))
                ' With the heading at paragraph 10, the label must be paragraph 12, leaving one
                ' paragraph between them; if neither is found, both stay 0 and the check above
                ' fails.
                result.AddResult(CBool(bakCellConName = bakCellConHead + 2))

            End If


        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
