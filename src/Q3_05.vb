' Grades the page border of the first section through the Word object model, then confirms further
' details in the document's Open XML.
Imports log4net
Imports Microsoft.Office.Interop.Word
Imports System.Xml

Public Class Q3_05
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ305")
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult()
        logger.Info("QE01")
        Try
            Dim objDocument As Document = _Word.App.ActiveDocument
            objResult.AddResult(objDocument.Sections.Item(1).Borders.Enable = True)
            objResult.AddResult(objDocument.Sections.Item(1).Borders.OutsideLineStyle = WdLineStyle.wdLineStyleSingleWavy)
            objResult.AddResult(objDocument.Sections.Item(1).Borders.OutsideLineWidth = WdLineWidth.wdLineWidth150pt)
            objResult.AddResult(objDocument.Sections.Item(1).Borders.OutsideColor = -553582593) ''RGB red=-553582593
            objResult.AddResult(objDocument.Sections.Item(1).Borders.Shadow = False)

            ' The XML pass runs only when IsRight already holds for the five border checks above.
            If objResult.IsRight = True Then
                Dim m_xmlDoc As New XmlDocument
                Dim parentnode As XmlNode
                Dim elemList As XmlNodeList
                Dim mgr As XmlNamespaceManager
                Dim nt As XmlNameTable = m_xmlDoc.NameTable
                mgr = New XmlNamespaceManager(nt)
                ' SelectNodes resolves the w prefix through mgr, so the query below depends on
                ' this namespace registration. An unregistered prefix makes it throw.
                clsXml.AddNamespace(mgr)

                m_xmlDoc.LoadXml(objDocument.WordOpenXML)

                elemList = m_xmlDoc.SelectNodes("//w:pgBorders", mgr)

                Dim count As Integer = 0
                ' Each w:pgBorders element must carry exactly one attribute, w:offsetFrom equal to
                ' "page". If that attribute is absent, ItemOf returns Nothing and reading Value
                ' throws, which the Catch records as a failure. With no pgBorders element at all,
                ' no result is added here.
                For Each parentnode In elemList
                    objResult.AddResult(parentnode.Attributes.Count = 1)
                    objResult.AddResult(parentnode.Attributes.ItemOf("w:offsetFrom").Value = "page")

                Next
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
