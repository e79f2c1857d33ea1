' Stand-in for the Office core object model (Microsoft.Office.Core, office.dll): command bars,
' SmartArt, picture effects and custom XML parts as the program reads them. It is not Office: the
' command bars only hold what is set and run nothing; SmartArt and effects hold what the document
' file gives them (see WordDocumentFile.vb).

Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
    End Enum

    Public Enum MsoShapeType
        msoPicture = 13
    End Enum

    Public Enum MsoShadowStyle
        msoShadowStyleOuterShadow = 2
    End Enum

    Public Enum MsoShadowType
        msoShadow22 = 22
    End Enum

    Public Enum MsoPictureEffectType
        msoEffectSaturation = 24
    End Enum

    ''' <summary>コマンドバー。ExecuteMso は何も実行しない。名前で引くコントロールは存在しなければならない</summary>
    Public Class CommandBars
        Private ReadOnly _Bars As New Dictionary(Of String, CommandBar)

        Default Public ReadOnly Property Item(Index As Object) As CommandBar
            Get
                Dim name As String = CStr(Index)
                ' A name that is not yet there gets a new, empty, visible bar, which is kept and
                ' returned; Office's CommandBars raises an error for a name that matches no
                ' command bar.
                If Not _Bars.ContainsKey(name) Then _Bars(name) = New CommandBar
                Return _Bars(name)
            End Get
        End Property

        ''' <summary>
        ''' The body is empty, so no command runs; Office's ExecuteMso carries out the built-in
        ''' control named by idMso.
        ''' </summary>
        Public Sub ExecuteMso(idMso As String)
        End Sub
    End Class

    Public Class CommandBar
        Private ReadOnly _Controls As New CommandBarControls

        Public Property Visible As Boolean = True

        Public ReadOnly Property Controls As CommandBarControls
            Get
                Return _Controls
            End Get
        End Property
    End Class

    ''' <summary>コマンドバーのコントロール。ない名前は Office と同じくエラー</summary>
    Public Class CommandBarControls
        Implements IEnumerable

        ''' <summary>
        ''' Nothing here ever adds to this list, so every Controls collection is empty and each
        ''' lookup by caption throws; in Office a bar's Controls holds that bar's controls.
        ''' </summary>
        Private ReadOnly _List As New List(Of CommandBarControl)

        Default Public ReadOnly Property Item(Index As Object) As CommandBarControl
            Get
                If TypeOf Index Is String Then
                    Dim found As CommandBarControl = _List.FirstOrDefault(Function(c) c.Caption = CStr(Index))
                    If found Is Nothing Then Throw New ArgumentException("Invalid index: " & CStr(Index))
                    Return found
                End If
                Return _List(CInt(Index) - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _List.ToArray.GetEnumerator
        End Function
    End Class

    Public Class CommandBarControl
        Public ReadOnly Property Caption As String = ""
        Public ReadOnly Property Visible As Boolean = True
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl

        Private ReadOnly _CommandBar As New CommandBar

        Public ReadOnly Property CommandBar As CommandBar
            Get
                Return _CommandBar
            End Get
        End Property
    End Class

    ''' <summary>文書ファイルが記述する SmartArt</summary>
    Public Class SmartArt
        Private ReadOnly _Nodes As New SmartArtNodes
        Private ReadOnly _Layout As New SmartArtLayout
        Private ReadOnly _QuickStyle As New SmartArtQuickStyle
        Private ReadOnly _Color As New SmartArtColor

        Public Property Reverse As MsoTriState

        Public ReadOnly Property Nodes As SmartArtNodes
            Get
                Return _Nodes
            End Get
        End Property

        Public ReadOnly Property Layout As SmartArtLayout
            Get
                Return _Layout
            End Get
        End Property

        Public ReadOnly Property QuickStyle As SmartArtQuickStyle
            Get
                Return _QuickStyle
            End Get
        End Property

        Public ReadOnly Property Color As SmartArtColor
            Get
                Return _Color
            End Get
        End Property
    End Class

    Public Class SmartArtNodes
        Friend ReadOnly List As New List(Of SmartArtNode)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As SmartArtNode
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class SmartArtNode
        Private ReadOnly _Nodes As New SmartArtNodes
        Private ReadOnly _TextFrame2 As New TextFrame2

        Public ReadOnly Property Nodes As SmartArtNodes
            Get
                Return _Nodes
            End Get
        End Property

        Public ReadOnly Property TextFrame2 As TextFrame2
            Get
                Return _TextFrame2
            End Get
        End Property
    End Class

    Public Class TextFrame2
        Private ReadOnly _TextRange As New TextRange2

        Public ReadOnly Property TextRange As TextRange2
            Get
                Return _TextRange
            End Get
        End Property
    End Class

    Public Class TextRange2
        Public Property Text As String = ""
    End Class

    Public Class SmartArtLayout
        Public Property Category As String = ""
        Public Property Name As String = ""
    End Class

    Public Class SmartArtQuickStyle
        Public Property Name As String = ""
    End Class

    Public Class SmartArtColor
        Public Property Name As String = ""
    End Class

    Public Class PictureEffects
        Friend ReadOnly List As New List(Of PictureEffect)

        Default Public ReadOnly Property Item(Index As Object) As PictureEffect
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class PictureEffect
        Private ReadOnly _Parameters As New EffectParameters

        Public Property Type As MsoPictureEffectType

        Public ReadOnly Property EffectParameters As EffectParameters
            Get
                Return _Parameters
            End Get
        End Property
    End Class

    Public Class EffectParameters
        Friend ReadOnly List As New List(Of EffectParameter)

        Default Public ReadOnly Property Item(Index As Object) As EffectParameter
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class EffectParameter
        Public Property Value As Object
    End Class

    ''' <summary>文書のカスタム XML パーツ。数だけを持つ</summary>
    Public Class CustomXMLParts
        Public Property Count As Integer
    End Class

End Namespace
