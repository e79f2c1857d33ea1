' Marks the primary footer of the first section, which must pass three checks: its paragraph must
' be right-aligned, its text must be exactly one fixed phrase followed by a single paragraph mark,
' and each content control in it must carry the expected alias. The footer's WordOpenXML is parsed
' so that the aliases can be read as w:alias elements.
Imports Microsoft.Office.Interop

Public Class Q5_18
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ518")

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim sect As Word.Section = App.ActiveDocument.Sections(1)

            ' Either right alignment or the value 9999999 returned by Alignment is accepted.
            result.AddResult(sect.Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight _
                               Or sect.Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.ParagraphFormat.Alignment = 9999999)
            Dim paraFooterSGSetting As String = sect.Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Paragraphs(1).Range.Text _
                                .Replace(ChrW(&H3000), "").Replace(" ", "").Replace("あかね台不動産販売", "")

            ' Comparing with the phrase plus one vbCr fails if the footer has extra text or a
            ' second paragraph.
            result.AddResult(sect.Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text = "あかね台不動産販売" & vbCr)

            Dim doc As Word.Document = App.ActiveDocument
            Dim myXD As New Xml.XmlDocument
            Dim myXNM As Xml.XmlNamespaceManager
            Dim myXNT As Xml.XmlNameTable = myXD.NameTable
            myXNM = New Xml.XmlNamespaceManager(myXNT)
            clsXml.AddNamespace(myXNM)
            myXD.LoadXml(sect.Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.WordOpenXML)
            ' The w prefix must be registered in myXNM before this query, or SelectNodes throws
            ' and the Catch records a failure.
            Dim xnLst As Xml.XmlNodeList = myXD.SelectNodes("//w:alias", myXNM)
            Dim i As Integer = 0
            ' Each alias adds its own check, so every control in the footer must use that alias,
            ' and a footer with no control fails.
            If xnLst.Count > 0 Then

                For Each xnd As Xml.XmlNode In xnLst
                    If xnd.Attributes("w:val").Value = "会社" Then
                        result.AddResult(True)
                    Else
                        result.AddResult(False)
                    End If

                Next
            Else
                result.AddResult(False)
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
