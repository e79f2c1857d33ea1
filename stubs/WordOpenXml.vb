' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): Document.WordOpenXML and
' Range.WordOpenXML. Builds flat-OPC WordprocessingML (pkg:package with /word/document.xml and
' /word/numbering.xml) from the stand-in's document, holding what the program's XPath queries read:
' paragraphs (pPr: pStyle, numPr, spacing, ind, jc, rPr, sectPr with pgBorders), runs (rPr in schema
' order: rFonts, b, bCs, i, iCs, strike, shadow, vanish, color, sz, szCs, u — only what the run, its
' paragraph or their containers set directly, not styles), w:t / w:tab / w:br, w:ins / w:del (w:delText),
' w:sym, w:hyperlink, w:sdt (w:alias = Title), note references, drawings (wp:inline / wp:anchor with
' pic:cNvPr name) and tables (w:tblHeader for HeadingFormat rows, w:tcW).
Imports System.Xml
Imports System.Xml.Linq

Namespace WordStandIn

    Friend Module OpenXml
        Private ReadOnly Pkg As XNamespace = "http://schemas.microsoft.com/office/2006/xmlPackage"
        Private ReadOnly W As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
        Private ReadOnly WP As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing"
        Private ReadOnly A As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/main"
        Private ReadOnly Pic As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/picture"
        Private ReadOnly R As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Private ReadOnly V As XNamespace = "urn:schemas-microsoft-com:vml"
        Private ReadOnly O As XNamespace = "urn:schemas-microsoft-com:office:office"

        ''' <summary>WdThemeColorIndex 0..15 のテーマの色の名前</summary>
        Private ReadOnly ThemeColors As String() = {"dark1", "light1", "dark2", "light2", "accent1", "accent2", "accent3",
            "accent4", "accent5", "accent6", "hyperlink", "followedHyperlink", "background1", "text1", "background2", "text2"}

        Private Class Context
            Public Story As Story
            Public Start As Integer
            Public [End] As Integer
            Public WholeStory As Boolean
            Public NextId As Integer
        End Class

        ''' <summary>ストーリーのうち [start, end) と重なるブロックのパッケージ。セクションのプロパティは本文全体のときだけ</summary>
        Public Function Build(story As Story, start As Integer, [end] As Integer) As String
            Dim lay As Layout = story.Layout
            Dim ctx As New Context With {.Story = story, .Start = start, .End = [end], .WholeStory = (start = 0 AndAlso [end] >= lay.Text.Length - 1)}
            Dim body As New XElement(W + "body")
            Dim root As XmlElement = story.Root
            Dim sections As List(Of XmlElement) = Layout.Children(root, "section")
            If sections.Count = 0 Then sections.Add(root)
            For i As Integer = 0 To sections.Count - 1
                Dim sectPr As XElement = If(ctx.WholeStory AndAlso root Is story.Doc.Root, SectionProperties(sections(i)), Nothing)
                Dim blocks As New List(Of XElement)
                AddBlocks(ctx, sections(i), blocks)
                If sectPr IsNot Nothing Then
                    If i < sections.Count - 1 AndAlso blocks.Count > 0 AndAlso blocks.Last.Name = W + "p" Then
                        PPr(blocks.Last).Add(sectPr)
                    ElseIf i = sections.Count - 1 Then
                        blocks.Add(sectPr)
                    End If
                End If
                body.Add(blocks)
            Next

            Dim document As New XElement(W + "document",
                New XAttribute(XNamespace.Xmlns + "w", W.NamespaceName), New XAttribute(XNamespace.Xmlns + "wp", WP.NamespaceName),
                New XAttribute(XNamespace.Xmlns + "a", A.NamespaceName), New XAttribute(XNamespace.Xmlns + "pic", Pic.NamespaceName),
                New XAttribute(XNamespace.Xmlns + "r", R.NamespaceName), body)
            Dim package As New XElement(Pkg + "package", New XAttribute(XNamespace.Xmlns + "pkg", Pkg.NamespaceName),
                Part("/word/document.xml", "application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml", document),
                Part("/word/numbering.xml", "application/vnd.openxmlformats-officedocument.wordprocessingml.numbering+xml", Numbering(story)))
            Return "<?xml version=""1.0"" standalone=""yes""?>" & vbCrLf & "<?mso-application progid=""Word.Document""?>" & vbCrLf & package.ToString(SaveOptions.DisableFormatting)
        End Function

        Private Function Part(name As String, contentType As String, content As XElement) As XElement
            Return New XElement(Pkg + "part", New XAttribute(Pkg + "name", name), New XAttribute(Pkg + "contentType", contentType),
                New XElement(Pkg + "xmlData", content))
        End Function

        Private Sub AddBlocks(ctx As Context, container As XmlElement, blocks As List(Of XElement))
            Dim lay As Layout = ctx.Story.Layout
            ' When the story's root is itself its only paragraph, this writes one empty w:p with
            ' no runs or properties, while Word's WordOpenXML carries that paragraph's text and
            ' formatting.
            If container Is ctx.Story.Root AndAlso lay.Paras.Count = 1 AndAlso lay.Paras(0).Element Is container Then
                blocks.Add(New XElement(W + "p"))
                Return
            End If
            For Each b As XmlElement In container.ChildNodes.OfType(Of XmlElement)
                Select Case b.LocalName
                    Case "p"
                        If InRange(ctx, lay.SpanOf(b)) Then blocks.Add(Paragraph(ctx, b, b))
                    Case "toc"
                        AddBlocks(ctx, b, blocks)
                    Case "table"
                        If InRange(ctx, lay.SpanOf(b)) Then blocks.Add(Table(ctx, b))
                End Select
            Next
        End Sub

        Private Function InRange(ctx As Context, s As Span) As Boolean
            Return Layout.Overlaps(s, ctx.Start, ctx.End)
        End Function

        Private Function Table(ctx As Context, t As XmlElement) As XElement
            ' Word always writes w:tblPr and w:tblGrid before the rows, but this stub writes only
            ' rows, with a row property only for heading rows and a cell width only where Width is
            ' set.
            Dim tbl As New XElement(W + "tbl")
            For Each tr As XmlElement In Layout.Children(t, "tr")
                Dim row As New XElement(W + "tr")
                If Attr.Bool(tr, "HeadingFormat") Then row.Add(New XElement(W + "trPr", New XElement(W + "tblHeader")))
                For Each tc As XmlElement In Layout.Children(tr, "tc")
                    Dim cell As New XElement(W + "tc")
                    If tc.HasAttribute("Width") Then cell.Add(New XElement(W + "tcPr", New XElement(W + "tcW", New XAttribute(W + "w", Twips(Attr.Sng(tc, "Width"))), New XAttribute(W + "type", "dxa"))))
                    Dim ps As List(Of XmlElement) = Layout.Children(tc, "p")
                    If ps.Count = 0 Then
                        cell.Add(Paragraph(ctx, tc, tc))
                    Else
                        cell.Add(ps.Select(Function(p) Paragraph(ctx, p, p)))
                    End If
                    row.Add(cell)
                Next
                tbl.Add(row)
            Next
            Return tbl
        End Function

        ''' <summary>要素またはそれを含む要素が自ら設定している値（スタイルと既定値は除く）</summary>
        Private Function Direct(el As XmlElement, name As String) As String
            Dim e As XmlNode = el
            Do While TypeOf e Is XmlElement
                Dim x As XmlElement = DirectCast(e, XmlElement)
                If x.HasAttribute(name) Then Return x.GetAttribute(name)
                e = e.ParentNode
            Loop
            Return Nothing
        End Function

        Private Function Twips(points As Single) As String
            Return CInt(Math.Round(points * 20)).ToString
        End Function

        Private Function PPr(p As XElement) As XElement
            Dim result As XElement = p.Element(W + "pPr")
            If result Is Nothing Then
                result = New XElement(W + "pPr")
                p.AddFirst(result)
            End If
            Return result
        End Function

        Private Function Paragraph(ctx As Context, p As XmlElement, content As XmlElement) As XElement
            Dim para As New XElement(W + "p")
            Dim pPr As New XElement(W + "pPr")
            If p.HasAttribute("Style") Then pPr.Add(New XElement(W + "pStyle", New XAttribute(W + "val", p.GetAttribute("Style"))))
            Dim listType As String = Direct(p, "ListFormat.ListType")
            If listType IsNot Nothing AndAlso Attr.Int(listType) <> 0 Then
                Dim level As String = Direct(p, "ListFormat.ListLevelNumber")
                pPr.Add(New XElement(W + "numPr",
                    New XElement(W + "ilvl", New XAttribute(W + "val", If(level Is Nothing, 0, Attr.Int(level) - 1))),
                    New XElement(W + "numId", New XAttribute(W + "val", If(Direct(p, "ListFormat.NumId"), "1")))))
            End If

            Dim spacing As New XElement(W + "spacing")
            Dim before As String = Direct(p, "SpaceBefore")
            If before IsNot Nothing Then spacing.Add(New XAttribute(W + "before", Twips(Attr.Sng(before))))
            Dim after As String = Direct(p, "SpaceAfter")
            If after IsNot Nothing Then spacing.Add(New XAttribute(W + "after", Twips(Attr.Sng(after))))
            Dim line As String = Direct(p, "LineSpacing")
            If line IsNot Nothing Then
                Select Case Attr.Int(Attr.Resolve(p, "LineSpacingRule"))
                    Case 3
                        spacing.Add(New XAttribute(W + "line", Twips(Attr.Sng(line))), New XAttribute(W + "lineRule", "atLeast"))
                    Case 4
                        spacing.Add(New XAttribute(W + "line", Twips(Attr.Sng(line))), New XAttribute(W + "lineRule", "exact"))
                    Case Else
                        spacing.Add(New XAttribute(W + "line", CInt(Math.Round(Attr.Sng(line) * 20))), New XAttribute(W + "lineRule", "auto"))
                End Select
            End If
            If spacing.HasAttributes Then pPr.Add(spacing)

            Dim ind As New XElement(W + "ind")
            Dim leftChars As String = Direct(p, "CharacterUnitLeftIndent")
            If leftChars IsNot Nothing Then ind.Add(New XAttribute(W + "leftChars", CInt(Attr.Sng(leftChars) * 100)))
            Dim left As String = Direct(p, "LeftIndent")
            If left IsNot Nothing Then ind.Add(New XAttribute(W + "left", Twips(Attr.Sng(left))))
            Dim right As String = Direct(p, "RightIndent")
            If right IsNot Nothing Then ind.Add(New XAttribute(W + "right", Twips(Attr.Sng(right))))
            Dim firstChars As String = Direct(p, "CharacterUnitFirstLineIndent")
            If firstChars IsNot Nothing Then
                Dim v As Single = Attr.Sng(firstChars)
                ind.Add(New XAttribute(W + If(v < 0, "hangingChars", "firstLineChars"), CInt(Math.Abs(v) * 100)))
            End If
            Dim first As String = Direct(p, "FirstLineIndent")
            If first IsNot Nothing Then
                Dim v As Single = Attr.Sng(first)
                ind.Add(New XAttribute(W + If(v < 0, "hanging", "firstLine"), Twips(Math.Abs(v))))
            End If
            If ind.HasAttributes Then pPr.Add(ind)

            Dim alignment As String = Direct(p, "Alignment")
            If alignment IsNot Nothing Then
                Dim names As String() = {"left", "center", "right", "both", "distribute"}
                Dim a As Integer = Attr.Int(alignment)
                ' Alignment numbers 5 and above are dropped here, while Word writes a w:jc value
                ' for those alignments too.
                If a >= 0 AndAlso a < names.Length Then pPr.Add(New XElement(W + "jc", New XAttribute(W + "val", names(a))))
            End If
            Dim markProps As XElement = RPr(p)
            If markProps IsNot Nothing Then pPr.Add(markProps)
            If pPr.HasElements Then para.Add(pPr)

            AddInline(ctx, content, para, False)
            Return para
        End Function

        Private Sub AddInline(ctx As Context, parent As XmlElement, target As XElement, deleted As Boolean)
            For Each n As XmlNode In parent.ChildNodes
                Select Case n.NodeType
                    Case XmlNodeType.Text, XmlNodeType.Whitespace, XmlNodeType.SignificantWhitespace, XmlNodeType.CDATA
                        If parent.LocalName = "tc" AndAlso n.NodeType = XmlNodeType.Whitespace Then Continue For
                        AddText(n.Value, parent, target, deleted)
                    Case XmlNodeType.Element
                        Dim e As XmlElement = DirectCast(n, XmlElement)
                        Select Case e.LocalName
                            Case "r", "comment"
                                AddInline(ctx, e, target, deleted)
                            Case "ins", "del"
                                ctx.NextId += 1
                                Dim change As New XElement(W + e.LocalName, New XAttribute(W + "id", ctx.NextId), New XAttribute(W + "author", e.GetAttribute("Author")))
                                AddInline(ctx, e, change, e.LocalName = "del")
                                target.Add(change)
                            Case "hyperlink"
                                ' The w:hyperlink gets neither r:id nor w:anchor, and the package
                                ' has no relationship parts, so the link target is lost, while
                                ' Word records the target through one of these.
                                Dim link As New XElement(W + "hyperlink")
                                AddInline(ctx, e, link, deleted)
                                target.Add(link)
                            Case "sdt"
                                Dim content As New XElement(W + "sdtContent")
                                AddInline(ctx, e, content, deleted)
                                target.Add(New XElement(W + "sdt", New XElement(W + "sdtPr", New XElement(W + "alias", New XAttribute(W + "val", e.GetAttribute("Title")))), content))
                            Case "footnote", "endnote"
                                ' The reference id comes from the same counter as revisions and
                                ' drawings, and no footnotes or endnotes part is built, so unlike
                                ' Word the id points to no note.
                                ctx.NextId += 1
                                target.Add(Run(e, New XElement(W + (e.LocalName & "Reference"), New XAttribute(W + "id", ctx.NextId))))
                            Case "sym"
                                target.Add(Run(e, New XElement(W + "sym", New XAttribute(W + "font", e.GetAttribute("Font")), New XAttribute(W + "char", e.GetAttribute("Char")))))
                            Case "inlineShape", "shape"
                                ctx.NextId += 1
                                Dim inline As Boolean = e.LocalName = "inlineShape"
                                ' Unlike Word, the drawing has no wp:extent, and a picture has no
                                ' blip or image part, so only the docPr and cNvPr names and the
                                ' description can be read from it.
                                target.Add(Run(e, New XElement(W + "drawing", New XElement(WP + If(inline, "inline", "anchor"),
                                    New XElement(WP + "docPr", New XAttribute("id", ctx.NextId), New XAttribute("name", e.GetAttribute("Name")), New XAttribute("descr", e.GetAttribute("AlternativeText"))),
                                    Graphic(e, Attr.Int(e, "Type") = If(inline, 3, 13))))))
                        End Select
                End Select
            Next
        End Sub

        Private Function Graphic(e As XmlElement, isPicture As Boolean) As XElement
            Dim data As New XElement(A + "graphicData", New XAttribute("uri", If(isPicture, Pic.NamespaceName, "http://schemas.openxmlformats.org/drawingml/2006/diagram")))
            If isPicture Then data.Add(New XElement(Pic + "pic", New XElement(Pic + "nvPicPr", New XElement(Pic + "cNvPr", New XAttribute("id", 0), New XAttribute("name", e.GetAttribute("Name"))))))
            Return New XElement(A + "graphic", data)
        End Function

        ''' <summary>文字列を w:r にする。タブのない部分ごと、タブごとに一つ。改ページは w:br</summary>
        Private Sub AddText(text As String, src As XmlElement, target As XElement, deleted As Boolean)
            Dim sb As New Text.StringBuilder
            Dim flush As Action = Sub()
                                      If sb.Length > 0 Then
                                          target.Add(Run(src, New XElement(W + If(deleted, "delText", "t"), New XAttribute(XNamespace.Xml + "space", "preserve"), sb.ToString)))
                                          sb.Clear()
                                      End If
                                  End Sub
            For Each c As Char In text
                Select Case c
                    Case vbTab
                        flush()
                        target.Add(Run(src, New XElement(W + "tab")))
                    Case ChrW(12)
                        flush()
                        target.Add(Run(src, New XElement(W + "br", New XAttribute(W + "type", "page"))))
                    ' Control characters other than tab and form feed are dropped, so a manual
                    ' line break (character 11) yields nothing here, while Word writes it as a
                    ' w:br.
                    Case Else
                        If AscW(c) >= 32 Then sb.Append(c)
                End Select
            Next
            flush()
        End Sub

        Private Function Run(src As XmlElement, content As XElement) As XElement
            Return New XElement(W + "r", RPr(src), content)
        End Function

        ''' <summary>要素とそれを含む要素が設定した文字書式（スキーマの順）。なければ Nothing</summary>
        Private Function RPr(src As XmlElement) As XElement
            Dim props As New XElement(W + "rPr")
            Dim name As String = Direct(src, "Font.Name")
            If name IsNot Nothing Then props.Add(New XElement(W + "rFonts", New XAttribute(W + "ascii", name), New XAttribute(W + "eastAsia", name), New XAttribute(W + "hAnsi", name)))
            For Each pair As String() In {New String() {"Font.Bold", "b", "bCs"}, New String() {"Font.Italic", "i", "iCs"}, New String() {"Font.StrikeThrough", "strike", Nothing},
                                          New String() {"Font.Shadow", "shadow", Nothing}, New String() {"Font.Hidden", "vanish", Nothing}}
                Dim v As String = Direct(src, pair(0))
                If v Is Nothing Then Continue For
                For Each tag As String In pair.Skip(1).Where(Function(t) t IsNot Nothing)
                    props.Add(If(Attr.Bool(v), New XElement(W + tag), New XElement(W + tag, New XAttribute(W + "val", "0"))))
                Next
            Next
            Dim theme As String = Direct(src, "Font.TextColor.ObjectThemeColor")
            If Direct(src, "Font.Color") IsNot Nothing OrElse Direct(src, "Font.ColorIndex") IsNot Nothing OrElse theme IsNot Nothing Then
                Dim color As New XElement(W + "color", New XAttribute(W + "val", Hex(Attr.ResolveColor(src, False))))
                If theme IsNot Nothing AndAlso Attr.Int(theme) >= 0 AndAlso Attr.Int(theme) < ThemeColors.Length Then color.Add(New XAttribute(W + "themeColor", ThemeColors(Attr.Int(theme))))
                props.Add(color)
            End If
            Dim size As String = Direct(src, "Font.Size")
            If size IsNot Nothing Then
                Dim halfPoints As Integer = CInt(Math.Round(Attr.Sng(size) * 2))
                props.Add(New XElement(W + "sz", New XAttribute(W + "val", halfPoints)), New XElement(W + "szCs", New XAttribute(W + "val", halfPoints)))
            End If
            Dim underline As String = Direct(src, "Font.Underline")
            If underline IsNot Nothing Then
                Dim names As New Dictionary(Of Integer, String) From {{0, "none"}, {1, "single"}, {2, "words"}, {3, "double"}, {4, "dotted"}}
                Dim u As String = Nothing
                ' Underline numbers above 4, such as the thick or wavy ones, are written as
                ' "single" here, while Word writes the matching w:u value.
                If Not names.TryGetValue(Attr.Int(underline), u) Then u = "single"
                props.Add(New XElement(W + "u", New XAttribute(W + "val", u)))
            End If
            Return If(props.HasElements, props, Nothing)
        End Function

        ''' <summary>WdColor（BGR）を RRGGBB にする。自動は "auto"</summary>
        Private Function Hex(color As Integer) As String
            If color = -16777216 Then Return "auto"
            Return String.Format("{0:X2}{1:X2}{2:X2}", color And &HFF, (color >> 8) And &HFF, (color >> 16) And &HFF)
        End Function

        ''' <summary>セクションのプロパティ: ページ罫線（ページの端から測るときは offsetFrom="page"）</summary>
        Private Function SectionProperties(section As XmlElement) As XElement
            ' Word's w:sectPr always holds page size and margins, but here it holds page borders
            ' only, so it is empty when Borders.Enable is off.
            Dim sectPr As New XElement(W + "sectPr")
            If Attr.Bool(section, "Borders.Enable") Then
                Dim borders As New XElement(W + "pgBorders")
                If Attr.Int(section, "Borders.DistanceFrom") = 1 Then borders.Add(New XAttribute(W + "offsetFrom", "page"))
                ' Every outside line style except wavy becomes "single", and the space is fixed at
                ' 24 points on every side, whereas Word writes each side's own line style and the
                ' set distances.
                Dim style As String = If(Attr.Int(section, "Borders.OutsideLineStyle") = 18, "wave", "single")
                For Each side As String In {"top", "left", "bottom", "right"}
                    borders.Add(New XElement(W + side, New XAttribute(W + "val", style), New XAttribute(W + "sz", Attr.Int(section, "Borders.OutsideLineWidth")),
                        New XAttribute(W + "space", 24), New XAttribute(W + "color", Hex(Attr.Int(section, "Borders.OutsideColor") And &HFFFFFF))))
                Next
                sectPr.Add(borders)
            End If
            Return sectPr
        End Function

        ''' <summary>番号定義のパート: ストーリーで使う ListFormat.NumId ごとのリストとそのレベル、タイトルごとの画像の行頭文字</summary>
        Private Function Numbering(story As Story) As XElement
            Dim result As New XElement(W + "numbering", New XAttribute(XNamespace.Xmlns + "w", W.NamespaceName),
                New XAttribute(XNamespace.Xmlns + "v", V.NamespaceName), New XAttribute(XNamespace.Xmlns + "o", O.NamespaceName),
                New XAttribute(XNamespace.Xmlns + "r", R.NamespaceName))
            Dim levels As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, XmlElement))
            For Each s As Span In story.Layout.Paras
                Dim listType As String = Direct(s.Element, "ListFormat.ListType")
                If listType Is Nothing OrElse Attr.Int(listType) = 0 Then Continue For
                Dim numId As Integer = Attr.Int(If(Direct(s.Element, "ListFormat.NumId"), "1"))
                Dim level As Integer = Attr.Int(If(Direct(s.Element, "ListFormat.ListLevelNumber"), "1")) - 1
                If Not levels.ContainsKey(numId) Then levels(numId) = New SortedDictionary(Of Integer, XmlElement)
                If Not levels(numId).ContainsKey(level) Then levels(numId)(level) = s.Element
            Next
            Dim pictures As New List(Of String)
            Dim abstracts As New List(Of XElement)
            For Each list As KeyValuePair(Of Integer, SortedDictionary(Of Integer, XmlElement)) In levels
                Dim abstractNum As New XElement(W + "abstractNum", New XAttribute(W + "abstractNumId", list.Key))
                For Each level As KeyValuePair(Of Integer, XmlElement) In list.Value
                    ' lvlText receives ListFormat.ListString as it stands, such as "1." for a
                    ' numbered level, whereas Word writes a pattern with level placeholders such
                    ' as "%1.".
                    Dim lvl As New XElement(W + "lvl", New XAttribute(W + "ilvl", level.Key),
                        New XElement(W + "numFmt", New XAttribute(W + "val", If(Attr.Int(Direct(level.Value, "ListFormat.ListType")) = 2, "bullet", "decimal"))),
                        New XElement(W + "lvlText", New XAttribute(W + "val", If(Direct(level.Value, "ListFormat.ListString"), ""))))
                    Dim picture As String = Direct(level.Value, "ListFormat.PictureBullet")
                    If picture IsNot Nothing Then
                        If Not pictures.Contains(picture) Then pictures.Add(picture)
                        lvl.Add(New XElement(W + "lvlPicBulletId", New XAttribute(W + "val", pictures.IndexOf(picture))))
                    End If
                    abstractNum.Add(lvl)
                Next
                abstracts.Add(abstractNum)
            Next
            For k As Integer = 0 To pictures.Count - 1
                ' The imagedata r:id names a relationship that the package does not hold, and
                ' o:title takes the bullet's title, so unlike Word no picture data can be reached
                ' from it.
                result.Add(New XElement(W + "numPicBullet", New XAttribute(W + "numPicBulletId", k),
                    New XElement(W + "pict", New XElement(V + "shape", New XElement(V + "imagedata", New XAttribute(R + "id", "rIdPic" & k), New XAttribute(O + "title", pictures(k)))))))
            Next
            result.Add(abstracts)
            For Each numId As Integer In levels.Keys
                result.Add(New XElement(W + "num", New XAttribute(W + "numId", numId), New XElement(W + "abstractNumId", New XAttribute(W + "val", numId))))
            Next
            Return result
        End Function
    End Module

End Namespace
