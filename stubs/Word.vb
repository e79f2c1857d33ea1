' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): the application, its
' documents, windows, views, options, task panes, templates and selection, as far as the program
' calls them. It is not Word: it keeps documents in memory and in its own file format (see
' WordDocumentFile.vb), and holds view and option settings without showing anything.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    ''' <summary>Word のアプリケーション（Word._Application のメンバー）</summary>
    Public Class _Application
        Private ReadOnly _Documents As Documents
        Private ReadOnly _Options As New Options
        Private ReadOnly _TaskPanes As New TaskPanes
        Private ReadOnly _CommandBars As New Microsoft.Office.Core.CommandBars
        Private ReadOnly _Templates As New Templates
        Private ReadOnly _Windows As WordStandIn.DocumentWindows

        Public Sub New()
            _Documents = New Documents
            _Windows = New WordStandIn.DocumentWindows(_Documents)
        End Sub

        Public Property Visible As Boolean

        Public ReadOnly Property Version As String
            Get
                ' The version is fixed here; Word reports the version of the running application.
                Return "16.0"
            End Get
        End Property

        ''' <summary>代替が置かれているフォルダー</summary>
        Public ReadOnly Property Path As String
            Get
                Return IO.Path.GetDirectoryName(GetType(_Application).Assembly.Location)
            End Get
        End Property

        Public ReadOnly Property Documents As Documents
            Get
                Return _Documents
            End Get
        End Property

        ''' <summary>開いている中で最後に開いた文書。開いている文書がなければ Word と同じくエラー</summary>
        Public ReadOnly Property ActiveDocument As Document
            Get
                If _Documents.Count = 0 Then Throw New COMException("This command is not available because no document is open.")
                Return _Documents.Active
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return ActiveDocument.ActiveWindow
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveDocument.Selection
            End Get
        End Property

        Public ReadOnly Property Options As Options
            Get
                Return _Options
            End Get
        End Property

        Public ReadOnly Property TaskPanes As TaskPanes
            Get
                Return _TaskPanes
            End Get
        End Property

        Public ReadOnly Property CommandBars As Microsoft.Office.Core.CommandBars
            Get
                Return _CommandBars
            End Get
        End Property

        Public ReadOnly Property Templates As Templates
            Get
                Return _Templates
            End Get
        End Property

        Public ReadOnly Property Windows As WordStandIn.DocumentWindows
            Get
                Return _Windows
            End Get
        End Property

        ''' <summary>すべての文書を閉じて（SaveChanges の指定があれば保存して）終了する</summary>
        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            _Documents.Close(SaveChanges)
            ' Here the object stays usable after Quit, with its documents closed; in Word, Quit
            ' ends the application and later calls on the object fail.
            Visible = False
        End Sub
    End Class

    ''' <summary>Word のアプリケーション。CreateObject("Word.Application.16") で作られる</summary>
    <ProgId("Word.Application.16")>
    Public Class Application
        Inherits _Application
    End Class

    ''' <summary>開いている文書。最後に開いた文書がアクティブ文書</summary>
    Public Class Documents
        Private ReadOnly _List As New List(Of Document)

        Friend ReadOnly Property Count As Integer
            Get
                Return _List.Count
            End Get
        End Property

        Friend ReadOnly Property Active As Document
            Get
                Return _List(_List.Count - 1)
            End Get
        End Property

        ''' <summary>代替の形式の文書ファイル（拡張子は問わない）を読み込み、アクティブ文書にする</summary>
        Public Function Open(FileName As Object) As Document
            Dim path As String = IO.Path.GetFullPath(CStr(FileName))
            Dim opened As Document = _List.FirstOrDefault(Function(d) String.Equals(d.FullName, path, StringComparison.OrdinalIgnoreCase))
            If opened IsNot Nothing Then _List.Remove(opened)
            If opened Is Nothing Then
                opened = New Document
                opened.Attach(path)
            End If
            _List.Add(opened)
            Return opened
        End Function

        ''' <summary>開いているすべての文書をそれぞれのファイルに保存する</summary>
        Public Sub Save(Optional NoPrompt As Object = Nothing, Optional OriginalFormat As Object = Nothing)
            ' NoPrompt and OriginalFormat are not read, and every open document is written whether
            ' it changed or not; Word's Documents.Save prompts for each changed document unless
            ' NoPrompt is true.
            For Each doc As Document In _List
                doc.Save()
            Next
        End Sub

        ''' <summary>開いているすべての文書を閉じる。SaveChanges が wdSaveChanges (-1) なら先に保存する</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' Any other SaveChanges, including an omitted one, drops unsaved changes here; Word
            ' prompts the user when SaveChanges is omitted.
            If SaveChanges IsNot Nothing AndAlso CInt(SaveChanges) = -1 Then Save()
            _List.Clear()
        End Sub
    End Class

    ''' <summary>文書のウィンドウ。表示の設定を保持する</summary>
    Public Class Window
        Private ReadOnly _View As New View

        Public ReadOnly Property View As View
            Get
                Return _View
            End Get
        End Property
    End Class

    ''' <summary>ウィンドウの表示設定。保持するだけで何も表示しない</summary>
    Public Class View
        Private ReadOnly _RevisionsFilter As New RevisionsFilter

        Public Property Type As WdViewType = WdViewType.wdPrintView
        Public Property RevisionsBalloonSide As WdRevisionsBalloonMargin = WdRevisionsBalloonMargin.wdRightMargin
        Public Property ShowInsertionsAndDeletions As Boolean = True
        Public Property ShowHiddenText As Boolean

        Public ReadOnly Property RevisionsFilter As RevisionsFilter
            Get
                Return _RevisionsFilter
            End Get
        End Property
    End Class

    Public Class RevisionsFilter
        Public Property Markup As WdRevisionsMarkup = WdRevisionsMarkup.wdRevisionsMarkupAll
        Public Property View As WdRevisionsView = WdRevisionsView.wdRevisionsViewFinal
    End Class

    ''' <summary>変更履歴の表示オプション。設定された値を保持する</summary>
    Public Class Options
        Public Property InsertedTextMark As WdInsertedTextMark = WdInsertedTextMark.wdInsertedTextMarkUnderline
        Public Property InsertedTextColor As WdColorIndex = WdColorIndex.wdByAuthor
        Public Property DeletedTextMark As WdDeletedTextMark = WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
        Public Property DeletedTextColor As WdColorIndex = WdColorIndex.wdByAuthor
        Public Property RevisedPropertiesMark As WdRevisedPropertiesMark = WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
        Public Property RevisedPropertiesColor As WdColorIndex = WdColorIndex.wdByAuthor
        Public Property AutoFormatAsYouTypeApplyBulletedLists As Boolean = True
    End Class

    Public Class TaskPanes
        Private ReadOnly _Panes As New Dictionary(Of Integer, TaskPane)

        Default Public ReadOnly Property Item(Index As WdTaskPanes) As TaskPane
            Get
                If Not _Panes.ContainsKey(Index) Then _Panes(Index) = New TaskPane
                Return _Panes(Index)
            End Get
        End Property
    End Class

    Public Class TaskPane
        Public Property Visible As Boolean
    End Class

    ''' <summary>読み込まれているテンプレート。Normal.dotm と、LoadBuildingBlocks の後は組み込みの文書パーツ</summary>
    Public Class Templates
        Implements IEnumerable

        Private ReadOnly _List As New List(Of Template) From {New Template("Normal.dotm")}

        Public Sub LoadBuildingBlocks()
            ' The added template's BuildingBlockEntries stays empty here, whereas Word's built-in
            ' building blocks template holds its gallery entries.
            If Not _List.Any(Function(t) t.Name = "Built-In Building Blocks.dotx") Then _List.Add(New Template("Built-In Building Blocks.dotx"))
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _List.ToArray.GetEnumerator
        End Function
    End Class

    Public Class Template
        Private ReadOnly _Name As String
        Private ReadOnly _Entries As New BuildingBlockEntries

        Friend Sub New(name As String)
            _Name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Public ReadOnly Property BuildingBlockEntries As BuildingBlockEntries
            Get
                Return _Entries
            End Get
        End Property
    End Class

    Public Class BuildingBlockEntries
        Friend ReadOnly List As New List(Of BuildingBlock)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function Item(Index As Object) As BuildingBlock
            Return List(CInt(Index) - 1)
        End Function
    End Class

    Public Class BuildingBlock
        Public ReadOnly Property Name As String
        Public ReadOnly Property ID As String
    End Class

    ''' <summary>
    ''' アクティブ文書の挿入位置（本文の文字位置）。代替は行を組まないので、行（wdLine = 5）は段落として扱う
    ''' </summary>
    Public Class Selection
        Private ReadOnly _Doc As _Document
        Private _Position As Integer

        Friend Sub New(doc As _Document)
            _Doc = doc
        End Sub

        ''' <summary>Count 単位（1 文字、5 行）移動し、移動した単位数を返す</summary>
        Public Function Move(Optional Unit As Object = Nothing, Optional Count As Object = Nothing) As Integer
            Dim lay As WordStandIn.Layout = _Doc.Main.Layout
            Dim n As Integer = If(Count Is Nothing, 1, CInt(Count))
            Select Case If(Unit Is Nothing, 1, CInt(Unit))
                Case 1
                    Dim before As Integer = _Position
                    _Position = Math.Max(0, Math.Min(lay.Text.Length - 1, _Position + n))
                    Return _Position - before
                Case 5
                    Dim current As Integer = lay.Paras.FindIndex(Function(p) p.Start <= _Position AndAlso _Position < p.End)
                    Dim target As Integer = Math.Max(0, Math.Min(lay.Paras.Count - 1, current + n))
                    _Position = lay.Paras(target).Start
                    Return target - current
            End Select
            ' Units other than characters (1) and lines (5), such as words (2) or paragraphs (4),
            ' throw here; Word's Selection.Move accepts them.
            Throw New ArgumentException("Unit")
        End Function

        ''' <summary>挿入位置に文字列を挿入し（変更履歴の記録中なら挿入の履歴として）、その後ろへ移動する</summary>
        Public Sub TypeText(Text As String)
            _Doc.Main.Insert(_Position, Text, _Doc.TrackRevisions)
            _Position += Text.Length
        End Sub
    End Class

End Namespace

Namespace WordStandIn

    ''' <summary>Word のもう一つの ProgId、Word.Application（インストール確認が起動する）</summary>
    <ProgId("Word.Application")>
    Public Class WordApplication
        Inherits Microsoft.Office.Interop.Word.Application
    End Class

    ''' <summary>Application.Windows の型。開いている文書ごとに一つのウィンドウ</summary>
    Public Class DocumentWindows
        Private ReadOnly _Documents As Microsoft.Office.Interop.Word.Documents

        Friend Sub New(documents As Microsoft.Office.Interop.Word.Documents)
            _Documents = documents
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Documents.Count
            End Get
        End Property
    End Class

End Namespace
