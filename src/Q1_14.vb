' Grades hidden text: Mark gathers every character formatted as hidden. It requires that they
' contain the fee note and that nothing else is hidden apart from paragraph marks. Hidden-text
' display is switched on for the scan and put back afterwards.
Imports log4net
Imports System.Text
Imports Microsoft.Office.Interop

Public Class Q1_14
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ114")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                Dim aWord As String = "（11月から13,000円になります。）"
                Dim sb As New StringBuilder
                Dim hidden As Boolean = .ActiveWindow.View.ShowHiddenText
                If hidden = False Then
                    .ActiveWindow.View.ShowHiddenText = True
                End If
                '隠し文字列の取得
                For Each chr As Word.Range In .Range().Characters
                    If chr.Font.Hidden = True Then
                        sb.Append(chr.Text)
                    End If
                Next
                r.AddResult(sb.ToString.Contains(aWord))
                ' For example, hidden text made of the note plus vbCr reduces to an empty string
                ' and passes, while any extra hidden character remains and fails.
                r.AddResult(String.IsNullOrEmpty(sb.ToString.Replace(aWord, "").Replace(vbCr, "")))

                ' The restore runs only on the normal path; an exception above goes to the Catch
                ' and leaves the display switched on.
                If hidden = False Then
                    .ActiveWindow.View.ShowHiddenText = False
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
