' Grades a bulleted list that follows a heading in the active Word document. Mark finds the
' heading paragraph, then walks forward starting one paragraph before it. For each paragraph it
' loads the WordOpenXML and reads the list level, hanging-indent characters and text. Each of nine
' known item texts adds one to no when it sits at level 0 with a hanging indent of 200, and
' matching the last item ends the walk. The recorded checks are that the heading was found at
' paragraph 2 or later and that no reached 9.
Imports System.Windows.Forms

Imports log4net

Imports System.Xml

Imports Microsoft.Office.Interop

Public Class Q2_09
    Inherits Q2Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ209")

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")

        Try


            Dim p2 As Word.Paragraphs = _Word.App.ActiveDocument.Paragraphs()
            Dim xd As New Xml.XmlDocument()
            xd.XmlResolver = Nothing
            Dim nt = xd.NameTable
            Dim ns As New Xml.XmlNamespaceManager(nt)
            Dim no As Int32 = 0

            clsXml.AddNamespace(ns)

            Dim lStart As Integer = 0
            Dim lEnd As Integer = p2.Count
            For i As Integer = 1 To lEnd
                ' lStart stays 0 when CompStr matches no paragraph, which fails the check that
                ' follows.
                If clsOfficeQuest.CompStr(p2.Item(i).Range.Text, "歯周病の原因") = True Then
                    lStart = i
                    Exit For
                End If
            Next
            result.AddResult((lStart >= 2))
            ' Paragraph lStart + i is read, so i = -1 starts one before the heading; for example,
            ' with lStart = 5 the paragraphs read are 4, 5, 6 and onward until the final item is
            ' found.
            For i As Integer = -1 To p2.Count
                ' The same XmlDocument is reloaded on each pass, so the queries see only the
                ' current paragraph's XML.
                xd.LoadXml(p2.Item(lStart + i).Range.WordOpenXML)
                Dim xn_ilvl As String = ""
                ' Paragraphs whose properties lack w:numPr are skipped, because no numbering is
                ' attached to them.
                Dim xn_ws = xd.SelectSingleNode("//w:p/w:pPr/w:numPr", ns)
                If Not IsNothing(xn_ws) Then

                    Dim xn = xn_ws.SelectSingleNode("./w:ilvl",
                                      ns)
                    If Not IsNothing(xn) Then
                        xn_ilvl = xn.Attributes("w:val").Value
                    End If
                    Dim xn_numId As String = ""
                    Dim xn2 = xn_ws.SelectSingleNode("./w:numId",
                                      ns)
                    If Not IsNothing(xn2) Then
                        xn_numId = xn2.Attributes("w:val").Value
                    End If
                    Dim xn_hangingChars As String = ""
                    ' w:hangingChars is read from the node following numPr. If that node or
                    ' attribute is missing, the value stays empty.
                    Dim wp As XmlNode = xn_ws.NextSibling
                    If Not IsNothing(wp) AndAlso Not IsNothing(wp.Attributes) AndAlso Not IsNothing(wp.Attributes("w:hangingChars")) Then
                        xn_hangingChars = wp.Attributes("w:hangingChars").Value

                    End If
                    ' xn3 is the first sibling after w:pPr, normally the paragraph's first run,
                    ' and its InnerText is the text compared with the item strings.
                    Dim xn3 = xn_ws.ParentNode.NextSibling
                    Dim xn_text As String = ""
                    If Not IsNothing(xn3) Then
                        xn_text = xn3.InnerText
                    End If

                    ' Every item must be at list level 0 with hangingChars 200, which is two
                    ' characters in the hundredths-of-a-character unit that WordprocessingML uses.
                    If xn_text = "歯垢から毒素が出る" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                    End If
                    If xn_text = "歯石が歯肉を刺激し、炎症を悪化させる" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                    End If
                    If xn_text = "歯並びが悪いと歯垢がたまる" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                    End If
                    If xn_text = "古くなった詰め物が歯肉を傷つける" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                    End If
                    If xn_text = "鼻や歯並びが悪いと口が閉じにくく、口の中が乾燥" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                    End If
                    If xn_text = "定期的に歯科検診を受ける" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                    End If
                    If xn_text = "正しい歯磨き方法で歯をみがく" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                    End If
                    If xn_text = "生活習慣を改善する" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                    End If
                    ' Last expected item: once it is counted the loop exits, so paragraphs after
                    ' the list are never read.
                    If xn_text = "かえで市のブラッシング教室に参加する" And xn_ilvl = "0" And xn_hangingChars = "200" Then
                        no += 1
                        Exit For
                    End If
                End If

            Next
            ' Each matching paragraph adds one, so 9 is reached when every listed item is found
            ' once with the required level and indent; a repeated item would also raise the count.
            result.AddResult((no = 9))

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function

End Class
