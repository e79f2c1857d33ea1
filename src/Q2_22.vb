' Checks the exact text of the active document's first two footnotes and checks that the document
' has no endnotes. Each check adds one result.
Imports Microsoft.Office.Interop
Public Class Q2_22
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ222")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try

            With App.ActiveDocument

                Dim oParas As Word.Paragraphs = .Paragraphs

                'B-a.　“アデレード”　と"パナペ"　に脚注を挿入  

                If .Footnotes.Count >= 1 Then
                    ' The test above requires only one footnote, so with exactly one, Footnotes(2)
                    ' raises an error and the Catch records a failure.
                    Dim fn1 As Word.Footnote = .Footnotes(1)
                    Dim fn2 As Word.Footnote = .Footnotes(2)

                    r.AddResult(fn1.Range.Text = "オーストラリアの北東にある都市。")
                    r.AddResult(fn2.Range.Text = "ミクロネシア地域にある島国。")

                else
                    r.AddResult(False)
                End If

                'C-b 文末脚注がない
                If .Endnotes.Count > 0 Then
                    ' Having no endnotes adds no result; any endnote adds a failure.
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
