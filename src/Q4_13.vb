' Grades a Word document by comparing the full text of one of its tables against a fixed schedule.
' Mark collects each check in a clsResult and returns its IsRight, so every path, including a
' raised exception, records a pass or fail value in that one object.
Imports Microsoft.Office.Interop
Public Class Q4_13
    Inherits Q4Base
    ''' <summary>
    ''' QE01 and QE02 are logged at the start and end of every Mark run, and QE03 whenever the Catch
    ''' handles an exception.
    ''' </summary>
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ413")
    Protected Overrides Function Mark() As Boolean
        Dim objRes As New clsResult
        logger.Info("QE01")

        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            If doc.Tables.Count >= 1 Then
                Dim tbl As Word.Table = doc.Tables(2)
                ' The comparison is exact. Word's table Range.Text ends each cell with vbCr plus
                ' Chr(7) and each row with one more such pair, so the expected string holds a
                ' header row and twelve data rows of five cells each. Any extra space, cell or row
                ' fails.
                objRes.AddResult(tbl.Range.Text = "社員コード" & vbCr & Chr(7) & "氏名" & vbCr & Chr(7) & "所属" & vbCr & Chr(7) & "受講日程" & vbCr & Chr(7) & "受講場所" & vbCr & Chr(7) & vbCr & Chr(7) & "07225" & vbCr & Chr(7) & "佐々木　千秋" & vbCr & Chr(7) & "営業部" & vbCr & Chr(7) & "2020年5月21日（木）" & vbCr & Chr(7) & "会議室A" & vbCr & Chr(7) & vbCr & Chr(7) & "08224" & vbCr & Chr(7) & "池田　理奈" & vbCr & Chr(7) & "企画部" & vbCr & Chr(7) & "2020年5月21日（木）" & vbCr & Chr(7) & "会議室A" & vbCr & Chr(7) & vbCr & Chr(7) & "09187" & vbCr & Chr(7) & "田村　杏子" & vbCr & Chr(7) & "情報システム部" & vbCr & Chr(7) & "2020年5月21日（木）" & vbCr & Chr(7) & "会議室A" & vbCr & Chr(7) & vbCr & Chr(7) & "07112" & vbCr & Chr(7) & "阿部　雄一" & vbCr & Chr(7) & "総務部" & vbCr & Chr(7) & "2020年5月21日（木）" & vbCr & Chr(7) & "会議室A" & vbCr & Chr(7) & vbCr & Chr(7) & "07218" & vbCr & Chr(7) & "菊池　亮平" & vbCr & Chr(7) & "総務部" & vbCr & Chr(7) & "2020年5月21日（木）" & vbCr & Chr(7) & "会議室A" & vbCr & Chr(7) & vbCr & Chr(7) & "09204" & vbCr & Chr(7) & "北村　遥" & vbCr & Chr(7) & "営業部" & vbCr & Chr(7) & "2020年5月25日（月）" & vbCr & Chr(7) & "会議室C" & vbCr & Chr(7) & vbCr & Chr(7) & "09208" & vbCr & Chr(7) & "木下　このみ" & vbCr & Chr(7) & "営業部" & vbCr & Chr(7) & "2020年5月25日（月）" & vbCr & Chr(7) & "会議室C" & vbCr & Chr(7) & vbCr & Chr(7) & "08105" & vbCr & Chr(7) & "笹本　由紀恵" & vbCr & Chr(7) & "企画部" & vbCr & Chr(7) & "2020年5月25日（月）" & vbCr & Chr(7) & "会議室C" & vbCr & Chr(7) & vbCr & Chr(7) & "08192" & vbCr & Chr(7) & "小野　祐介" & vbCr & Chr(7) & "総務部" & vbCr & Chr(7) & "2020年5月25日（月）" & vbCr & Chr(7) & "会議室C" & vbCr & Chr(7) & vbCr & Chr(7) & "09165" & vbCr & Chr(7) & "中村　博" & vbCr & Chr(7) & "営業部" & vbCr & Chr(7) & "2020年6月18日（木）" & vbCr & Chr(7) & "会議室A" & vbCr & Chr(7) & vbCr & Chr(7) & "09216" & vbCr & Chr(7) & "柳沢　誠" & vbCr & Chr(7) & "営業部" & vbCr & Chr(7) & "2020年6月18日（木）" & vbCr & Chr(7) & "会議室A" & vbCr & Chr(7) & vbCr & Chr(7) & "07212" & vbCr & Chr(7) & "伊藤　秀樹" & vbCr & Chr(7) & "情報システム部" & vbCr & Chr(7) & "2020年6月18日（木）" & vbCr & Chr(7) & "会議室A" & vbCr & Chr(7) & vbCr & Chr(7))
            Else
                objRes.AddResult(False)
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            ' Any COM error raised while reading the document is recorded as a failed check rather
            ' than passed on to the caller.
            objRes.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objRes.IsRight
    End Function
End Class
