' Grades a page border on the active document. Mark first checks that the first section's Borders
' are enabled, single-line, 1 pt wide and of one specific colour value. Only if those pass does it
' parse the document's WordOpenXML and require each w:pgBorders element to carry exactly one
' attribute, w:offsetFrom, set to page.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
Imports System.Xml
Public Class Q2_34
    Inherits Q2Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ234")

    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult
        Dim objDoc As Document
        Dim strXML As String
        Dim objNodes As XmlNodeList
        Dim lngNodeCount As Integer
        Dim objXML As XmlDocument
        Dim objNameSpace As XmlNamespaceManager
        Dim objNametable As XmlNameTable
        Dim objNode As XmlNode

        logger.Info("QE01")
        Try
            objDoc = _Word.App.ActiveDocument
            objResult.AddResult(objDoc.Sections.Item(1).Borders.Enable = True)
            objResult.AddResult(objDoc.Sections.Item(1).Borders.OutsideLineStyle = WdLineStyle.wdLineStyleSingle)
            objResult.AddResult(objDoc.Sections.Item(1).Borders.OutsideLineWidth = WdLineWidth.wdLineWidth100pt)
            objResult.AddResult(objDoc.Sections.Item(1).Borders.OutsideColor = -603946753)
            If objResult.IsRight Then
                objXML = New XmlDocument
                ' With no resolver set, LoadXml fetches no external DTDs or entities while
                ' parsing.
                objXML.XmlResolver = Nothing
                objNametable = objXML.NameTable
                objNameSpace = New XmlNamespaceManager(objNametable)
                ' The w prefix in the XPath below must be registered here. An unknown prefix makes
                ' SelectNodes throw, and the Catch grades that as a failure.
                clsXml.AddNamespace(objNameSpace)
                objXML.LoadXml(objDoc.WordOpenXML)
                objNodes = objXML.SelectNodes("//w:pgBorders", objNameSpace)
                lngNodeCount = 0
                ' If no w:pgBorders element is found, the loop adds nothing and the Borders checks
                ' alone decide the result.
                For Each objNode In objNodes
                    objResult.AddResult(objNode.Attributes.Count = 1)
                    objResult.AddResult(objNode.Attributes("w:offsetFrom").Value = "page")
                Next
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
