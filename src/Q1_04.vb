' Grades character formatting on four marker lines in the active document. Mark loads the
' document's Open XML and visits every text node. When the text of a node's enclosing paragraph
' contains one of four fixed markers, Mark checks the run's formatting element by element and
' records that the marker was seen. After the loop each marker must have been seen at least once,
' so a missing line fails even when every checked run passes.
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Xml
Imports System.Net.Mime.MediaTypeNames
Imports log4net

Public Class Q1_04
    Inherits Q1Base

    Private logger As ILog = LogManager.GetLogger("LQ104")

    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument


            Dim fax As Boolean = False
            Dim tel As Boolean = False
            Dim mail As Boolean = False
            Dim hp As Boolean = False

            '文書を分析
            Dim xmlDoc As System.Xml.XmlDocument
            xmlDoc = New Xml.XmlDocument
            xmlDoc.XmlResolver = Nothing
            Dim xmlNameTable As System.Xml.XmlNameTable = xmlDoc.NameTable
            Dim xmlNameSpaceMng As System.Xml.XmlNamespaceManager = New Xml.XmlNamespaceManager(xmlNameTable)
            clsXml.AddNamespace(xmlNameSpaceMng)

            xmlDoc.LoadXml(doc.WordOpenXML)

            Dim xmlnodes As System.Xml.XmlNodeList = xmlDoc.SelectNodes("//w:t", xmlNameSpaceMng)

            For Each xmlnode As System.Xml.XmlNode In xmlnodes

                ' Going up ParentNode twice leads from w:t through its run to the element holding
                ' that run, normally the w:p. As a result, every run in a marker paragraph is
                ' checked, not only the one holding the marker text.
                Dim outers As String = xmlnode.ParentNode.ParentNode.InnerText
                ' The tests are exclusive and run in this order, so a paragraph containing more
                ' than one marker counts only for the first one that matches.
                If clsOfficeQuest.IsInnerStr(outers, "↓FAX↓") Then
                    fax = True
                    ' PreviousSibling is read as the run's properties element, and its children
                    ' are addressed by position: the first for the font, index 3 for the color
                    ' value and theme color, the next-to-last for the w:val of 24, and the last
                    ' for single. A run without that element, or with its children in another
                    ' order, throws or compares the wrong attribute; any exception adds False in
                    ' the catch.
                    result.AddResult(xmlnode.PreviousSibling.LastChild.Attributes("w:val").Value = "single")
                    result.AddResult(xmlnode.PreviousSibling.FirstChild.Attributes("w:ascii").Value = "メイリオ")
                    result.AddResult(xmlnode.PreviousSibling.ChildNodes(3).Attributes("w:val").Value = "70AD47")
                    result.AddResult(xmlnode.PreviousSibling.ChildNodes(3).Attributes("w:themeColor").Value = "accent6")
                    result.AddResult(xmlnode.PreviousSibling.LastChild.PreviousSibling.Attributes("w:val").Value = "24")

                ElseIf clsOfficeQuest.IsInnerStr(outers, "↓TEL↓") Then
                    tel = True
                    result.AddResult(xmlnode.PreviousSibling.LastChild.Attributes("w:val").Value = "single")
                    result.AddResult(xmlnode.PreviousSibling.FirstChild.Attributes("w:ascii").Value = "メイリオ")
                    result.AddResult(xmlnode.PreviousSibling.ChildNodes(3).Attributes("w:val").Value = "70AD47")
                    result.AddResult(xmlnode.PreviousSibling.ChildNodes(3).Attributes("w:themeColor").Value = "accent6")
                    result.AddResult(xmlnode.PreviousSibling.LastChild.PreviousSibling.Attributes("w:val").Value = "24")
                ElseIf clsOfficeQuest.IsInnerStr(outers, "↓メール↓") Then
                    mail = True
                    result.AddResult(xmlnode.PreviousSibling.LastChild.Attributes("w:val").Value = "single")
                    result.AddResult(xmlnode.PreviousSibling.FirstChild.Attributes("w:ascii").Value = "メイリオ")
                    result.AddResult(xmlnode.PreviousSibling.ChildNodes(3).Attributes("w:val").Value = "70AD47")
                    result.AddResult(xmlnode.PreviousSibling.ChildNodes(3).Attributes("w:themeColor").Value = "accent6")
                    result.AddResult(xmlnode.PreviousSibling.LastChild.PreviousSibling.Attributes("w:val").Value = "24")
                ElseIf clsOfficeQuest.IsInnerStr(outers, "↓ホームページ↓") Then
                    hp = True
                    result.AddResult(xmlnode.PreviousSibling.LastChild.Attributes("w:val").Value = "single")
                    result.AddResult(xmlnode.PreviousSibling.FirstChild.Attributes("w:ascii").Value = "メイリオ")
                    result.AddResult(xmlnode.PreviousSibling.ChildNodes(3).Attributes("w:val").Value = "70AD47")
                    result.AddResult(xmlnode.PreviousSibling.ChildNodes(3).Attributes("w:themeColor").Value = "accent6")
                    result.AddResult(xmlnode.PreviousSibling.LastChild.PreviousSibling.Attributes("w:val").Value = "24")
                End If
            Next
            ' Each flag adds its own check, so the four markers give four results here on top of
            ' the five added for each checked run.
            result.AddResult(fax)
            result.AddResult(tel)
            result.AddResult(mail)
            result.AddResult(hp)

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight

    End Function
End Class
