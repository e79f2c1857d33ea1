' Marks hidden text in the active document. Every word whose font is hidden is joined into one
' string, and that string must hold the expected sentence and nothing else apart from paragraph
' marks. Hidden text is shown while the words are read, and the earlier view setting is written
' back after the checks.
Imports Microsoft.Office.Interop

Public Class Q5_17
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ517")
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = App.ActiveDocument


            Dim Str1 As String = "【補足】市営地下鉄ブルーラインは、あざみ野駅〜新百合ヶ丘駅間の延伸が検討されています。"
            Dim strHide As New System.Text.StringBuilder
            Dim showhidetxtgr As Boolean = doc.ActiveWindow.View.ShowHiddenText
            If showhidetxtgr = False Then doc.ActiveWindow.View.ShowHiddenText = True


            For Each wd As Word.Range In doc.Words
                If wd.Font.Hidden = True Then
                    strHide.Append(wd.Text)
                End If
            Next
            result.AddResult(strHide.ToString.Contains(Str1))

            ' Passes only when the sentence is the sole hidden text. For example, hidden text of
            ' Str1 plus vbCr reduces to an empty string, while one extra hidden word leaves it
            ' non-empty and fails.
            result.AddResult(String.IsNullOrEmpty(strHide.ToString.Replace(Str1, "").Replace(vbCr, "")))
            If showhidetxtgr = False Then doc.ActiveWindow.View.ShowHiddenText = showhidetxtgr
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function

End Class
