' Checks the third table of the Word document. The document must hold exactly three tables, and
' table three must be 2 columns by 5 rows with exact cell text and an automatic preferred width
' type.
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_28
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ128")

    Public Sub New()
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult

        logger.Info("QE01")

        Try
            Dim d As WD.Document = _Word.App.ActiveDocument
            ' Any table count other than three adds a single failing check and skips the table
            ' checks.
            If d.Tables.Count = 3 Then
                result.AddResult(d.Tables(3).Columns.Count = 2)
                result.AddResult(d.Tables(3).Rows.Count = 5)
                ' In Range.Text each cell ends with vbCr plus Chr(7), and each row adds one more
                ' vbCr plus Chr(7) end-of-row mark. Each row therefore reads label, mark,
                ' description, mark, mark, and five such groups make the 5-by-2 table.
                result.AddResult(d.Tables(3).Range.Text = "診療や治療の対価" & vbCr & Chr(7) & "ベッド、特別室の費用（病状等による）、治療のために行う大人の歯列矯正" & vbCr & Chr(7) & vbCr & Chr(7) & "交通費" & vbCr & Chr(7) & "タクシー代（電車・バスでの移動が困難な場合）" & vbCr & Chr(7) & vbCr & Chr(7) & "薬局での購入費" & vbCr & Chr(7) & "医師の処方せんのない医薬品（極端に高価なものを除く）" & vbCr & Chr(7) & vbCr & Chr(7) & "器具・材料" & vbCr & Chr(7) & "高齢者の紙オムツ代、松葉杖、車いす（通院治療のため必要な場合）" & vbCr & Chr(7) & vbCr & Chr(7) & "その他" & vbCr & Chr(7) & "ケアハウスの利用で医師の証明がある場合" & vbCr & Chr(7) & vbCr & Chr(7))
                result.AddResult(d.Tables(3).PreferredWidthType = WD.WdPreferredWidthType.wdPreferredWidthAuto)
                result.AddResult(d.Tables(3).PreferredWidth = 9999999)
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
