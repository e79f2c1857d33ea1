''' <summary>
''' Grades the first table: it must have 3 columns and 23 rows, two fixed cell positions must fall
''' in column 1, and the document's Open XML must contain a repeat-header-row element. Without any
''' table a single False is added.
''' </summary>
Public Class Q3_16
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ316")
#End Region
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument
            Dim tbl1 As Microsoft.Office.Interop.Word.Table
            Dim xmlValid As Boolean = False
            If doc.Tables.Count >= 1 Then
                tbl1 = doc.Tables(1)
                result.AddResult(tbl1.Columns.Count = 3)
                result.AddResult(tbl1.Rows.Count = 23)

                ' Range.Cells numbers cells across the rows in reading order, so which column
                ' cells 5 and 57 fall in depends on how rows are merged or split.
                If tbl1.Range.Cells(5).ColumnIndex = 1 And tbl1.Range.Cells(57).ColumnIndex = 1 Then
                    result.AddResult(True)
                Else
                    result.AddResult(False)
                End If
                Dim xmlDoc As New System.Xml.XmlDocument()
                Dim tgtXml As String
                tgtXml = _Word.App.ActiveDocument.WordOpenXML
                xmlDoc.LoadXml(tgtXml)

                ' WordOpenXML covers the whole document, so a tblHeader element on any table, not
                ' only table 1, satisfies this check; the tag is matched by its prefixed name.
                Dim nodes As System.Xml.XmlNodeList = xmlDoc.GetElementsByTagName("w:tblHeader")

                If nodes.Count > 0 Then
                    'ヘッダー行の繰り返しが設定されている　＝　タグが存在する
                    xmlValid = True
                End If
                '<w:tblHeader w:val="1" />
                result.AddResult(xmlValid)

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
