Imports System.IO
Imports System.Xml

''' <summary>
''' 試験履歴（履歴フォルダ\examhistory.xml）を読み書きするクラスです。
''' </summary>
Public Class clsHistory
    ''' <summary>
    ''' The logger only records failures swallowed by ReadExamXml.
    ''' </summary>
    Private Shared logger As log4net.ILog = log4net.LogManager.GetLogger("LC05")

    ''' <summary>
    ''' 履歴ファイル名
    ''' </summary>
    Private Const _FileName As String = "examhistory.xml"

    ''' <summary>
    ''' 再挑戦中の履歴コピーを置くフォルダ名
    ''' </summary>
    Private Const _ReviewFolderName As String = "reviewbackup"

    ''' <summary>
    ''' 履歴一覧の一行（一回分の試験）
    ''' </summary>
    Public Class ExamData
        ''' <summary>履歴ファイル内の exam 要素の位置（0 から）</summary>
        Public XmlIndex As Integer
        Public ExamNo As Short
        Public StartDate As Date
        ''' <summary>正答率</summary>
        Public Rate As Integer
    End Class

    ''' <summary>
    ''' 履歴一覧。Items は試験番号ごとに、新しい回から順に並ぶ
    ''' </summary>
    Public Class ExamListData
        ''' <summary>
        ''' Outer keys are exam numbers and inner keys are XmlIndex values, both stored as strings
        ''' but compared numerically in descending order. For example, "99", "10", "9" sort in that
        ''' order, where plain string order would put "9" before "10". Later-appended exams
        ''' therefore come first within each number.
        ''' </summary>
        Public Items As New SortedDictionary(Of String, SortedDictionary(Of String, ExamData))(_DescendingNumber)
    End Class

    ''' <summary>
    ''' 数字の文字列を大きい順に並べる
    ''' </summary>
    Private Shared ReadOnly _DescendingNumber As IComparer(Of String) = Comparer(Of String).Create(Function(x, y) CInt(y).CompareTo(CInt(x)))

    ''' <summary>
    ''' ReadListXml replaces this object on every call.
    ''' </summary>
    Public ExamList As New ExamListData

    ''' <summary>
    ''' 履歴ファイルのパス
    ''' </summary>
    Private Shared Function _GetFilePath() As String
        Return Path.Combine(clsMosBase.GetHistoyFolderPath(), _FileName)
    End Function

    ''' <summary>
    ''' 再挑戦中の履歴コピーのパス
    ''' </summary>
    Private Shared Function _GetReviewFilePath() As String
        ' The review copy uses the same file name in a subfolder of the history folder.
        Return Path.Combine(clsMosBase.GetHistoyFolderPath(), _ReviewFolderName, _FileName)
    End Function

    ''' <summary>
    ''' 終了した試験を履歴に追加し、その試験の履歴フォルダ（見直し用ファイルの置き場）を作る
    ''' </summary>
    Public Shared Sub WriteDataXml(ByVal exam As clsExam)
        Dim doc As XmlDocument = clsXml.LoadXml(_GetFilePath(), True)

        ' 初めての試験ではルートから作る
        If IsNothing(clsXml.GetRootNode(doc)) Then
            ' An empty or new file gets a root element named "root" before the first exam is
            ' appended.
            doc.AppendChild(doc.CreateElement("root"))
        End If
        ' Appending at the end leaves the XmlIndex of every existing exam unchanged. The new exam
        ' takes the highest index.
        clsXml.GetRootNode(doc).AppendChild(exam.GetResultXml(doc, False))
        ' The folder is named from the start time to the second in yyyyMMddHHmmss form.
        ' DeleteExamXml rebuilds the same name from the startDate attribute, and exams started in
        ' the same second share one folder.
        Directory.CreateDirectory(Path.Combine(clsMosBase.GetHistoyFolderPath(), exam.StartDate.ToString("yyyyMMddHHmmss")))
        doc.Save(_GetFilePath())
    End Sub

    ''' <summary>
    ''' 再挑戦の結果を、履歴コピーの同じ開始日時の試験と置き換える（コピーに無ければ加える）
    ''' </summary>
    Public Shared Sub WriteDataReviewXml(ByVal exam As clsExam)
        ' This method has no error handling of its own. A missing copy or missing root throws to
        ' the caller.
        Dim doc As XmlDocument = clsXml.LoadXml(_GetReviewFilePath(), False)
        Dim root As XmlNode = clsXml.GetRootNode(doc)
        Dim newNode As XmlElement = exam.GetResultXml(doc, True)
        ' コピーは無い時にだけ作られるので、前の回に残ったコピーにはこの試験が無いことがある
        Dim oldNode As XmlNode = root.SelectSingleNode(String.Format("./exam[@startDate='{0}']", newNode.GetAttribute("startDate")))

        ' The match is on the exact startDate attribute text, so both nodes come from GetResultXml
        ' and share its format.
        If IsNothing(oldNode) Then
            root.AppendChild(newNode)
        Else
            ' ReplaceChild keeps the old node's position, so the order of exams in the copy is
            ' unchanged.
            root.ReplaceChild(newNode, oldNode)
        End If
        doc.Save(_GetReviewFilePath())
    End Sub

    ''' <summary>
    ''' 履歴一覧を読み込む
    ''' </summary>
    Public Sub ReadListXml()
        ' The list is reset first, so a missing or rootless file yields an empty list instead of
        ' stale entries.
        Me.ExamList = New ExamListData

        Dim nodes As XmlNodeList = _GetExamNodes(clsXml.LoadXml(_GetFilePath(), True))

        If IsNothing(nodes) Then
            Return
        End If
        For i As Integer = 0 To nodes.Count - 1
            Dim data As New ExamData
            Dim node As XmlElement = nodes(i)

            ' XmlIndex is the position among exam elements. ReadExamXml and DeleteExamXml use it
            ' to find the same node, and a deletion shifts every later index, so call ReadListXml
            ' again after DeleteExamXml.
            data.XmlIndex = i
            ' Parse failures here are not caught and reach the caller.
            data.ExamNo = CShort(node.GetAttribute("examNo"))
            data.StartDate = CDate(node.GetAttribute("startDate"))
            data.Rate = CInt(node("rate").InnerText)

            ' A group for an exam number is created the first time that number appears.
            If Not Me.ExamList.Items.ContainsKey(data.ExamNo.ToString()) Then
                Me.ExamList.Items.Add(data.ExamNo.ToString(), New SortedDictionary(Of String, ExamData)(_DescendingNumber))
            End If
            ' The key i is unique within a single load, so Add never meets a duplicate key.
            Me.ExamList.Items(data.ExamNo.ToString()).Add(i.ToString(), data)
        Next
    End Sub

    ''' <summary>
    ''' 履歴の一回分の試験を読み込む（失敗したら Nothing）
    ''' </summary>
    ''' <param name="xmlIndex">ExamData.XmlIndex</param>
    Public Function ReadExamXml(ByVal xmlIndex As Integer) As clsExam
        Try
            ' A missing file, missing root or out-of-range index throws inside the Try, so the
            ' caller gets Nothing.
            Return ReadResultXml(_GetExamNodes(clsXml.LoadXml(_GetFilePath(), False))(xmlIndex))
        Catch ex As Exception
            logger.Error(ex.ToString())
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 履歴の一回分の試験を、その試験の履歴フォルダ（設定のバックアップと見直し用ファイル）と共に削除する
    ''' </summary>
    ''' <param name="xmlIndex">ExamData.XmlIndex</param>
    Public Shared Sub DeleteExamXml(ByVal xmlIndex As Integer)
        Dim doc As XmlDocument = clsXml.LoadXml(_GetFilePath(), False)
        Dim node As XmlElement = _GetExamNodes(doc)(xmlIndex)
        ' The folder name is computed before the node is removed, because the node's attribute is
        ' needed afterwards.
        Dim timeStr As String = CDate(node.GetAttribute("startDate")).ToString("yyyyMMddHHmmss")

        node.ParentNode.RemoveChild(node)
        doc.Save(_GetFilePath())

        ' Both the exam folder and its settingBackup counterpart with the same timestamp are
        ' deleted recursively. A missing folder is skipped.
        For Each folder As String In {Path.Combine(clsMosBase.GetHistoyFolderPath(), timeStr),
                                      Path.Combine(clsMosBase.GetHistoyFolderPath(), "settingBackup", timeStr)}
            If Directory.Exists(folder) Then
                Directory.Delete(folder, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' clsExam.GetResultXml で書いた exam 要素から試験を復元する（失敗したら Nothing）
    ''' </summary>
    Friend Shared Function ReadResultXml(ByVal examNode As XmlNode) As clsExam
        Dim exam As New clsExam
        ' A bad examNo attribute throws here. Both of this method's callers catch the exception.
        Dim examNo As Short = CShort(examNode.Attributes("examNo").Value)
        Dim textXmlList As New List(Of XmlNode)

        If exam.SetResultQuestList(examNode) = False Then
            Return Nothing
        End If

        ' 試験番号の位置に問題文XMLを置く。ランダム試験はすべての試験の問題文を使う
        For no As Integer = 1 To clsMosBase.ExamQty
            ' Position no - 1 holds exam no's text root, and every other position holds an empty
            ' XmlDocument, so indexes stay aligned. For example, with ExamQty 5 and examNo 3 the
            ' list is [empty, empty, text 3, empty, empty], while examNo 99 loads all five texts.
            If examNo = clsMosBase.ExamRandomNo Or examNo = no Then
                textXmlList.Add(clsXml.GetRootNode(clsXml.LoadXml(clsMosBase.GetExamTextFilePath(CShort(no)), False)))
            Else
                textXmlList.Add(New XmlDocument())
            End If
        Next

        ' The question texts are attached after the results are set, and a failure rejects the
        ' whole exam.
        If exam.SetQuestXml(textXmlList, examNode) = False Then
            Return Nothing
        End If
        ' StartDateStr uses the same format as the history folder names.
        exam.StartDateStr = exam.StartDate.ToString("yyyyMMddHHmmss")

        Return exam
    End Function

    ''' <summary>
    ''' 文書のルート直下の exam 要素（ルートが無ければ Nothing）
    ''' </summary>
    Private Shared Function _GetExamNodes(ByVal doc As XmlDocument) As XmlNodeList
        Dim root As XmlNode = clsXml.GetRootNode(doc)

        If IsNothing(root) Then
            Return Nothing
        End If

        ' Only direct children of the root named exam are returned.
        Return root.SelectNodes("exam")
    End Function

End Class
