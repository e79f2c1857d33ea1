Imports System.Xml

''' <summary>
''' XML ファイルの読み込みと検索
''' </summary>
Public Class clsXml

    ''' <summary>
    ''' 文書パッケージの名前空間接頭辞をすべて登録する
    ''' </summary>
    Public Shared Sub AddNamespace(ByVal nsMgr As XmlNamespaceManager)
        ' Each entry is a pair in which pair(0) becomes the prefix bound to the URI in pair(1).
        For Each pair As String() In clsMos.XmlNamespaceList
            nsMgr.AddNamespace(pair(0), pair(1))
        Next
    End Sub

    ''' <summary>
    ''' XML ファイルを読み込む（読めなければ空の文書を返す）
    ''' </summary>
    ''' <param name="path">ファイルのパス</param>
    ''' <param name="isCreate">True のときはファイルが無くてもよい（これから作るユーザーファイル）</param>
    Public Shared Function LoadXml(ByVal path As String, ByVal isCreate As Boolean) As XmlDocument
        Dim xmlDoc As New XmlDocument
        ' A missing file is expected only when isCreate is True. In that case an empty document is
        ' returned without logging.
        If isCreate AndAlso Not IO.File.Exists(path) Then
            Return xmlDoc
        End If
        Try
            xmlDoc.Load(path)
        Catch ex As Exception
            log4net.LogManager.GetLogger("LC01").Error(ex.ToString)
            Return New XmlDocument
        End Try
        Return xmlDoc
    End Function

    ''' <summary>
    ''' ルート要素を返す（無ければ Nothing）
    ''' </summary>
    Public Shared Function GetRootNode(ByVal xmlDoc As XmlDocument) As XmlNode
        If IsNothing(xmlDoc) Then
            Return Nothing
        End If
        ' An empty document has no DocumentElement, so this also yields Nothing after a failed
        ' LoadXml.
        Return xmlDoc.DocumentElement
    End Function

    ''' <summary>
    ''' 子要素のうち、指定の属性値を持つ最初の要素を返す（無ければ Nothing）
    ''' </summary>
    Public Shared Function GetTargetNode(ByVal parentNode As XmlNode, ByVal elementName As String,
                                         ByVal attributeName As String, ByVal attributeValue As Integer) As XmlNode
        If IsNothing(parentNode) Then
            Return Nothing
        End If
        ' Only direct children are searched and the first match wins, so later duplicates are
        ' ignored.
        For Each node As XmlNode In parentNode.ChildNodes
            If node.NodeType = XmlNodeType.Element AndAlso node.Name = elementName Then
                Dim attr As XmlAttribute = node.Attributes(attributeName)
                ' The attribute text must equal the integer's ToString exactly: for 3, "3" matches
                ' but "03" or " 3" do not.
                If Not IsNothing(attr) AndAlso attr.Value = attributeValue.ToString() Then
                    Return node
                End If
            End If
        Next
        Return Nothing
    End Function

End Class
