Imports log4net
Imports Microsoft.Office.Interop.Word

Public Class Q3_06
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ306")
    ''' <summary>
    ''' The single revision must be a paragraph-formatting change that sits outside the paragraph
    ''' beginning with the quoted phrase, so the text itself stays unrevised.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult()
        logger.Info("QE01")
        Try
            Dim objDocument As Document = _Word.App.ActiveDocument
            ' Item(1) throws when there are no revisions, so a document without revisions ends in
            ' the catch and fails.
            Dim typCheckRevision As WdRevisionType = objDocument.Revisions.Item(1).Type
            ' The revision count is read once here, and each paragraph is checked against it
            ' below.
            Dim iNumberOfRevision As Integer = objDocument.Revisions.Count
            Dim objParagraphs As Paragraphs = objDocument.Paragraphs
            Dim iParagraphsCount As Integer = objParagraphs.Count
            For iCnt As Integer = 1 To iParagraphsCount
                Dim strParaText As String = objParagraphs.Item(iCnt).Range.Text
                ' Results are added only when the document holds exactly one revision and a
                ' paragraph starts with this phrase. Otherwise nothing is added for that
                ' paragraph.
                If iNumberOfRevision = 1 And strParaText.StartsWith("「話せるようになりたいな」") Then
                    ' Passes only when the matching paragraph's own range carries no revisions.
                    objResult.AddResult(objParagraphs.Item(iCnt).Range.Revisions.Count = 0)
                    ' The revision read before the loop must be a paragraph-property change.
                    objResult.AddResult(typCheckRevision = WdRevisionType.wdRevisionParagraphProperty)
                End If
            Next
        Catch ex As Exception
            logger.Warn("QE03")
            ' Any failure, including a document with no revisions, records a failed result.
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
