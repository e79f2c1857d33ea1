' Grades line spacing around a body of paragraphs. The body starts at the paragraph beginning with
' "今回ご紹介するヨガのポーズは" and ends at the one ending with "取り組みましょう！". Paragraphs before the body must be
' 12pt, the body 18pt, and every paragraph after it 12pt.
Imports Microsoft.Office.Interop.Word
Imports log4net

Public Class Q3_01
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ301")
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult()
        logger.Info("QE01")
        Try
            Dim objDocument As Document = _Word.App.ActiveDocument

            Dim objParaColl As Paragraphs = objDocument.Paragraphs
            Dim iParaCount As Integer = objParaColl.Count
            Dim bInPoseMain As Boolean = False
            Dim bLastPara As Boolean = False
            ' The start flag is set before the checks and the end flag after them, so both
            ' boundary paragraphs count as body. For paragraphs A, Start, B, End, C the required
            ' spacings are 12, 18, 18, 18, 12.
            For iCnt As Integer = 1 To iParaCount
                Dim strParaText As String = objParaColl.Item(iCnt).Range.Text

                '本発表の最初の段落の文字から
                If strParaText.StartsWith("今回ご紹介するヨガのポーズは") Then
                    bInPoseMain = True
                End If

                If bInPoseMain = False Then
                    '前提の段落がすべて行間12pt
                    objResult.AddResult(objParaColl.Item(iCnt).LineSpacing = 12)
                End If

                If bInPoseMain And bLastPara = False Then
                    '本編の段落がすべて行間18pt
                    objResult.AddResult(objParaColl.Item(iCnt).LineSpacing = 18)
                End If

                If bLastPara Then
                    '最後の段落が行間12pt
                    objResult.AddResult(objParaColl.Item(iCnt).LineSpacing = 12)
                End If

                '本発表の最後の段落の文字で止める
                If strParaText.EndsWith("取り組みましょう！" & Chr(13)) Then
                    bLastPara = True
                End If

            Next
            '本発表の段落を見つけたか
            objResult.AddResult(bInPoseMain)
        Catch ex As Exception
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
