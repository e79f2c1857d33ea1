' Scores the outline quest by checking the paragraph that follows each paragraph of one particular
' two-character form.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' アウトライン
''' </summary>
Public Class Q4_11
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ411")

    ''' <summary>
    ''' 確認処理
    ''' </summary>
    ''' <returns>確認結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean

        Dim res As New clsResult

        logger.Info("QE01")
        Try

            Dim activeDoc As Word.Document = App.ActiveDocument
            Dim byteArray As Byte()
            For paraNum As Integer = 1 To activeDoc.Paragraphs.Count
                byteArray = System.Text.Encoding.Unicode.GetBytes(activeDoc.Paragraphs(paraNum).Range.Text)
                ' Encoding.Unicode uses two bytes per character, so 4 bytes means one character
                ' plus the paragraph mark, with byte 0 the first character's low byte. If that
                ' paragraph is the last one, the +1 index raises and the Catch records a failure.
                If byteArray.Length = 4 And byteArray(0) = &HC Then
                    res.AddResult(CompStr(activeDoc.Paragraphs(paraNum + 1).Range.Text, "◆出席予定者一覧◆"))
                End If
            Next



        Catch ex As Exception
            logger.Warn("QE03")
            res.AddResult(False)
        End Try

        logger.Info("QE02")
        Return res.IsRight
    End Function

End Class
