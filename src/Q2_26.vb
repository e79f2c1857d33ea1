' Grades the active Word document by finding the first paragraph that matches the heading ■日時 and
' checking the list numbering text of the second and third paragraphs after it. Each check is
' added to a clsResult, and Mark returns its IsRight. Any COM error while reading the document is
' logged as QE03 and recorded as a failed check.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
''' <summary>
''' 操作対象のWordVBAオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class Q2_26
    Inherits Q2Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ226")

    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult
        Dim objDoc As Document
        Dim sngLen As Integer
        Dim lngIdx As Integer
        Dim lngStaIdx As Integer
        Dim objParas As Paragraphs

        logger.Info("QE01")
        Try
            objDoc = _Word.App.ActiveDocument
            objParas = objDoc.Paragraphs
            lngStaIdx = 0
            sngLen = objParas.Count
            For lngIdx = 1 To sngLen
                ' vbCr is appended because a paragraph's Range.Text ends with its paragraph mark.
                If clsOfficeQuest.CompStr(objParas.Item(lngIdx).Range.Text, "■日時" & vbCr) Then
                    lngStaIdx = lngIdx
                    Exit For
                End If
            Next
            If lngStaIdx > 0 Then
                ' The paragraph right after the heading is not inspected, and both full-width and
                ' ASCII digits are accepted. A heading among the last two paragraphs makes Item
                ' raise a COM error, which the Catch turns into a failed check.
                objResult.AddResult(objParas.Item(lngStaIdx + 2).Range.ListFormat.ListString = "第１回" Or objParas.Item(lngStaIdx + 2).Range.ListFormat.ListString = "第1回")
                objResult.AddResult(objParas.Item(lngStaIdx + 3).Range.ListFormat.ListString = "第２回" Or objParas.Item(lngStaIdx + 3).Range.ListFormat.ListString = "第2回")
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
