' Grades a footnote in the active document. The first footnote's text must equal the expected
' sentence, and the seven characters right before its reference mark must read 内蔵ストレージ.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
''' <summary>
''' 操作対象のWordVBAオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class Q2_32
    Inherits Q2Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ232")

    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult
        Dim objDoc As Document
        Dim objFoot As Footnote
        Dim lngStartFoot As Integer

        logger.Info("QE01")
        Try
            objDoc = _Word.App.ActiveDocument
            If objDoc.Footnotes.Count >= 1 Then
                objFoot = _Word.App.ActiveDocument.Footnotes.Item(1)
                objResult.AddResult(objFoot.Range.Text = "パソコン本体に含まれる記憶媒体。ハードディスクやSSDなど。")
                ' Exit Try skips the reference check and goes straight to logging QE02, so the
                ' failed text check alone decides the result.
                If Not objResult.IsRight Then
                    Exit Try
                End If
                lngStartFoot = objFoot.Reference.Start
                ' 内蔵ストレージ has seven characters, so with the reference mark at position 120, the
                ' range 113–120 holds exactly the preceding word.
                objResult.AddResult(clsOfficeQuest.CompStr(objDoc.Range(lngStartFoot - 7, lngStartFoot).Text, "内蔵ストレージ"))
            Else
                objResult.AddResult(False)
            End If
        Catch ex As Exception
            'ドキュメントを操作できない
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
