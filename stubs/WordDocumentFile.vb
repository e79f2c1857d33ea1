' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): the stand-in's own
' document file format, and the text layout Word's ranges are measured on. It is not Word's format.
'
' DOCUMENT FILE FORMAT (UTF-8 XML; any extension: .docx, .doc, .dotx, .dot). Attribute names are Word
' property names (dotted paths for sub-objects); numbers use Word's enum values, lengths are points,
' "booleans" are -1/0. Absent attributes take the defaults below. Characters XML 1.0 forbids are written
' as character references (&#12; page break, &#7;, &#2;) and read with CheckCharacters off.
'   <document>                  root. Attributes: TrackRevisions, Bibliography.BibliographyStyle,
'                               FootnoteOptions.NumberStyle, FootnoteOptions.LayoutColumns,
'                               EndnoteOptions.NumberStyle, CustomXMLParts.Count; Font.* / paragraph
'                               attributes here apply to the whole document.
'   <properties Title=".." Keywords=".."/>   BuiltInDocumentProperties (names = WdBuiltInProperty without "wdProperty").
'   <style NameLocal="標準" Font.Name=".." LineSpacing=".." …/>   a style: Font.* and paragraph attributes;
'                               "標準" is the default style of every paragraph.
'   <source>…</source>          a bibliography source: plain elements without namespace, e.g.
'                               <SourceType>Book</SourceType><Author><Author><NameList><Person><Last>..</Last>…;
'                               Source.Field(path) reads that path with any "b:" prefixes dropped.
'   <background Fill.ForeColor.RGB=".." Fill.ForeColor.ObjectThemeColor=".." Fill.ForeColor.TintAndShade=".." Fill.Visible="-1"/>
'   <section>                   optional: when used, every block goes in one; without it <document> is the one section
'                               and holds its attributes and headers. Attributes PageSetup.*
'                               (TopMargin BottomMargin LeftMargin RightMargin PageWidth PageHeight PaperSize
'                               Orientation SectionStart TextColumns.Count TextColumns.LineBetween TextColumns.Spacing
'                               TextColumns.1.Width …) and Borders.* (Enable OutsideLineStyle OutsideLineWidth
'                               OutsideColor Shadow DistanceFrom: 1 = measured from the page edge). The last
'                               paragraph of every section but the last ends in a section break (Chr(12)) instead
'                               of its paragraph mark.
'     <header Index="1|2|3"> / <footer Index="..">   a header/footer story (1 primary, 2 first page, 3 even): <p>, <table>, <shape>.
'   Blocks (in <document>, <section>, <header>, <footer>, <toc>):
'   <p>text</p>                 a paragraph. Everything inside <p> counts as text (do not indent inside it); a TAB
'                               as a literal tab. Attributes: Style, Alignment, LeftIndent, RightIndent,
'                               FirstLineIndent, CharacterUnitLeftIndent, CharacterUnitFirstLineIndent (negative =
'                               hanging), LineSpacing, LineSpacingRule, SpaceBefore, SpaceAfter,
'                               ListFormat.ListType, ListFormat.ListString, ListFormat.ListLevelNumber,
'                               ListFormat.NumId (numbering id in WordOpenXML, default 1), ListFormat.PictureBullet
'                               (title of a picture bullet), Revision.Type (3 or 10) + Revision.FormatDescription
'                               (a formatting revision over the whole paragraph), and Font.* for the whole paragraph.
'   <table PreferredWidthType PreferredWidth Spacing ApplyStyleHeadingRows Borders.InsideLineStyle …>
'     <tr Height HeadingFormat>  a row;  <tc Width TopPadding BottomPadding>cell text</tc> or <tc><p/>…</tc>.
'   <toc UpperHeadingLevel LowerHeadingLevel RightAlignPageNumbers TabLeader IncludePageNumbers><p/>…</toc>
'                               a table of contents: its paragraphs are its Range.
'   Inside a paragraph (or inline cell):
'   <r Font.Name Font.Size Font.Bold Font.Italic Font.Underline Font.Color Font.ColorIndex
'      Font.TextColor.ObjectThemeColor Font.Hidden Font.Shadow Font.StrikeThrough Font.TextShadow.Type
'      Font.TextShadow.Style Font.Line.ForeColor.RGB>text</r>   a run with its own formatting.
'   <ins Author>…</ins>, <del Author>…</del>   tracked insertion / deletion (deleted text stays in Range.Text).
'   <comment Text=".." Done="-1" Creator="..">scope</comment>   a comment on the text it wraps.
'   <footnote Text=".."/>, <endnote Text=".."/>   a note; its reference mark is Chr(2) in the text.
'   <hyperlink Address="..">text</hyperlink>;  <sdt Title="..">text</sdt> (content control, alias = Title).
'   <sym Font="Wingdings" Char="F028"/>   a symbol character (its text is Char less F000 when above F000).
'   <inlineShape Type="3|15" Name Height Width AlternativeText>   an inline picture/SmartArt, "/" in the text;
'     children <pictureEffect Type=".."><parameter Value=".."/></pictureEffect> and
'     <smartArt Layout.Category Layout.Name QuickStyle.Name Color.Name Reverse><node Text=".."><node …/></node></smartArt>.
'   <shape Name Type="13" AlternativeText WrapFormat.Type WrapFormat.Side WrapFormat.DistanceRight Fill.* TextEffect.FontName TextEffect.Text/>
'                               a floating shape anchored in the paragraph (no character in the text).
' FORMATTING of a character: its <r>, then every enclosing element up to <document>, then the paragraph's
' Style, then 標準, then the defaults. Put formatting meant for a whole paragraph on <p>: the paragraph
' mark takes it from there, and a paragraph's Range.Font is "mixed" when runs and mark differ.
' Font.Color (WdColor) and Font.ColorIndex (WdColorIndex) each derive the other; TextColor.RGB is Font.Color.
' WordOpenXML shows only formatting set on elements (runs, paragraphs, containers), not styles or defaults.
' TEXT MODEL: a paragraph ends in vbCr; a cell's last paragraph in vbCr & Chr(7); each row ends in an
' end-of-row mark vbCr & Chr(7), which is a paragraph of its own in Paragraphs. Positions (Range.Start/End,
' Document.Range(start, end)) are indexes into Document.Range().Text, every character counting one.
' Pages (ComputeStatistics) = 1 + the Chr(12)s of the main text. A table has as many Columns as its widest
' row has cells; Column(i).Width is the Width of cell i in the first row that has one. Selection.TypeText inserts into the
' paragraph at the insertion point (as <ins> when TrackRevisions is on).
' DEFAULTS: Font.Name 游明朝, Font.Size 10.5, automatic colour, LineSpacing 12 (single), PreferredWidthType 1,
' A4 portrait page (595.3 x 841.9) with 99.25/85.05 margins and one text column; everything else 0 / "".
Imports System.Xml
Imports System.Text
Imports System.Globalization

