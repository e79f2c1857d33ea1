' Loads an exam's question categories into a dictionary keyed by category number and tells which
' category a question number belongs to. SetCategoryList reloads from the exam's category file and
' passes the root node to SetCategoryListXml, which reads examCategory elements by consecutive
' idx. Membership comes from a category's StartQuestNo and the next category's, so keys must run
' consecutively from 1; EndQuestNo is stored but not used here.
Option Strict Off
Option Explicit On
Imports System.Xml
''' <summary>
''' 受験用問題分類リストを提供するクラスです。
''' </summary>
Public Class clsExamQuestCategoryList

    ''' <summary>
    ''' 試験問題分類リストプロパティです。
    ''' </summary>
    Public CategoryList As New Dictionary(Of Short, clsExamQuestCategory)

    ''' <summary>
    ''' 試験問題分類リストを設定します。
    ''' </summary>
    Public Function SetCategoryList(ByVal examNo As Short) As Boolean

        ' A reload starts from an empty dictionary; SetCategoryListXml by itself only adds, and a
        ' duplicate key throws there and gives False.
        Me.CategoryList = New Dictionary(Of Short, clsExamQuestCategory)

        Dim questcategoryXmlDoc As XmlDocument

        questcategoryXmlDoc = clsXml.LoadXml(clsMosBase.GetExamCategoryFilePath(examNo), False)

        If SetCategoryListXml(clsXml.GetRootNode(questcategoryXmlDoc)) = False Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' 試験問題分類リストを設定します。
    ''' </summary>
    ''' <param name="categoryXml">試験問題分類XMLを指定します。</param>
    Public Function SetCategoryListXml(ByVal categoryXml As XmlNode) As Boolean

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC10")

        Try

            Dim node As XmlElement = Nothing
            Dim categoryNo As Short = 1
            Dim foundNode As Boolean = True

            'examCategoryが無くなるまでループ

            While foundNode

                ' Looks up idx 1, 2, 3 and so on, stopping at the first number with no element:
                ' idx values 1, 2 and 4 load only categories 1 and 2.
                node = clsXml.GetTargetNode(categoryXml, "examCategory", "idx", categoryNo)

                If IsNothing(node) = False Then
                    Dim examQuestCategory As New clsExamQuestCategory

                    examQuestCategory.CategoryNo = categoryNo
                    ' Attribute text converts implicitly to Integer; a non-numeric value throws,
                    ' the method returns False, and categories added earlier remain.
                    examQuestCategory.StartQuestNo = node.GetAttribute("startItem")
                    examQuestCategory.EndQuestNo = node.GetAttribute("endItem")
                    examQuestCategory.ImageFileName = node.GetAttribute("image")
                    examQuestCategory.Text = node.InnerText
                    examQuestCategory.Title = node.GetAttribute("title")
                    examQuestCategory.Template = node.GetAttribute("template")

                    Me.CategoryList.Add(categoryNo, examQuestCategory)

                    foundNode = True
                Else
                    foundNode = False
                End If

                categoryNo = categoryNo + 1

            End While

        Catch ex As Exception
            logger.Error(ex.ToString)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 試験問題番号に対応する試験問題分類情報を取得します。
    ''' </summary>
    ''' <param name="questNo">試験問題番号を指定します。</param>
    ''' <param name="firstExamOnly">試験問題分類の先頭問題のみ対象であることを指定します。</param>
    Public Function GetCategory(ByVal questNo As Integer, Optional ByVal firstExamOnly As Boolean = False) As clsExamQuestCategory

        ' Returns the first category whose range holds questNo. With firstExamOnly, that question
        ' must be the category's first: with starts 1, 6 and 11, quest 6 gives category 2 but
        ' quest 7 gives Nothing.
        For Each categoryNo As Short In Me.CategoryList.Keys
            If Me.IsCategoryInnerQuest(categoryNo, questNo) Then
                If firstExamOnly = False Or questNo = Me.CategoryList(categoryNo).StartQuestNo Then
                    Return Me.CategoryList(categoryNo)
                Else
                    Return Nothing
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' 試験問題番号が任意の試験問題分類番号に該当するかを取得します。
    ''' </summary>
    ''' <param name="categoryNo">試験問題分類番号を指定します。</param>
    ''' <param name="questNo">試験問題番号を指定します。</param>
    Public Function IsCategoryInnerQuest(ByVal categoryNo As Short, ByVal questNo As Integer) As Boolean
        ' A category runs from its StartQuestNo to one less than the next category's, and the last
        ' one is open-ended: with starts 1, 6 and 11, quest 10 is in category 2 and quest 50 in
        ' category 3.
        If Me.CategoryList.ContainsKey(categoryNo + 1) Then
            If Me.CategoryList(categoryNo).StartQuestNo <= questNo And Me.CategoryList(categoryNo + 1).StartQuestNo - 1 >= questNo Then
                Return True
            End If

        Else

            If Me.CategoryList(categoryNo).StartQuestNo <= questNo Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Applies the same bounded test, but the highest-numbered category always gives False; AndAlso
    ''' skips the lookups when the next key is missing.
    ''' </summary>
    Public Function IsCategoryInnerQuestNew(ByVal categoryNo As Short, ByVal questNo As Integer) As Boolean

        If (Me.CategoryList.ContainsKey(categoryNo + 1) AndAlso (Me.CategoryList(categoryNo).StartQuestNo <= questNo And Me.CategoryList(categoryNo + 1).StartQuestNo - 1 >= questNo)) Then
            Return True
        End If

        Return False

    End Function

End Class
