' Grades left and right indents for three case paragraphs. Mark finds the paragraphs beginning
' 事例1, 事例2 and 事例3 in turn and requires each to have a zero right indent and a 73.5-point left
' indent. Each later search runs only if every earlier check passed, and a missing paragraph adds
' a failing result.
Imports log4net

Public Class Q1_08
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ108")
    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                Dim c As Integer = 0
                Dim d As Integer = 0
                Dim e As Integer = 0
                Dim paraCont As Integer = .Paragraphs.Count
                ' There is no Exit For, so c ends at the last paragraph starting with 事例1; a value
                ' of 0 means none was found.
                For index As Integer = 1 To paraCont
                    Dim paraText As String = .Paragraphs(index).Range.Text
                    If paraText.StartsWith("事例1") Then
                        c = index
                    End If
                Next
                If c > 0 Then
                    ' Indents are in points and compared exactly, so a value such as 73.4 or 73.6
                    ' fails.
                    r.AddResult(.Paragraphs(c).RightIndent = 0)
                    '1.5字インデント 21*3.5=73.5
                    r.AddResult(.Paragraphs(c).LeftIndent = 73.5)
                Else
                    r.AddResult(False)

                End If
                ' Once any check has failed, the remaining paragraphs are not searched, so the
                ' first failure decides the result.
                If r.IsRight Then
                    For index As Integer = 1 To paraCont
                        Dim paraText As String = .Paragraphs(index).Range.Text
                        If paraText.StartsWith("事例2") Then
                            d = index
                        End If
                    Next
                    If d > 0 Then
                        r.AddResult(.Paragraphs(d).RightIndent = 0)
                        '文字単位で1.5字インデント  21*3.5=73.5
                        r.AddResult(.Paragraphs(d).LeftIndent = 73.5)
                    Else
                        r.AddResult(False)

                    End If

                End If
                If r.IsRight Then
                    For index As Integer = 1 To paraCont
                        Dim paraText As String = .Paragraphs(index).Range.Text
                        If paraText.StartsWith("事例3") Then
                            e = index
                        End If
                    Next
                    ' This applies the same test as for 事例1 and 事例2, on the last paragraph
                    ' starting with 事例3.
                    If e > 0 Then
                        r.AddResult(.Paragraphs(e).RightIndent = 0)
                        '文字単位で1.5字インデント
                        r.AddResult(.Paragraphs(e).LeftIndent = 73.5)
                    Else
                        r.AddResult(False)

                    End If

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