Namespace WordStandIn

    ''' <summary>ストーリーの本文のうち、一つの要素に属する部分</summary>
    Friend Class Span
        Public Element As XmlElement
        Public Start As Integer
        Public [End] As Integer
    End Class

    ''' <summary>一つのストーリー（本文、ヘッダー、注、コメント）の文字列と、その中の各要素の位置</summary>
    Friend Class Layout
        Public Text As String
        ''' <summary>文字ごと: 書式の元になる要素（r、段落、注など）</summary>
        Public ReadOnly Src As New List(Of XmlElement)
        ''' <summary>文字ごと: その文字を持つテキストノードと位置（記号・オブジェクトは Nothing）</summary>
        Public ReadOnly Nodes As New List(Of XmlNode)
        Public ReadOnly Offsets As New List(Of Integer)
        Public ReadOnly Paras As New List(Of Span)
        Public ReadOnly Tables As New List(Of Span)
        Public ReadOnly Rows As New List(Of Span)
        Public ReadOnly Cells As New List(Of Span)
        Public ReadOnly Sections As New List(Of Span)
        Public ReadOnly Tocs As New List(Of Span)
        Public ReadOnly Comments As New List(Of Span)
        Public ReadOnly Footnotes As New List(Of Span)
        Public ReadOnly Endnotes As New List(Of Span)
        Public ReadOnly InlineShapes As New List(Of Span)
        Public ReadOnly Shapes As New List(Of Span)
        Public ReadOnly Hyperlinks As New List(Of Span)
        Public ReadOnly Revisions As New List(Of Span)
        Private ReadOnly _ByElement As New Dictionary(Of XmlElement, Span)
        Private ReadOnly _Sb As New StringBuilder

        Public Function SpanOf(el As XmlElement) As Span
            Dim s As Span = Nothing
            If _ByElement.TryGetValue(el, s) Then Return s
            Throw New Runtime.InteropServices.COMException("The object has been deleted.")
        End Function

        ''' <summary>ストーリーの根の要素を配置する。注・コメントは Text 属性に本文を持ち、その他はブロックを持つ</summary>
        Public Sub New(root As XmlElement)
            Select Case root.LocalName
                Case "footnote", "endnote", "comment"
                    For Each c As Char In root.GetAttribute("Text") & vbCr
                        Add(c, root)
                    Next
                Case Else
                    If Not root.ChildNodes.OfType(Of XmlElement).Any(Function(e) e.LocalName = "p" OrElse e.LocalName = "table" OrElse e.LocalName = "toc" OrElse e.LocalName = "section") Then
                        ' A story without blocks still ends in a paragraph mark.
                        Add(ChrW(13), root)
                        Record(Paras, root, 0)
                        Record(Me.Sections, root, 0)
                        Text = _Sb.ToString
                        Return
                    End If
                    Dim sections As List(Of XmlElement) = Children(root, "section")
                    If sections.Count = 0 Then sections.Add(root)
                    For i As Integer = 0 To sections.Count - 1
                        Dim start As Integer = _Sb.Length
                        Dim lastP As XmlElement = Nothing
                        If i < sections.Count - 1 Then lastP = LastParagraph(sections(i))
                        Blocks(sections(i), lastP)
                        Record(Me.Sections, sections(i), start)
                    Next
            End Select
            Text = _Sb.ToString
        End Sub

        Private Sub Blocks(container As XmlElement, sectionBreakP As XmlElement)
            For Each b As XmlElement In container.ChildNodes.OfType(Of XmlElement)
                Select Case b.LocalName
                    Case "p"
                        Paragraph(b, b, If(b Is sectionBreakP, ChrW(12), vbCr))
                    Case "toc"
                        Dim start As Integer = _Sb.Length
                        Blocks(b, sectionBreakP)
                        Record(Tocs, b, start)
                    Case "table"
                        Table(b)
                End Select
            Next
        End Sub

        Private Sub Table(t As XmlElement)
            Dim tStart As Integer = _Sb.Length
            For Each tr As XmlElement In Children(t, "tr")
                Dim rStart As Integer = _Sb.Length
                For Each tc As XmlElement In Children(tr, "tc")
                    Dim cStart As Integer = _Sb.Length
                    Dim ps As List(Of XmlElement) = Children(tc, "p")
                    If ps.Count = 0 Then
                        Paragraph(tc, tc, vbCr & ChrW(7))
                    Else
                        For k As Integer = 0 To ps.Count - 1
                            Paragraph(ps(k), ps(k), If(k = ps.Count - 1, vbCr & ChrW(7), vbCr))
                        Next
                    End If
                    Record(Cells, tc, cStart)
                Next
                ' The end-of-row mark is a paragraph of its own.
                Dim markStart As Integer = _Sb.Length
                Add(ChrW(13), tr)
                Add(ChrW(7), tr)
                Record(Paras, tr, markStart)
                Record(Rows, tr, rStart, False)
            Next
            Record(Tables, t, tStart)
        End Sub

        Private Sub Paragraph(p As XmlElement, content As XmlElement, mark As String)
            Dim start As Integer = _Sb.Length
            Dim revision As Span = Nothing
            If p.HasAttribute("Revision.Type") Then
                revision = New Span With {.Element = p, .Start = start}
                Revisions.Add(revision)
            End If
            Inline(content)
            For Each c As Char In mark
                Add(c, p)
            Next
            Record(Paras, p, start)
            If revision IsNot Nothing Then revision.End = _Sb.Length
        End Sub

        Private Sub Inline(parent As XmlElement)
            For Each n As XmlNode In parent.ChildNodes
                Select Case n.NodeType
                    Case XmlNodeType.Text, XmlNodeType.Whitespace, XmlNodeType.SignificantWhitespace, XmlNodeType.CDATA
                        If parent.LocalName = "tc" AndAlso n.NodeType = XmlNodeType.Whitespace Then Continue For
                        For k As Integer = 0 To n.Value.Length - 1
                            Add(n.Value(k), parent, n, k)
                        Next
                    Case XmlNodeType.Element
                        Dim e As XmlElement = DirectCast(n, XmlElement)
                        Dim start As Integer = _Sb.Length
                        Select Case e.LocalName
                            Case "r", "sdt"
                                Inline(e)
                            Case "ins", "del"
                                Inline(e)
                                Record(Revisions, e, start)
                            Case "comment"
                                Inline(e)
                                Record(Comments, e, start)
                            Case "hyperlink"
                                Inline(e)
                                Record(Hyperlinks, e, start)
                            Case "footnote"
                                Add(ChrW(2), e)
                                Record(Footnotes, e, start)
                            Case "endnote"
                                Add(ChrW(2), e)
                                Record(Endnotes, e, start)
                            Case "inlineShape"
                                Add("/"c, e)
                                Record(InlineShapes, e, start)
                            Case "sym"
                                Dim code As Integer = Convert.ToInt32(e.GetAttribute("Char"), 16)
                                Add(ChrW(If(code >= &HF000, code - &HF000, code)), e)
                            Case "shape"
                                Record(Shapes, e, start)
                        End Select
                End Select
            Next
        End Sub

        Private Sub Add(c As Char, source As XmlElement, Optional node As XmlNode = Nothing, Optional offset As Integer = 0)
            _Sb.Append(c)
            Src.Add(source)
            Nodes.Add(node)
            Offsets.Add(offset)
        End Sub

        Private Sub Record(list As List(Of Span), el As XmlElement, start As Integer, Optional byElement As Boolean = True)
            Dim s As New Span With {.Element = el, .Start = start, .End = _Sb.Length}
            list.Add(s)
            If byElement Then _ByElement(el) = s
        End Sub

        Private Shared Function LastParagraph(container As XmlElement) As XmlElement
            Dim last As XmlElement = container.ChildNodes.OfType(Of XmlElement).LastOrDefault(Function(e) e.LocalName = "p" OrElse e.LocalName = "toc" OrElse e.LocalName = "table")
            If last IsNot Nothing AndAlso last.LocalName = "toc" Then Return LastParagraph(last)
            If last IsNot Nothing AndAlso last.LocalName = "p" Then Return last
            Return Nothing
        End Function

        Public Shared Function Children(el As XmlElement, name As String) As List(Of XmlElement)
            Return el.ChildNodes.OfType(Of XmlElement).Where(Function(e) e.LocalName = name).ToList
        End Function

        ''' <summary>[start, end) と重なる段落。範囲が空なら start を含む段落</summary>
        Public Function ParasIn(start As Integer, [end] As Integer) As List(Of Span)
            Return Paras.Where(Function(p) Overlaps(p, start, [end])).ToList
        End Function

        Public Shared Function Overlaps(s As Span, start As Integer, [end] As Integer) As Boolean
            If start = [end] Then Return s.Start <= start AndAlso start < s.End
            Return s.Start < [end] AndAlso start < s.End
        End Function
    End Class

    ''' <summary>文書のストーリー。根の要素と配置（文書が変わると作り直す）</summary>
    Friend Class Story
        Public ReadOnly Doc As Microsoft.Office.Interop.Word._Document
        Public ReadOnly Root As XmlElement
        Private _Layout As Layout
        Private _Version As Integer = -1

        Public Sub New(doc As Microsoft.Office.Interop.Word._Document, root As XmlElement)
            Me.Doc = doc
            Me.Root = root
        End Sub

        Public ReadOnly Property Layout As Layout
            Get
                If _Layout Is Nothing OrElse _Version <> Doc.Version Then
                    _Layout = New Layout(Root)
                    _Version = Doc.Version
                End If
                Return _Layout
            End Get
        End Property

        ''' <summary>ストーリー全体の範囲。注・コメントの範囲は最後の段落記号を含まない</summary>
        Public ReadOnly Property Content As Microsoft.Office.Interop.Word.Range
            Get
                Dim length As Integer = Layout.Text.Length
                Select Case Root.LocalName
                    Case "footnote", "endnote", "comment"
                        length -= 1
                End Select
                Return New Microsoft.Office.Interop.Word.Range(Me, 0, length)
            End Get
        End Property

        ''' <summary>要素 el の部分の範囲</summary>
        Public Function RangeOf(el As XmlElement) As Microsoft.Office.Interop.Word.Range
            Return RangeOf(Layout.SpanOf(el))
        End Function

        Public Function RangeOf(s As Span) As Microsoft.Office.Interop.Word.Range
            Return New Microsoft.Office.Interop.Word.Range(Me, s.Start, s.End)
        End Function

        ''' <summary>位置 pos の前（そこにある r または段落の中）に文字列を挿入する。指定があれば挿入の履歴とする</summary>
        Public Sub Insert(pos As Integer, text As String, tracked As Boolean)
            Dim lay As Layout = Layout
            Dim xd As XmlDocument = Root.OwnerDocument
            Dim newNode As XmlNode
            If tracked Then
                newNode = xd.CreateElement("ins")
                newNode.AppendChild(xd.CreateTextNode(text))
            Else
                newNode = xd.CreateTextNode(text)
            End If
            Dim node As XmlNode = lay.Nodes(pos)
            If node IsNot Nothing Then
                ' Split the text node at the position and put the new text between the halves.
                Dim rest As XmlNode = xd.CreateTextNode(node.Value.Substring(lay.Offsets(pos)))
                node.ParentNode.InsertAfter(rest, node)
                node.Value = node.Value.Substring(0, lay.Offsets(pos))
                rest.ParentNode.InsertBefore(newNode, rest)
            Else
                Dim src As XmlElement = lay.Src(pos)
                Select Case src.LocalName
                    Case "tr"
                        Throw New Runtime.InteropServices.COMException("Text cannot be typed at an end-of-row mark.")
                    Case "p", "tc"
                        ' A paragraph mark: the text goes at the end of the paragraph.
                        src.AppendChild(newNode)
                    Case Else
                        src.ParentNode.InsertBefore(newNode, src)
                End Select
            End If
            Doc.Version += 1
        End Sub
    End Class

    ''' <summary>文書ファイルの属性を Word の型の値として読む</summary>
    Friend Module Attr
        Public Const Undefined As Integer = 9999999
        Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>どの要素も設定していない書式の既定値</summary>
        Private ReadOnly Defaults As New Dictionary(Of String, String) From {
            {"Font.Name", "游明朝"}, {"Font.Size", "10.5"}, {"Font.Color", "-16777216"}, {"Font.ColorIndex", "0"},
            {"Font.TextColor.ObjectThemeColor", "-1"}, {"LineSpacing", "12"}, {"ListFormat.ListLevelNumber", "1"},
            {"ListFormat.ListString", ""}, {"PageSetup.PageWidth", "595.3"}, {"PageSetup.PageHeight", "841.9"},
            {"PageSetup.PaperSize", "7"}, {"PageSetup.SectionStart", "2"}, {"PageSetup.TopMargin", "99.25"},
            {"PageSetup.BottomMargin", "85.05"}, {"PageSetup.LeftMargin", "85.05"}, {"PageSetup.RightMargin", "85.05"},
            {"PageSetup.TextColumns.Count", "1"}, {"PreferredWidthType", "1"}}

        Public Function Str(el As XmlElement, name As String) As String
            If el IsNot Nothing AndAlso el.HasAttribute(name) Then Return el.GetAttribute(name)
            Dim d As String = Nothing
            If Defaults.TryGetValue(name, d) Then Return d
            Return Nothing
        End Function

        Public Function Sng(value As String) As Single
            If String.IsNullOrEmpty(value) Then Return 0
            Return Single.Parse(value, Inv)
        End Function

        Public Function Int(value As String) As Integer
            If String.IsNullOrEmpty(value) Then Return 0
            Select Case value.ToLowerInvariant
                Case "true"
                    Return -1
                Case "false"
                    Return 0
            End Select
            Return CInt(Double.Parse(value, Inv))
        End Function

        Public Function Bool(value As String) As Boolean
            Return Int(value) <> 0
        End Function

        Public Function Sng(el As XmlElement, name As String) As Single
            Return Sng(Str(el, name))
        End Function

        Public Function Int(el As XmlElement, name As String) As Integer
            Return Int(Str(el, name))
        End Function

        Public Function Bool(el As XmlElement, name As String) As Boolean
            Return Bool(Str(el, name))
        End Function

        ''' <summary>Word の整数の真偽値（真は -1）</summary>
        Public Function IntBool(el As XmlElement, name As String) As Integer
            Return If(Bool(el, name), -1, 0)
        End Function

        ''' <summary>値がすべて同じならその値、混在していれば（値がなくても）mixed</summary>
        Public Function Common(Of T)(values As IEnumerable(Of T), mixed As T) As T
            Dim distinct As List(Of T) = values.Distinct.ToList
            Return If(distinct.Count = 1, distinct(0), mixed)
        End Function

        Public Sub SetValue(el As XmlElement, name As String, value As Object)
            Dim text As String
            If TypeOf value Is Boolean Then
                text = If(CBool(value), "-1", "0")
            ElseIf TypeOf value Is [Enum] Then
                text = CInt(value).ToString(Inv)
            Else
                text = Convert.ToString(value, Inv)
            End If
            el.SetAttribute(name, text)
        End Sub

        ''' <summary>段落または r の属性。要素、祖先の要素、段落のスタイル、「標準」、既定値の順に探す</summary>
        Public Function Resolve(src As XmlElement, name As String) As String
            Dim level As Integer
            Return Lookup(src, name, level)
        End Function

        ''' <summary>Resolve と同じく探し、見つかった段（要素が 0、祖先ごとに 1 ずつ、次にスタイル）も返す。既定値なら Integer.MaxValue</summary>
        Private Function Lookup(src As XmlElement, name As String, ByRef level As Integer) As String
            Dim para As XmlElement = Nothing
            Dim e As XmlNode = src
            level = 0
            Do While TypeOf e Is XmlElement
                Dim el As XmlElement = DirectCast(e, XmlElement)
                If el.HasAttribute(name) Then Return el.GetAttribute(name)
                If para Is Nothing AndAlso (el.LocalName = "p" OrElse el.LocalName = "tc" OrElse el.LocalName = "tr") Then para = el
                level += 1
                e = e.ParentNode
            Loop
            For Each styleName As String In {If(para Is Nothing, "", para.GetAttribute("Style")), "標準"}
                Dim style As XmlElement = FindStyle(src.OwnerDocument, styleName)
                If style IsNot Nothing AndAlso style.HasAttribute(name) Then Return style.GetAttribute(name)
                level += 1
            Next
            level = Integer.MaxValue
            Return Str(Nothing, name)
        End Function

        ''' <summary>スタイルの属性。なければ「標準」、次に既定値</summary>
        Public Function StyleValue(xd As XmlDocument, styleName As String, name As String) As String
            For Each n As String In {styleName, "標準"}
                Dim style As XmlElement = FindStyle(xd, n)
                If style IsNot Nothing AndAlso style.HasAttribute(name) Then Return style.GetAttribute(name)
            Next
            Return Str(Nothing, name)
        End Function

        Private ReadOnly StyleCache As New Runtime.CompilerServices.ConditionalWeakTable(Of XmlDocument, Dictionary(Of String, XmlElement))

        Public Function FindStyle(xd As XmlDocument, name As String) As XmlElement
            If String.IsNullOrEmpty(name) Then Return Nothing
            Dim styles As Dictionary(Of String, XmlElement) = StyleCache.GetValue(xd,
                Function(d) Layout.Children(d.DocumentElement, "style").GroupBy(Function(s) s.GetAttribute("NameLocal")).ToDictionary(Function(g) g.Key, Function(g) g.First))
            Dim style As XmlElement = Nothing
            styles.TryGetValue(name, style)
            Return style
        End Function

        ''' <summary>Word の 16 色（WdColorIndex 1..16）の WdColor 値。0 は自動</summary>
        Private ReadOnly Palette As Integer() = {-16777216, &H0, &HFF0000, &HFFFF00, &HFF00, &HFF00FF, &HFF, &HFFFF,
            &HFFFFFF, &H800000, &H808000, &H8000, &H800080, &H80, &H8080, &H808080, &HC0C0C0}

        ''' <summary>文字の Font.Color・Font.ColorIndex。近い段で設定された方を使い、もう一方はそこから求める</summary>
        Public Function ResolveColor(src As XmlElement, index As Boolean) As Integer
            Dim colorLevel, indexLevel As Integer
            Dim color As String = Lookup(src, "Font.Color", colorLevel)
            Dim colorIndex As String = Lookup(src, "Font.ColorIndex", indexLevel)
            If index Then
                If indexLevel <= colorLevel Then Return Int(colorIndex)
                Dim i As Integer = Array.IndexOf(Palette, Int(color))
                Return If(i < 0, Undefined, i)
            End If
            If colorLevel <= indexLevel Then Return Int(color)
            Dim ci As Integer = Int(colorIndex)
            Return If(ci >= 0 AndAlso ci < Palette.Length, Palette(ci), Undefined)
        End Function
    End Module

    ''' <summary>このファイルの先頭に書いた形式で文書ファイルを読み書きする</summary>
    Friend Module DocumentFile
        Public Function Load(path As String) As XmlDocument
            Dim xd As New XmlDocument With {.PreserveWhitespace = True, .XmlResolver = Nothing}
            Using r As XmlReader = XmlReader.Create(path, New XmlReaderSettings With {.CheckCharacters = False})
                xd.Load(r)
            End Using
            If xd.DocumentElement Is Nothing OrElse xd.DocumentElement.LocalName <> "document" Then Throw New Runtime.InteropServices.COMException("Word found unreadable content in " & IO.Path.GetFileName(path) & ".")
            Return xd
        End Function

        Public Sub Save(xd As XmlDocument, path As String)
            Using w As XmlWriter = XmlWriter.Create(path, New XmlWriterSettings With {.CheckCharacters = False, .Encoding = New UTF8Encoding(False)})
                xd.Save(w)
            End Using
        End Sub
    End Module

End Namespace
