' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): the document and the
' parts it holds (sections, page setup, headers and footers, notes, comments, revisions, tables of
' contents, sources, styles, shapes, document properties). Everything is read from the document file
' (format in WordDocumentFile.vb) and written back by Save/SaveAs2.
Imports System.Runtime.InteropServices
Imports System.Xml
Imports WordStandIn

Namespace Microsoft.Office.Interop.Word

    ''' <summary>文書（Word._Document のメンバー）</summary>
    Public Class _Document
        Private _FullName As String
        Private ReadOnly _Window As New Window
        Private _Selection As Selection
        Private ReadOnly _Stories As New Dictionary(Of XmlElement, Story)
        Friend Xml As XmlDocument
        ''' <summary>本文が変わるたびに増やし、配置を作り直させる</summary>
        Friend Version As Integer

        Friend Sub Attach(fullName As String)
            _FullName = fullName
            _Selection = New Selection(Me)
            Xml = DocumentFile.Load(fullName)
        End Sub

        Friend ReadOnly Property Root As XmlElement
            Get
                Return Xml.DocumentElement
            End Get
        End Property

        Friend Function StoryOf(root As XmlElement) As Story
            Dim s As Story = Nothing
            If Not _Stories.TryGetValue(root, s) Then
                s = New Story(Me, root)
                _Stories(root) = s
            End If
            Return s
        End Function

        Friend ReadOnly Property Main As Story
            Get
                Return StoryOf(Root)
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(_FullName)
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return _FullName
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return _Window
            End Get
        End Property

        Friend ReadOnly Property Selection As Selection
            Get
                Return _Selection
            End Get
        End Property

        Public Property TrackRevisions As Boolean
            Get
                Return Attr.Bool(Root, "TrackRevisions")
            End Get
            Set(value As Boolean)
                Attr.SetValue(Root, "TrackRevisions", value)
            End Set
        End Property

        ''' <summary>文書を自身のファイルに書き出す</summary>
        Public Sub Save()
            DocumentFile.Save(Xml, _FullName)
        End Sub

        ''' <summary>
        ''' 文書を別のファイルに書き出し、以後はそのファイルの文書とする。拡張子がなければ文書の今の形式
        ''' （開いた、または最後に保存したファイルの拡張子）を付ける
        ''' </summary>
        Public Sub SaveAs2(Optional FileName As Object = Nothing)
            Dim path As String = IO.Path.GetFullPath(CStr(FileName))
            ' Word instead adds the extension of the save format, .docx by default, when the name
            ' has none.
            If IO.Path.GetExtension(path) = "" Then path &= IO.Path.GetExtension(_FullName)
            DocumentFile.Save(Xml, path)
            _FullName = path
        End Sub

        ''' <summary>代替は元に戻す履歴を持たない</summary>
        Public Sub UndoClear()
        End Sub

        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
            Dim length As Integer = Main.Layout.Text.Length
            Dim s As Integer = If(Start Is Nothing, 0, Math.Max(0, Math.Min(length, CInt(Start))))
            Dim e As Integer = If([End] Is Nothing, length, Math.Max(s, Math.Min(length, CInt([End]))))
            Return New Range(Main, s, e)
        End Function

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return Range.Paragraphs
            End Get
        End Property

        Public ReadOnly Property ListParagraphs As ListParagraphs
            Get
                Return New ListParagraphs(Function() Main.Layout.Paras.Where(Function(p) Attr.Int(Attr.Resolve(p.Element, "ListFormat.ListType")) <> 0).Select(Function(p) New Paragraph(Main, p.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Function() Main.Layout.Tables.Select(Function(t) New Table(Main, t.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property Sections As Sections
            Get
                Return Range.Sections
            End Get
        End Property

        ''' <summary>最初のセクションのページ設定</summary>
        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return Sections(1).PageSetup
            End Get
        End Property

        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes(Function() Main.Layout.InlineShapes.Select(Function(s) New InlineShape(Main, s.Element)).ToList)
            End Get
        End Property

        ''' <summary>本文に固定された浮動図形</summary>
        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Function() Main.Layout.Shapes.Select(Function(s) New Shape(s.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property Comments As Comments
            Get
                Return New Comments(Function() Main.Layout.Comments.Select(Function(c) New Comment(Main, c.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property Revisions As Revisions
            Get
                Return Range.Revisions
            End Get
        End Property

        Public ReadOnly Property Footnotes As Footnotes
            Get
                Return New Footnotes(Function() Main.Layout.Footnotes.Select(Function(n) New Footnote(Main, n.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property Endnotes As Endnotes
            Get
                Return New Endnotes(Function() Main.Layout.Endnotes.Select(Function(n) New Endnote(Main, n.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property TablesOfContents As TablesOfContents
            Get
                Return New TablesOfContents(Function() Main.Layout.Tocs.Select(Function(t) New TableOfContents(Main, t.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property Styles As Styles
            Get
                Dim root As XmlElement = Me.Root
                ' Only style elements in the document file are listed, so a built-in style the
                ' file does not describe is missing; Word's Styles collection always includes the
                ' built-in styles.
                Return New Styles(Function() WordStandIn.Layout.Children(root, "style").Select(Function(s) New Style(s)).ToList)
            End Get
        End Property

        Public ReadOnly Property Bibliography As Bibliography
            Get
                Return New Bibliography(Root)
            End Get
        End Property

        ''' <summary>ページの背景（background 要素）</summary>
        Public ReadOnly Property Background As Shape
            Get
                Dim el As XmlElement = WordStandIn.Layout.Children(Root, "background").FirstOrDefault
                If el Is Nothing Then el = Xml.CreateElement("background")
                Return New Shape(el)
            End Get
        End Property

        ''' <summary>Office の DocumentProperties。遅延バインディングで .Item(番号か名前).Value として使われる</summary>
        Public ReadOnly Property BuiltInDocumentProperties As Object
            Get
                Return New DocumentProperties(Me)
            End Get
        End Property

        Public ReadOnly Property CustomXMLParts As Microsoft.Office.Core.CustomXMLParts
            Get
                Return New Microsoft.Office.Core.CustomXMLParts With {.Count = Attr.Int(Root, "CustomXMLParts.Count")}
            End Get
        End Property

        Public ReadOnly Property Words As Words
            Get
                Return Range.Words
            End Get
        End Property

        ''' <summary>wdStatisticPages: 1 ページに、本文の改ページ・セクション区切りごとに 1 ページを足す</summary>
        Public Function ComputeStatistics(Statistic As WdStatistic) As Integer
            ' Only page counts are supported and other statistics throw, while Word also counts
            ' words, lines, characters and paragraphs; Word counts pages from the laid-out text,
            ' so a document that runs past one page without a break counts as one page here but
            ' more in Word.
            If Statistic <> WdStatistic.wdStatisticPages Then Throw New ArgumentException("Statistic")
            Return 1 + Main.Layout.Text.Count(Function(c) c = ChrW(12))
        End Function

        Public ReadOnly Property WordOpenXML As String
            Get
                Return Range.WordOpenXML
            End Get
        End Property
    End Class

    Public Class Document
        Inherits _Document
    End Class

    Public Class Sections
        Inherits ItemList(Of Section)

        Friend Sub New(items As Func(Of List(Of Section)))
            MyBase.New(items)
        End Sub

        ''' <summary>コレクションの最初のセクションのページ設定</summary>
        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return Item(1).PageSetup
            End Get
        End Property
    End Class

    ''' <summary>セクション。ファイルの section 要素（セクションがなければ document 要素）</summary>
    Public Class Section
        Inherits StoryPart

        Friend Sub New(story As Story, el As XmlElement)
            MyBase.New(story, el)
        End Sub

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(El)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(El)
            End Get
        End Property

        Public ReadOnly Property Headers As HeadersFooters
            Get
                Return New HeadersFooters(Story.Doc, El, "header")
            End Get
        End Property

        Public ReadOnly Property Footers As HeadersFooters
            Get
                Return New HeadersFooters(Story.Doc, El, "footer")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The PageSetup properties are read-only here, while in Word each of them can also be set.
    ''' </summary>
    Public Class PageSetup
        Inherits Held

        Friend Sub New(el As XmlElement)
            MyBase.New(el, "PageSetup.")
        End Sub

        Public ReadOnly Property TopMargin As Single
            Get
                Return N("TopMargin")
            End Get
        End Property

        Public ReadOnly Property BottomMargin As Single
            Get
                Return N("BottomMargin")
            End Get
        End Property

        Public ReadOnly Property LeftMargin As Single
            Get
                Return N("LeftMargin")
            End Get
        End Property

        Public ReadOnly Property RightMargin As Single
            Get
                Return N("RightMargin")
            End Get
        End Property

        Public ReadOnly Property PageWidth As Single
            Get
                Return N("PageWidth")
            End Get
        End Property

        Public ReadOnly Property PageHeight As Single
            Get
                Return N("PageHeight")
            End Get
        End Property

        Public ReadOnly Property Orientation As WdOrientation
            Get
                Return I("Orientation")
            End Get
        End Property

        Public ReadOnly Property PaperSize As WdPaperSize
            Get
                Return I("PaperSize")
            End Get
        End Property

        Public ReadOnly Property SectionStart As WdSectionStart
            Get
                Return I("SectionStart")
            End Get
        End Property

        Public ReadOnly Property TextColumns As TextColumns
            Get
                Return New TextColumns(Me, "TextColumns.")
            End Get
        End Property
    End Class

    Public Class TextColumns
        Inherits Held

        Friend Sub New(parent As Held, prefix As String)
            MyBase.New(parent, prefix)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return I("Count")
            End Get
        End Property

        Public ReadOnly Property LineBetween As Integer
            Get
                Return IB("LineBetween")
            End Get
        End Property

        Public ReadOnly Property Spacing As Single
            Get
                Return N("Spacing")
            End Get
        End Property

        ''' <summary>Index 番目の段（幅は属性 PageSetup.TextColumns.{Index}.Width）</summary>
        Default Public ReadOnly Property Item(Index As Integer) As TextColumn
            Get
                If Index < 1 OrElse Index > Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return New TextColumn(Me, Index & ".")
            End Get
        End Property
    End Class

    Public Class TextColumn
        Inherits Held

        Friend Sub New(parent As Held, prefix As String)
            MyBase.New(parent, prefix)
        End Sub

        Public ReadOnly Property Width As Single
            Get
                Return N("Width")
            End Get
        End Property
    End Class

    ''' <summary>セクションのページ罫線、または表の罫線</summary>
    Public Class Borders
        Inherits Held

        Friend Sub New(el As XmlElement)
            MyBase.New(el, "Borders.")
        End Sub

        Public ReadOnly Property Enable As Integer
            Get
                Return IB("Enable")
            End Get
        End Property

        Public ReadOnly Property OutsideLineStyle As WdLineStyle
            Get
                Return I("OutsideLineStyle")
            End Get
        End Property

        Public ReadOnly Property OutsideLineWidth As WdLineWidth
            Get
                Return I("OutsideLineWidth")
            End Get
        End Property

        Public ReadOnly Property OutsideColor As WdColor
            Get
                Return I("OutsideColor")
            End Get
        End Property

        Public ReadOnly Property InsideLineStyle As WdLineStyle
            Get
                Return I("InsideLineStyle")
            End Get
        End Property

        Public ReadOnly Property Shadow As Boolean
            Get
                Return B("Shadow")
            End Get
        End Property
    End Class

    ''' <summary>セクションの三つのヘッダーまたはフッター（1 標準、2 先頭ページ、3 偶数ページ）</summary>
    Public Class HeadersFooters
        Private ReadOnly _Doc As _Document
        Private ReadOnly _Section As XmlElement
        Private ReadOnly _Kind As String

        Friend Sub New(doc As _Document, section As XmlElement, kind As String)
            _Doc = doc
            _Section = section
            _Kind = kind
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return 3
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As WdHeaderFooterIndex) As HeaderFooter
            Get
                If Index < 1 OrElse Index > 3 Then Throw New COMException("The requested member of the collection does not exist.")
                Dim el As XmlElement = Layout.Children(_Section, _Kind).FirstOrDefault(Function(h) If(h.HasAttribute("Index"), Attr.Int(h, "Index"), 1) = Index)
                If el Is Nothing Then
                    ' A missing header or footer gets a new element that is not attached to the
                    ' section, so text typed into its range does not reach the saved file; in Word
                    ' each section always has all three headers and all three footers.
                    el = _Doc.Xml.CreateElement(_Kind)
                    el.SetAttribute("Index", CInt(Index).ToString)
                End If
                Return New HeaderFooter(_Doc.StoryOf(el))
            End Get
        End Property
    End Class

    Public Class HeaderFooter
        Private ReadOnly _Story As Story

        Friend Sub New(story As Story)
            _Story = story
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _Story.Content
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return Range.ShapeRange.AsShapes
            End Get
        End Property
    End Class

    Public Class Footnotes
        Inherits ItemList(Of Footnote)

        Friend Sub New(items As Func(Of List(Of Footnote)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Footnote
        Inherits StoryPart

        Friend Sub New(main As Story, el As XmlElement)
            MyBase.New(main, el)
        End Sub

        ''' <summary>注の本文（最後の段落記号を除く）</summary>
        Public Overrides ReadOnly Property Range As Range
            Get
                Return Story.Doc.StoryOf(El).Content
            End Get
        End Property

        ''' <summary>本文中の参照記号（Chr(2)）</summary>
        Public ReadOnly Property Reference As Range
            Get
                Return Story.RangeOf(El)
            End Get
        End Property
    End Class

    Public Class Endnotes
        Inherits ItemList(Of Endnote)

        Friend Sub New(items As Func(Of List(Of Endnote)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Endnote
        Inherits Footnote

        Friend Sub New(main As Story, el As XmlElement)
            MyBase.New(main, el)
        End Sub
    End Class

    ''' <summary>文書の脚注のオプション（document 要素の属性 FootnoteOptions.*）</summary>
    Public Class FootnoteOptions
        Inherits Held

        Friend Sub New(root As XmlElement, prefix As String)
            MyBase.New(root, prefix)
        End Sub

        Public ReadOnly Property NumberStyle As WdNoteNumberStyle
            Get
                Return I("NumberStyle")
            End Get
        End Property

        Public ReadOnly Property LayoutColumns As Integer
            Get
                Return I("LayoutColumns")
            End Get
        End Property
    End Class

    Public Class EndnoteOptions
        Inherits Held

        Friend Sub New(root As XmlElement)
            MyBase.New(root, "EndnoteOptions.")
        End Sub

        Public ReadOnly Property NumberStyle As WdNoteNumberStyle
            Get
                Return I("NumberStyle")
            End Get
        End Property
    End Class

    Public Class Comments
        Inherits ItemList(Of Comment)

        Friend Sub New(items As Func(Of List(Of Comment)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Comment
        Inherits StoryPart

        Friend Sub New(main As Story, el As XmlElement)
            MyBase.New(main, el)
        End Sub

        ''' <summary>コメントの本文</summary>
        Public Overrides ReadOnly Property Range As Range
            Get
                Return Story.Doc.StoryOf(El).Content
            End Get
        End Property

        ''' <summary>コメントが付いている本文の範囲</summary>
        Public ReadOnly Property Scope As Range
            Get
                Return Story.RangeOf(El)
            End Get
        End Property

        Public ReadOnly Property Done As Boolean
            Get
                Return B("Done")
            End Get
        End Property

        Public ReadOnly Property Creator As Integer
            Get
                Return I("Creator")
            End Get
        End Property
    End Class

    Public Class Revisions
        Inherits ItemList(Of Revision)

        Friend Sub New(items As Func(Of List(Of Revision)))
            MyBase.New(items)
        End Sub
    End Class

    ''' <summary>変更履歴。ins・del 要素、または Revision.Type を持つ段落</summary>
    Public Class Revision
        Private ReadOnly _Story As Story
        Private ReadOnly _Span As Span

        Friend Sub New(story As Story, span As Span)
            _Story = story
            _Span = span
        End Sub

        Public ReadOnly Property Type As WdRevisionType
            Get
                Select Case _Span.Element.LocalName
                    Case "ins"
                        Return WdRevisionType.wdRevisionInsert
                    Case "del"
                        Return WdRevisionType.wdRevisionDelete
                End Select
                Return Attr.Int(_Span.Element, "Revision.Type")
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return _Story.RangeOf(_Span)
            End Get
        End Property

        Public ReadOnly Property FormatDescription As String
            Get
                Return _Span.Element.GetAttribute("Revision.FormatDescription")
            End Get
        End Property
    End Class

    Public Class TablesOfContents
        Inherits ItemList(Of TableOfContents)

        Friend Sub New(items As Func(Of List(Of TableOfContents)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class TableOfContents
        Inherits StoryPart

        Friend Sub New(story As Story, el As XmlElement)
            MyBase.New(story, el)
        End Sub

        Public ReadOnly Property UpperHeadingLevel As Integer
            Get
                Return I("UpperHeadingLevel")
            End Get
        End Property

        Public ReadOnly Property LowerHeadingLevel As Integer
            Get
                Return I("LowerHeadingLevel")
            End Get
        End Property

        Public ReadOnly Property RightAlignPageNumbers As Boolean
            Get
                Return B("RightAlignPageNumbers")
            End Get
        End Property

        Public ReadOnly Property IncludePageNumbers As Boolean
            Get
                Return B("IncludePageNumbers")
            End Get
        End Property

        Public ReadOnly Property TabLeader As WdTabLeader
            Get
                Return I("TabLeader")
            End Get
        End Property
    End Class

    Public Class Styles
        Inherits ItemList(Of Style)

        Friend Sub New(items As Func(Of List(Of Style)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Style
        Private ReadOnly _El As XmlElement

        Friend Sub New(el As XmlElement)
            _El = el
        End Sub

        Public ReadOnly Property NameLocal As String
            Get
                Return _El.GetAttribute("NameLocal")
            End Get
        End Property

        ''' <summary>スタイルのフォント。スタイル自身の Font.* 属性、次に「標準」、次に既定値</summary>
        Public ReadOnly Property Font As Font
            Get
                Dim xd As XmlDocument = _El.OwnerDocument
                Dim name As String = NameLocal
                Return New Font(Function(n) If(Attr.StyleValue(xd, name, n), ""))
            End Get
        End Property
    End Class

    Public Class Bibliography
        Private ReadOnly _Root As XmlElement

        Friend Sub New(root As XmlElement)
            _Root = root
        End Sub

        Public Property BibliographyStyle As String
            Get
                Return _Root.GetAttribute("Bibliography.BibliographyStyle")
            End Get
            Set(value As String)
                _Root.SetAttribute("Bibliography.BibliographyStyle", value)
            End Set
        End Property

        Public ReadOnly Property Sources As Sources
            Get
                Dim root As XmlElement = _Root
                Return New Sources(Function() Layout.Children(root, "source").Select(Function(s) New Source(s)).ToList)
            End Get
        End Property
    End Class

    Public Class Sources
        Inherits ItemList(Of Source)

        Friend Sub New(items As Func(Of List(Of Source)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Source
        Private ReadOnly _El As XmlElement

        Friend Sub New(el As XmlElement)
            _El = el
        End Sub

        ''' <summary>資料文献の要素のパス（"Author/b:Author/b:NameList/…"、"b:" は除く）にある文字列。なければ ""</summary>
        Public ReadOnly Property Field(Name As String) As String
            Get
                Dim node As XmlNode = _El.SelectSingleNode(Name.Replace("b:", ""))
                Return If(node Is Nothing, "", node.InnerText)
            End Get
        End Property
    End Class

    Public Class InlineShapes
        Inherits ItemList(Of InlineShape)

        Friend Sub New(items As Func(Of List(Of InlineShape)))
            MyBase.New(items)
        End Sub
    End Class

    ''' <summary>行内の図または SmartArt（本文では "/"）</summary>
    Public Class InlineShape
        Inherits StoryPart

        Friend Sub New(story As Story, el As XmlElement)
            MyBase.New(story, el)
        End Sub

        Public ReadOnly Property Type As WdInlineShapeType
            Get
                Return I("Type")
            End Get
        End Property

        Public ReadOnly Property Height As Single
            Get
                Return N("Height")
            End Get
        End Property

        Public ReadOnly Property Width As Single
            Get
                Return N("Width")
            End Get
        End Property

        Public ReadOnly Property AlternativeText As String
            Get
                Return S("AlternativeText")
            End Get
        End Property

        Public ReadOnly Property Fill As FillFormat
            Get
                Return New FillFormat(Me, "Fill.")
            End Get
        End Property

        ''' <summary>子要素 smartArt が表す SmartArt</summary>
        Public ReadOnly Property SmartArt As Microsoft.Office.Core.SmartArt
            Get
                Dim el As XmlElement = Layout.Children(Me.El, "smartArt").FirstOrDefault
                If el Is Nothing Then Throw New COMException("This member can only be accessed for a SmartArt object.")
                ' Each read builds a new SmartArt from the smartArt element, so changes made to
                ' the returned object are not written back; Word's InlineShape.SmartArt is the
                ' live graphic.
                Dim art As New Microsoft.Office.Core.SmartArt With {.Reverse = Attr.IntBool(el, "Reverse")}
                art.Layout.Category = el.GetAttribute("Layout.Category")
                art.Layout.Name = el.GetAttribute("Layout.Name")
                art.QuickStyle.Name = el.GetAttribute("QuickStyle.Name")
                art.Color.Name = el.GetAttribute("Color.Name")
                AddNodes(art.Nodes, el)
                Return art
            End Get
        End Property

        Private Shared Sub AddNodes(nodes As Microsoft.Office.Core.SmartArtNodes, parent As XmlElement)
            For Each n As XmlElement In Layout.Children(parent, "node")
                Dim node As New Microsoft.Office.Core.SmartArtNode
                node.TextFrame2.TextRange.Text = n.GetAttribute("Text")
                AddNodes(node.Nodes, n)
                nodes.List.Add(node)
            Next
        End Sub
    End Class

    Public Class Shapes
        Inherits ItemList(Of Shape)

        Friend Sub New(items As Func(Of List(Of Shape)))
            MyBase.New(items)
        End Sub
    End Class

    ''' <summary>範囲に固定された図形</summary>
    Public Class ShapeRange
        Inherits ItemList(Of Shape)

        Friend Sub New(items As Func(Of List(Of Shape)))
            MyBase.New(items)
        End Sub

        Friend Function AsShapes() As Shapes
            Return New Shapes(AddressOf Items)
        End Function
    End Class

    ''' <summary>浮動図形（またはページの背景）</summary>
    Public Class Shape
        Inherits Held

        Friend Sub New(el As XmlElement)
            MyBase.New(el, "")
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return S("Name")
            End Get
        End Property

        Public ReadOnly Property Type As Microsoft.Office.Core.MsoShapeType
            Get
                Return I("Type")
            End Get
        End Property

        Public ReadOnly Property AlternativeText As String
            Get
                Return S("AlternativeText")
            End Get
        End Property

        Public ReadOnly Property Fill As FillFormat
            Get
                Return New FillFormat(Me, "Fill.")
            End Get
        End Property

        Public ReadOnly Property WrapFormat As WrapFormat
            Get
                Return New WrapFormat(Me, "WrapFormat.")
            End Get
        End Property

        Public ReadOnly Property TextEffect As TextEffectFormat
            Get
                Return New TextEffectFormat(Me, "TextEffect.")
            End Get
        End Property
    End Class

    Public Class FillFormat
        Inherits Held

        Friend Sub New(parent As Held, prefix As String)
            MyBase.New(parent, prefix)
        End Sub

        Public ReadOnly Property ForeColor As ColorFormat
            Get
                Return New ColorFormat(Me, "ForeColor.")
            End Get
        End Property

        Public ReadOnly Property BackColor As ColorFormat
            Get
                Return New ColorFormat(Me, "BackColor.")
            End Get
        End Property

        Public ReadOnly Property Visible As Microsoft.Office.Core.MsoTriState
            Get
                Return IB("Visible")
            End Get
        End Property

        ''' <summary>図形の要素の子 pictureEffect</summary>
        Public ReadOnly Property PictureEffects As Microsoft.Office.Core.PictureEffects
            Get
                ' As with SmartArt, the effects are built anew from the element on each read and
                ' edits to them are not kept, whereas Word's PictureEffects act on the picture
                ' itself.
                Dim effects As New Microsoft.Office.Core.PictureEffects
                For Each e As XmlElement In Layout.Children(El, "pictureEffect")
                    Dim effect As New Microsoft.Office.Core.PictureEffect With {.Type = Attr.Int(e, "Type")}
                    For Each p As XmlElement In Layout.Children(e, "parameter")
                        effect.EffectParameters.List.Add(New Microsoft.Office.Core.EffectParameter With {.Value = Double.Parse(p.GetAttribute("Value"), Attr.Inv)})
                    Next
                    effects.List.Add(effect)
                Next
                Return effects
            End Get
        End Property
    End Class

    Public Class ColorFormat
        Inherits Held

        Friend Sub New(parent As Held, prefix As String)
            MyBase.New(parent, prefix)
        End Sub

        Public ReadOnly Property RGB As Integer
            Get
                Return I("RGB")
            End Get
        End Property

        Public ReadOnly Property ObjectThemeColor As WdThemeColorIndex
            Get
                Return I("ObjectThemeColor")
            End Get
        End Property

        Public ReadOnly Property TintAndShade As Single
            Get
                Return N("TintAndShade")
            End Get
        End Property
    End Class

    Public Class WrapFormat
        Inherits Held

        Friend Sub New(parent As Held, prefix As String)
            MyBase.New(parent, prefix)
        End Sub

        Public ReadOnly Property Type As WdWrapType
            Get
                Return I("Type")
            End Get
        End Property

        Public ReadOnly Property Side As WdWrapSideType
            Get
                Return I("Side")
            End Get
        End Property

        Public ReadOnly Property DistanceRight As Single
            Get
                Return N("DistanceRight")
            End Get
        End Property
    End Class

    Public Class TextEffectFormat
        Inherits Held

        Friend Sub New(parent As Held, prefix As String)
            MyBase.New(parent, prefix)
        End Sub

        Public ReadOnly Property FontName As String
            Get
                Return S("FontName")
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return S("Text")
            End Get
        End Property
    End Class

End Namespace

Namespace WordStandIn

    ''' <summary>プロパティが要素の属性（または範囲について解決した値）であるオブジェクト。属性名には接頭辞が付く</summary>
    Public MustInherit Class Held
        Friend ReadOnly El As XmlElement
        Friend ReadOnly Read As Func(Of String, String)
        Friend ReadOnly Prefix As String

        Friend Sub New(el As XmlElement, prefix As String)
            Me.El = el
            Me.Prefix = prefix
            Read = Function(n) If(Attr.Str(el, n), "")
        End Sub

        Friend Sub New(parent As Held, prefix As String)
            El = parent.El
            Read = parent.Read
            Me.Prefix = parent.Prefix & prefix
        End Sub

        ''' <summary>範囲について解決した値用。範囲内で値が混在するとき read は Nothing を返す</summary>
        Friend Sub New(read As Func(Of String, String), prefix As String, Optional el As XmlElement = Nothing)
            Me.El = el
            Me.Read = read
            Me.Prefix = prefix
        End Sub

        Friend Function S(name As String) As String
            Return If(Read(Prefix & name), "")
        End Function

        Friend Function N(name As String) As Single
            Dim v As String = Read(Prefix & name)
            Return If(v Is Nothing, Attr.Undefined, Attr.Sng(v))
        End Function

        Friend Function I(name As String) As Integer
            Dim v As String = Read(Prefix & name)
            Return If(v Is Nothing, Attr.Undefined, Attr.Int(v))
        End Function

        Friend Function B(name As String) As Boolean
            Return Attr.Bool(Read(Prefix & name))
        End Function

        Friend Function IB(name As String) As Integer
            Dim v As String = Read(Prefix & name)
            Return If(v Is Nothing, Attr.Undefined, If(Attr.Bool(v), -1, 0))
        End Function
    End Class

    ''' <summary>ストーリーの中の一つの要素（セクション、段落、表、注など）。Range はその要素の部分</summary>
    Public MustInherit Class StoryPart
        Inherits Held

        Friend ReadOnly Story As Story

        Friend Sub New(story As Story, el As XmlElement)
            MyBase.New(el, "")
            Me.Story = story
        End Sub

        Friend Sub New(story As Story, el As XmlElement, read As Func(Of String, String))
            MyBase.New(read, "", el)
            Me.Story = story
        End Sub

        Public Overridable ReadOnly Property Range As Microsoft.Office.Interop.Word.Range
            Get
                Return Story.RangeOf(El)
            End Get
        End Property
    End Class

    ''' <summary>1 から数えるコレクション（Count、既定の Item、For Each）。要素は参照のたびに求める</summary>
    Public MustInherit Class ItemList(Of T)
        Implements IEnumerable

        Private ReadOnly _Items As Func(Of List(Of T))

        Friend Sub New(items As Func(Of List(Of T)))
            _Items = items
        End Sub

        Friend Function Items() As List(Of T)
            Return _Items()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _Items().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As T
            Get
                Dim list As List(Of T) = _Items()
                If Index < 1 OrElse Index > list.Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return list(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Items().GetEnumerator
        End Function
    End Class

    ''' <summary>Office の DocumentProperties。文書の properties 要素の属性を WdBuiltInProperty の番号か名前で引く</summary>
    Public Class DocumentProperties
        Private ReadOnly _Doc As Microsoft.Office.Interop.Word._Document

        Friend Sub New(doc As Microsoft.Office.Interop.Word._Document)
            _Doc = doc
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As DocumentProperty
            Get
                Dim name As String
                ' Names are matched, ignoring case, against the WdBuiltInProperty member names
                ' without the wdProperty prefix, such as LastAuthor; a display name as Office uses
                ' it, such as Last Author, does not match, and an unknown name yields an empty
                ' value instead of the error Office raises.
                If TypeOf Index Is String Then
                    name = CStr(Index)
                Else
                    name = [Enum].GetName(GetType(Microsoft.Office.Interop.Word.WdBuiltInProperty), CInt(Index))
                    If name Is Nothing Then Throw New ArgumentException("Invalid property index")
                    name = name.Substring("wdProperty".Length)
                End If
                For Each known As String In [Enum].GetNames(GetType(Microsoft.Office.Interop.Word.WdBuiltInProperty))
                    If String.Equals(known.Substring("wdProperty".Length), name, StringComparison.OrdinalIgnoreCase) Then name = known.Substring("wdProperty".Length)
                Next
                Dim el As XmlElement = Layout.Children(_Doc.Root, "properties").FirstOrDefault
                If el Is Nothing Then el = _Doc.Xml.CreateElement("properties")
                Return New DocumentProperty(el, name)
            End Get
        End Property
    End Class

    Public Class DocumentProperty
        Private ReadOnly _El As XmlElement
        Private ReadOnly _Name As String

        Friend Sub New(el As XmlElement, name As String)
            _El = el
            _Name = name
        End Sub

        Public ReadOnly Property Value As Object
            Get
                ' The value is always the attribute text, an empty string when the attribute is
                ' missing, whereas Office returns dates and counts as date and number values.
                Return _El.GetAttribute(_Name)
            End Get
        End Property
    End Class

End Namespace
