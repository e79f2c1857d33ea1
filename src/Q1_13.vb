' Grades page-break placement. Mark walks the paragraphs until it has seen two page-break
' paragraphs, then checks through CompStr that the paragraph right after the second one is the
' 2．費用 heading.
Imports log4net
Imports System.Text

Public Class Q1_13
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ113")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult()
        logger.Info("QE01")
        Try
            With _Word.App.ActiveDocument
                Dim FFcount As Integer = 0
                Dim index1 As Integer = 0
                For i As Integer = 1 To .Paragraphs.Count
                    'Chr(12)=改ページ　f:m~で書いたEncodingと文字化けを回避するため指定
                    Dim InnerChar() As Byte = Encoding.Unicode.GetBytes(.Paragraphs(i).Range.Text)
                    ' In UTF-16, a page break and its paragraph mark give four bytes; for example,
                    ' Chr(12) & vbCr becomes 12, 0, 13, 0. A paragraph with other text is longer
                    ' and is not counted.
                    If InnerChar.Length = 4 And InnerChar(0) = 12 Then
                        FFcount += 1
                    End If
                    If FFcount = 2 Then
                        index1 = i
                        Exit For
                    End If
                Next
                ' If fewer than two breaks are found, index1 stays 0, so paragraph 1 is compared.
                r.AddResult(CompStr(.Paragraphs(index1 + 1).Range.Text, "2．費用"))

            End With
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try
        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
