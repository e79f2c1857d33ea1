''' <summary>
''' 文字列に右と左のインデントを4字ずつ設定
''' </summary>
''' <remarks></remarks>
Public Class Q3_25
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ325")
    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult

        'マーキング開始
        logger.Info("QE01")
        Try
            With _Word
                Dim myDoc As Microsoft.Office.Interop.Word.Document = .App.ActiveDocument

                '段落(インデントを設定する段落を設定)
                Dim myparas As Microsoft.Office.Interop.Word.Paragraphs
                myparas = myDoc.Paragraphs
                Dim intall As Integer = myparas.Count

                ' flg1 turns on at the paragraph starting with the opening sentence. flg2 turns on
                ' only after the paragraph ending with the closing sentence has been checked, so
                ' the checked run includes both end paragraphs.
                Dim flg1 As Boolean = False
                Dim flg2 As Boolean = False
                For i = 1 To intall
                    Dim str As String
                    str = myparas(i).Range.Text

                    '設定する段落の初めの段落かどうかを判定
                    If str.StartsWith("邸宅地として名高い白戸山。") Then
                        flg1 = True
                    End If

                    '設定段落に右と左のインデントが4字であるかを判定
                    If flg1 = True And flg2 = False Then
                        ' 字下2つを合わせて、4字(25.00～26.25pt)設定される
                        r.AddResult(myparas(i).RightIndent = 25 Or myparas(i).RightIndent = 26.25)
                        ' Each indent must be exactly 25 or 26.25 points; any value in between
                        ' fails.
                        r.AddResult(myparas(i).LeftIndent = 25 Or myparas(i).LeftIndent = 26.25)

                    End If

                    '設定する段落の末尾の段落かどうかを判定
                    If str.EndsWith("までぜひ足をお運びください。" & vbCr) Then
                        flg2 = True
                    End If
                Next
            End With

        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try

        'マーキング終了
        logger.Info("QE02")

        Return r.IsRight

    End Function

End Class
