' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): ranges of text and what
' they contain (paragraphs, fonts, list formatting, tables, rows, columns, cells, characters, words).
' A range is a pair of character positions in one story's text (see WordDocumentFile.vb); formatting
' is read from the document file and is "undefined" (9999999, or "" for names) where a range mixes values.
Imports System.Xml
Imports WordStandIn

Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' Ranges here are fixed once built: Start, End, Text, Bold and Italic are read-only, whereas
    ''' in Word's object model each of them can be set, and setting Start or End moves the range.
    ''' </summary>
    Public Class Range
        Friend ReadOnly Story As Story
        Private ReadOnly _Start As Integer
        Private ReadOnly _End As Integer

        Friend Sub New(story As Story, start As Integer, [end] As Integer)
            Me.Story = story
            _Start = start
            _End = [end]
        End Sub

        Public ReadOnly Property Start As Integer
            Get
                Return _Start
            End Get
        End Property

        Public ReadOnly Property [End] As Integer
            Get
                Return _End
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return Story.Layout.Text.Substring(_Start, _End - _Start)
            End Get
        End Property

        Private Function Overlapping(spans As List(Of Span)) As IEnumerable(Of Span)
            Return spans.Where(Function(s) Layout.Overlaps(s, _Start, _End))
        End Function

        Private Function ParagraphElements() As List(Of XmlElement)
            Return Story.Layout.ParasIn(_Start, _End).Select(Function(p) p.Element).ToList
        End Function

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(Function() ParagraphElements.Select(Function(e) New Paragraph(Story, e)).ToList)
            End Get
        End Property

        Public ReadOnly Property Sections As Sections
            Get
                Return New Sections(Function() Overlapping(Story.Layout.Sections).Select(Function(s) New Section(Story, s.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(Function() Overlapping(Story.Layout.Cells).Select(Function(c) New Cell(Story, c.Element)).ToList)
            End Get
        End Property

        Public ReadOnly Property Revisions As Revisions
            Get
                Return New Revisions(Function() Overlapping(Story.Layout.Revisions).Select(Function(r) New Revision(Story, r)).ToList)
            End Get
        End Property

        ''' <summary>
        ''' Only Count is provided here; Word's Hyperlinks collection also gives items by index and
        ''' an Add method.
        ''' </summary>
        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Return New Hyperlinks(Overlapping(Story.Layout.Hyperlinks).Count)
            End Get
        End Property

        ''' <summary>範囲に固定された浮動図形</summary>
        Public ReadOnly Property ShapeRange As ShapeRange
            Get
                Return New ShapeRange(Function() Story.Layout.Shapes.Where(Function(s) _Start <= s.Start AndAlso (s.Start < _End OrElse s.Start = _Start)).Select(Function(s) New Shape(s.Element)).ToList)
            End Get
        End Property

        ''' <summary>範囲の最初の段落の箇条書き・段落番号の書式</summary>
        Public ReadOnly Property ListFormat As ListFormat
            Get
                Return New ListFormat(ParagraphElements.First)
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(ParagraphElements)
            End Get
        End Property

        ''' <summary>範囲の先頭があるセクションのページ設定</summary>
        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return Sections(1).PageSetup
            End Get
        End Property

        Public ReadOnly Property FootnoteOptions As FootnoteOptions
            Get
                Return New FootnoteOptions(Story.Doc.Root, "FootnoteOptions.")
            End Get
        End Property

        Public ReadOnly Property EndnoteOptions As EndnoteOptions
            Get
                Return New EndnoteOptions(Story.Doc.Root)
            End Get
        End Property

        ''' <summary>範囲の文字の書式（範囲が空なら Start の位置の文字）</summary>
        Public ReadOnly Property Font As Font
            Get
                Dim lay As Layout = Story.Layout
                Dim last As Integer = If(_End > _Start, _End - 1, Math.Min(_Start, lay.Text.Length - 1))
                Dim sources As New HashSet(Of XmlElement)
                For k As Integer = _Start To last
                    sources.Add(lay.Src(k))
                Next
                Return New Font(Function(n) Attr.Common(sources.Select(Function(e) FontValue(e, n)), Nothing))
            End Get
        End Property

        Private Shared Function FontValue(src As XmlElement, name As String) As String
            Select Case name
                Case "Font.Color"
                    Return Attr.ResolveColor(src, False).ToString(Attr.Inv)
                Case "Font.ColorIndex"
                    Return Attr.ResolveColor(src, True).ToString(Attr.Inv)
            End Select
            Return If(Attr.Resolve(src, name), "")
        End Function

        Public ReadOnly Property Bold As Integer
            Get
                Return Font.Bold
            End Get
        End Property

        Public ReadOnly Property Italic As Integer
            Get
                Return Font.Italic
            End Get
        End Property

        Public ReadOnly Property Characters As Characters
            Get
                Return New Characters(Function() Enumerable.Range(_Start, _End - _Start).Select(Function(k) New Range(Story, k, k + 1)).ToList)
            End Get
        End Property

        ''' <summary>単語。書式が同じで、空白だけ、またはそれ以外の文字だけが続く部分。記号は一つずつ単語とする</summary>
        Friend ReadOnly Property Words As Words
            Get
                ' In Word, Range.Words is public and each word takes in the spaces that follow it;
                ' here a run of spaces is returned as a separate item.
                Return New Words(Function()
                                     Dim lay As Layout = Story.Layout
                                     Dim list As New List(Of Range)
                                     Dim k As Integer = _Start
                                     Do While k < _End
                                         Dim e As Integer = k + 1
                                         Dim kind As Integer = CharKind(lay.Text(k))
                                         If kind <> 0 Then
                                             Do While e < _End AndAlso CharKind(lay.Text(e)) = kind AndAlso lay.Src(e) Is lay.Src(k)
                                                 e += 1
                                             Loop
                                         End If
                                         list.Add(New Range(Story, k, e))
                                         k = e
                                     Loop
                                     Return list
                                 End Function)
            End Get
        End Property

        Private Shared Function CharKind(c As Char) As Integer
            If AscW(c) < 32 Then Return 0
            If Char.IsWhiteSpace(c) Then Return 1
            Return 2
        End Function

        Public ReadOnly Property WordOpenXML As String
            Get
                Return OpenXml.Build(Story, _Start, _End)
            End Get
        End Property
    End Class

    Public Class Paragraphs
        Inherits ItemList(Of Paragraph)

        Friend Sub New(items As Func(Of List(Of Paragraph)))
            MyBase.New(items)
        End Sub

        Private Function Common(name As String) As Single
            Return Attr.Common(Items.Select(Function(p) p.N(name)), Attr.Undefined)
        End Function

        Public ReadOnly Property LineSpacing As Single
            Get
                Return Common("LineSpacing")
            End Get
        End Property

        Public ReadOnly Property LineSpacingRule As WdLineSpacing
            Get
                Return Common("LineSpacingRule")
            End Get
        End Property
    End Class

    Public Class ListParagraphs
        Inherits ItemList(Of Paragraph)

        Friend Sub New(items As Func(Of List(Of Paragraph)))
            MyBase.New(items)
        End Sub
    End Class

    ''' <summary>段落（p 要素、行内のセル、または行末記号）。書式は祖先の要素とスタイルをたどって決める</summary>
    Public Class Paragraph
        Inherits StoryPart

        Friend Sub New(story As Story, el As XmlElement)
            MyBase.New(story, el, Function(n) If(Attr.Resolve(el, n), ""))
        End Sub

        Public ReadOnly Property Alignment As WdParagraphAlignment
            Get
                Return I("Alignment")
            End Get
        End Property

        Public ReadOnly Property LeftIndent As Single
            Get
                Return N("LeftIndent")
            End Get
        End Property

        Public ReadOnly Property RightIndent As Single
            Get
                Return N("RightIndent")
            End Get
        End Property

        Public ReadOnly Property FirstLineIndent As Single
            Get
                Return N("FirstLineIndent")
            End Get
        End Property

        Public ReadOnly Property CharacterUnitFirstLineIndent As Single
            Get
                Return N("CharacterUnitFirstLineIndent")
            End Get
        End Property

        Public ReadOnly Property LineSpacing As Single
            Get
                Return N("LineSpacing")
            End Get
        End Property

        Public ReadOnly Property LineSpacingRule As WdLineSpacing
            Get
                Return I("LineSpacingRule")
            End Get
        End Property

        Public ReadOnly Property SpaceBefore As Single
            Get
                Return N("SpaceBefore")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Only Alignment is offered here, while Word's ParagraphFormat also has indents, spacing and
    ''' line-spacing members. Reading it fails for none of those.
    ''' </summary>
    Public Class ParagraphFormat
        Private ReadOnly _Paras As List(Of XmlElement)

        Friend Sub New(paras As List(Of XmlElement))
            _Paras = paras
        End Sub

        Public ReadOnly Property Alignment As WdParagraphAlignment
            Get
                Return Attr.Common(_Paras.Select(Function(p) Attr.Int(Attr.Resolve(p, "Alignment"))), Attr.Undefined)
            End Get
        End Property
    End Class

    Public Class ListFormat
        Inherits Held

        Friend Sub New(para As XmlElement)
            MyBase.New(Function(n) If(Attr.Resolve(para, n), ""), "ListFormat.")
        End Sub

        Public ReadOnly Property ListType As WdListType
            Get
                Return I("ListType")
            End Get
        End Property

        Public ReadOnly Property ListString As String
            Get
                Return S("ListString")
            End Get
        End Property

        Public ReadOnly Property ListLevelNumber As Integer
            Get
                Return I("ListLevelNumber")
            End Get
        End Property
    End Class

    ''' <summary>範囲またはスタイルの文字書式（Word._Font のメンバー）</summary>
    Public Class Font
        Inherits Held

        ''' <summary>
        ''' Every Font member here is read-only, unlike Word, where assigning a property such as
        ''' Bold or Name reformats the text of the range.
        ''' </summary>
        Friend Sub New(read As Func(Of String, String))
            MyBase.New(Function(n) read(If(n = "Font.TextColor.RGB", "Font.Color", n)), "Font.")
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return S("Name")
            End Get
        End Property

        Public ReadOnly Property Size As Single
            Get
                Return N("Size")
            End Get
        End Property

        Public ReadOnly Property Bold As Integer
            Get
                Return IB("Bold")
            End Get
        End Property

        Public ReadOnly Property Italic As Integer
            Get
                Return IB("Italic")
            End Get
        End Property

        Public ReadOnly Property Hidden As Integer
            Get
                Return IB("Hidden")
            End Get
        End Property

        Public ReadOnly Property Shadow As Integer
            Get
                Return IB("Shadow")
            End Get
        End Property

        Public ReadOnly Property Color As WdColor
            Get
                Return I("Color")
            End Get
        End Property

        Public ReadOnly Property ColorIndex As WdColorIndex
            Get
                Return I("ColorIndex")
            End Get
        End Property

        ''' <summary>RGB は Font.Color、ObjectThemeColor は属性 Font.TextColor.ObjectThemeColor</summary>
        Public ReadOnly Property TextColor As ColorFormat
            Get
                Return New ColorFormat(Me, "TextColor.")
            End Get
        End Property

        Public ReadOnly Property TextShadow As ShadowFormat
            Get
                Return New ShadowFormat(Me, "TextShadow.")
            End Get
        End Property

        Public ReadOnly Property Line As LineFormat
            Get
                Return New LineFormat(Me, "Line.")
            End Get
        End Property
    End Class

    Public Class ShadowFormat
        Inherits Held

        Friend Sub New(parent As Held, prefix As String)
            MyBase.New(parent, prefix)
        End Sub

        Public ReadOnly Property Type As Microsoft.Office.Core.MsoShadowType
            Get
                Return I("Type")
            End Get
        End Property

        Public ReadOnly Property Style As Microsoft.Office.Core.MsoShadowStyle
            Get
                Return I("Style")
            End Get
        End Property
    End Class

    Public Class LineFormat
        Inherits Held

        Friend Sub New(parent As Held, prefix As String)
            MyBase.New(parent, prefix)
        End Sub

        Public ReadOnly Property ForeColor As ColorFormat
            Get
                Return New ColorFormat(Me, "ForeColor.")
            End Get
        End Property
    End Class

    Public Class Characters
        Inherits ItemList(Of Range)

        Friend Sub New(items As Func(Of List(Of Range)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Words
        Inherits ItemList(Of Range)

        Friend Sub New(items As Func(Of List(Of Range)))
            MyBase.New(items)
        End Sub
    End Class

    ''' <summary>
    ''' Hyperlinks holds nothing but a count taken when the range asks for it, so it does not follow
    ''' later changes the way Word's live collection does.
    ''' </summary>
    Public Class Hyperlinks
        Private ReadOnly _Count As Integer

        Friend Sub New(count As Integer)
            _Count = count
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Count
            End Get
        End Property
    End Class

    Public Class Tables
        Inherits ItemList(Of Table)

        Friend Sub New(items As Func(Of List(Of Table)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Table
        Inherits StoryPart

        Friend Sub New(story As Story, el As XmlElement)
            MyBase.New(story, el)
        End Sub

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(Function() Layout.Children(El, "tr").Select(Function(r) New Row(Story, r)).ToList)
            End Get
        End Property

        ''' <summary>最もセルの多い行のセル数だけ列がある</summary>
        Public ReadOnly Property Columns As Columns
            Get
                Dim table As XmlElement = El
                Return New Columns(Function()
                                       Dim n As Integer = Layout.Children(table, "tr").Select(Function(r) Layout.Children(r, "tc").Count).DefaultIfEmpty(0).Max
                                       Return Enumerable.Range(1, n).Select(Function(k) New Column(table, k)).ToList
                                   End Function)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(El)
            End Get
        End Property

        Public ReadOnly Property PreferredWidthType As WdPreferredWidthType
            Get
                Return I("PreferredWidthType")
            End Get
        End Property

        Public ReadOnly Property PreferredWidth As Single
            Get
                Return N("PreferredWidth")
            End Get
        End Property

        Public ReadOnly Property Spacing As Single
            Get
                Return N("Spacing")
            End Get
        End Property

        Public ReadOnly Property ApplyStyleHeadingRows As Boolean
            Get
                Return B("ApplyStyleHeadingRows")
            End Get
        End Property
    End Class

    Public Class Rows
        Inherits ItemList(Of Row)

        Friend Sub New(items As Func(Of List(Of Row)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Row
        Inherits StoryPart

        Friend Sub New(story As Story, el As XmlElement)
            MyBase.New(story, el)
        End Sub

        ''' <summary>行のセルと行末記号（要素の位置は行末記号の段落）</summary>
        Public Overrides ReadOnly Property Range As Range
            Get
                Return Story.RangeOf(Story.Layout.Rows.First(Function(r) r.Element Is El))
            End Get
        End Property

        Public ReadOnly Property HeadingFormat As Integer
            Get
                Return IB("HeadingFormat")
            End Get
        End Property

        Public ReadOnly Property Height As Single
            Get
                Return N("Height")
            End Get
        End Property
    End Class

    Public Class Columns
        Inherits ItemList(Of Column)

        Friend Sub New(items As Func(Of List(Of Column)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Column
        Private ReadOnly _Table As XmlElement
        Private ReadOnly _Index As Integer

        Friend Sub New(table As XmlElement, index As Integer)
            _Table = table
            _Index = index
        End Sub

        ''' <summary>この列に届く最初の行の、この列のセルの幅</summary>
        Public ReadOnly Property Width As Single
            Get
                Dim cells As List(Of XmlElement) = Layout.Children(_Table, "tr").Select(Function(r) Layout.Children(r, "tc")).First(Function(c) c.Count >= _Index)
                Return Attr.Sng(cells(_Index - 1), "Width")
            End Get
        End Property
    End Class

    Public Class Cells
        Inherits ItemList(Of Cell)

        Friend Sub New(items As Func(Of List(Of Cell)))
            MyBase.New(items)
        End Sub
    End Class

    Public Class Cell
        Inherits StoryPart

        Friend Sub New(story As Story, el As XmlElement)
            MyBase.New(story, el)
        End Sub

        Public ReadOnly Property Width As Single
            Get
                Return N("Width")
            End Get
        End Property

        Public ReadOnly Property TopPadding As Single
            Get
                Return N("TopPadding")
            End Get
        End Property

        Public ReadOnly Property BottomPadding As Single
            Get
                Return N("BottomPadding")
            End Get
        End Property

        ''' <summary>行の中でのセルの位置</summary>
        Public ReadOnly Property ColumnIndex As Integer
            Get
                Return Layout.Children(DirectCast(El.ParentNode, XmlElement), "tc").IndexOf(El) + 1
            End Get
        End Property
    End Class

End Namespace
