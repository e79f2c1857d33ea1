' Checks that a particular table's first row repeats as a header. The document's WordOpenXML is
' loaded into an XmlDocument, and each w:tblHeader element is traced up to its row. When a row's
' joined text equals the expected header text, the first row of the second table is tested for
' HeadingFormat. No tables, no w:tblHeader element, or an exception each add a failing result.
Imports Microsoft.Office.Interop
Imports System.Xml
Public Class Q2_14
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ214")

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try

            If App.ActiveDocument.Tables.Count >= 1 Then
                Dim xmlDoc As New XmlDocument
                Dim xmlNsMgr As XmlNamespaceManager
                Dim xmlNt As XmlNameTable = xmlDoc.NameTable
                xmlNsMgr = New XmlNamespaceManager(xmlNt)
                ' The XPath below uses the w: prefix, which must be registered in this manager for
                ' SelectNodes to resolve it.
                clsXml.AddNamespace(xmlNsMgr)

                xmlDoc.LoadXml(App.ActiveDocument.WordOpenXML)
                Dim blnFlg As Boolean = False
                With App.ActiveDocument
                    If xmlDoc.GetElementsByTagName("w:tblHeader").Count > 0 Then
                        'A-b タイトル目　最初の行がヘッダー
                        Dim xmlNodes As XmlNodeList = xmlDoc.SelectNodes("//w:tblHeader", xmlNsMgr)
                        For Each node As XmlNode In xmlNodes
                            ' w:tblHeader sits in w:trPr inside w:tr, so the grandparent is the
                            ' row, and InnerText joins its cell texts with no separators. Exit For
                            ' stops after the first match.
                            If node.ParentNode.ParentNode.InnerText = "月日曜日時間行事名備考" Then
                                With .Tables(2)
                                    r.AddResult(.Rows(1).HeadingFormat = True)
                                End With
                                Exit For
                            End If
                        Next
                    Else
                        r.AddResult(False)
                    End If
                End With
            Else
                r.AddResult(False)
            End If
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try

        logger.Info("QE02")
        Return r.IsRight
    End Function


End Class
