' Marks a picture in the active document in two ways. The document's WordOpenXML is searched for
' pic:cNvPr elements, whose name attribute identifies each picture, and the inline shapes
' collection is searched for the picture whose height is checked.
Imports Microsoft.Office.Interop

Public Class Q5_23
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ523")
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim wDoc As Word.Document = App.ActiveDocument


            Dim xns As Xml.XmlDocument = New Xml.XmlDocument
            Dim xnm As Xml.XmlNamespaceManager
            Dim xnt As Xml.XmlNameTable = xns.NameTable
            xnm = New Xml.XmlNamespaceManager(xnt)
            clsXml.AddNamespace(xnm)
            xns.LoadXml(wDoc.WordOpenXML)
            Dim xnl As Xml.XmlNodeList = xns.SelectNodes("//pic:cNvPr", xnm)
            Dim Counter As Integer = 0

            For Each xn As Xml.XmlNode In xnl
                If clsOfficeQuest.BeginWith(xn.Attributes("name").Value, "Picture 2") Then
                    Counter += 1
                End If
            Next
            ' Exactly one name beginning with Picture 2 passes; none or two fail.
            result.AddResult(Counter = 1)


            If wDoc.InlineShapes.Count <> 0 Then

                Dim j As Integer = 0

                ' j ends as the index of the last inline picture, and other inline shape types are
                ' skipped.
                For i As Integer = 1 To wDoc.InlineShapes.Count
                    If wDoc.InlineShapes(i).Type = Word.WdInlineShapeType.wdInlineShapePicture Then j = i
                Next


                If j > 0 Then
                    ' The Single comparison is exact, with no tolerance for a nearby height.
                    result.AddResult(wDoc.InlineShapes(j).Height = 147.4F)
                Else : result.AddResult(False)

                End If

            Else : result.AddResult(False)

            End If

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
