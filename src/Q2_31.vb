' Grades a two-level list in the active document. Mark finds the first paragraph that matches
' 不正侵入対策 through clsOfficeQuest.CompStr, then checks the indents and list levels of that paragraph
' and the three after it. If no paragraph matches, one failed check is added, and any COM error is
' logged as QE03 and graded as failed.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
''' <summary>
''' 操作対象のWordVBAオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class Q2_31
    Inherits Q2Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ231")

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
                If clsOfficeQuest.CompStr(objParas.Item(lngIdx).Range.Text, "不正侵入対策") Then
                    lngStaIdx = lngIdx
                    Exit For
                End If
            Next
            ' A match among the last three paragraphs makes a later Item call raise, which the
            ' Catch turns into a failed check.
            If lngStaIdx > 0 Then
                ' Indents are in points. The matched paragraph must be at list level 1 with a 21
                ' pt hanging indent and a 26.25 pt left indent.
                objResult.AddResult(objParas.Item(lngStaIdx).FirstLineIndent = -21)
                objResult.AddResult(objParas.Item(lngStaIdx).LeftIndent = 26.25)
                objResult.AddResult(objParas.Item(lngStaIdx).Range.ListFormat.ListLevelNumber = 1)
                ' The next three paragraphs must be at level 2 with the same -21 hanging indent
                ' and a 47.25 pt left indent, which is 26.25 + 21, one hanging-indent step deeper
                ' than level 1.
                objResult.AddResult(objParas.Item(lngStaIdx + 1).FirstLineIndent = -21)
                objResult.AddResult(objParas.Item(lngStaIdx + 1).LeftIndent = 47.25)
                objResult.AddResult(objParas.Item(lngStaIdx + 1).Range.ListFormat.ListLevelNumber = 2)
                objResult.AddResult(objParas.Item(lngStaIdx + 2).FirstLineIndent = -21)
                objResult.AddResult(objParas.Item(lngStaIdx + 2).LeftIndent = 47.25)
                objResult.AddResult(objParas.Item(lngStaIdx + 2).Range.ListFormat.ListLevelNumber = 2)
                objResult.AddResult(objParas.Item(lngStaIdx + 3).FirstLineIndent = -21)
                objResult.AddResult(objParas.Item(lngStaIdx + 3).LeftIndent = 47.25)
                objResult.AddResult(objParas.Item(lngStaIdx + 3).Range.ListFormat.ListLevelNumber = 2)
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
