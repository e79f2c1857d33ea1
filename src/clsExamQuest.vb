' Holds one exam question's state and moves it between XML and working files. SetQuestXml fills
' the fields from a question definition node and, when one is given, a saved result node, then
' creates a per-question object by type name. GetResultXml writes the answer state back as a
' "quest" element that SetQuestXml can read again. IsAllRight grades the question from the review
' result, falling back to the first result. MakeTempFile copies the template into a per-question
' temp folder, and MakeExamFile then copies that copy into a study folder, so they must run in
' that order with the same file name.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports System.IO
''' <summary>
''' 受験用クエスト情報を提供するクラスです。
''' </summary>
Public Class clsExamQuest
    ''' <summary>
    ''' 任意の試験問題番号を表すプロパティです。
    ''' </summary>
    Public ExamNo As Short

    ''' <summary>
    ''' 任意の試験問題内の問題番号を表すプロパティです。
    ''' </summary>
    Public QuestNo As Short

    ''' <summary>
    ''' 任意の試験問題のプロジェクト番号を表すプロパティです。
    ''' </summary>
    Public ProjectNo As Short

    ''' <summary>
    ''' 任意の設問がランダム出題かを示すプロパティです。
    ''' Version 2.1.0にて追加しました。
    ''' </summary>
    Public IsRandom As Boolean = False

    ''' <summary>
    ''' ファイル名
    ''' </summary>
    Public FileName As String

    ''' <summary>
    ''' 任意の試験問題のタイトルを表すプロパティです。
    ''' </summary>
    Public Title As String = ""

    ''' <summary>
    ''' 任意の試験問題の本文を表すプロパティです。
    ''' </summary>
    Public Text As String = ""

    ''' <summary>
    ''' 大分類を表す整数値を表します。
    ''' </summary>
    Public Standard As Short = 0


    ''' <summary>
    ''' 任意の試験問題のキーワードを表すプロパティです。
    ''' </summary>
    Public Keyword As String = ""

    ''' <summary>
    ''' 任意の試験問題の試験結果を表します。
    ''' </summary>
    Public Result As clsResult.ResultTypes = clsResult.ResultTypes.None

    ''' <summary>
    ''' 任意の試験問題の見直し結果を表します。
    ''' </summary>
    Public ReviewResult As clsResult.ResultTypes = clsResult.ResultTypes.None

    ''' <summary>
    ''' チェックされたかを表すプロパティです
    ''' </summary>
    Public Check As Boolean = False


    ''' <summary>
    ''' Loaded from the isTimeOut child of the result node and saved by GetResultXml; with Option
    ''' Strict Off the element text converts implicitly to Boolean.
    ''' </summary>
    Public IsTimeOut As Boolean = False

    ''' <summary>
    ''' 未解答の試験問題かを表します。
    ''' </summary>
    Public IsNotAnswered As Boolean = True

    ''' <summary>
    ''' マーキングされた試験問題かを表します。
    ''' </summary>
    ''' <remarks>
    ''' 確認用
    ''' </remarks>
    Public Mark As Boolean = False
    ''' <summary>
    ''' マーキングされた試験問題かを表します。
    ''' </summary>
    ''' <remarks>
    ''' 最終問題に近い
    ''' </remarks>
    Public FinMark As Boolean = False

    ''' <summary>
    ''' タスク
    ''' </summary>
    Public Task As Short

    ''' <summary>
    ''' プロジェクト番号
    ''' </summary>
    Public ProjectIndex As Integer = 0

    ''' <summary>
    ''' オフィスクエストの情報
    ''' </summary>
    Public OfficeResult As clsOfficeQuest


    ''' <summary>
    ''' 自動採点を行って点数が正解かどうか調べます
    ''' </summary>
    Public ReadOnly Property IsAllRight() As Boolean
        Get
            ' A fresh clsResult starts at None, so this single AddResult call decides the outcome:
            ' True gives Right and False gives Miss.
            Dim result As New clsResult

            ' A recorded review result overrides the first result, e.g. Result Miss with
            ' ReviewResult Right counts as correct; when both are None the Else branch adds False
            ' and the property is False.
            If ReviewResult <> clsResult.ResultTypes.None Then
                result.AddResult(ReviewResult = clsResult.ResultTypes.Right)
            Else
                result.AddResult(Me.Result = clsResult.ResultTypes.Right)
            End If

            Return result.IsRight

        End Get

    End Property

    ''' <summary>
    ''' 試験問題の情報をXMLドキュメントから設定します。
    ''' </summary>
    ''' <param name="questXml">試験問題のXMLノードを指定します。</param>
    Public Function SetQuestXml(ByVal questXml As XmlNode, ByVal resultXml As XmlNode) As Boolean

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC09")

        ' Any exception in this block is logged and becomes a False return. Examples are a missing
        ' required attribute or element, a value that fails implicit conversion, or a type name
        ' that does not resolve. Fields assigned before the failure keep their new values.
        Try

            ' With a saved result node, QuestNo is not read from the question node, so ExamNo and
            ' QuestNo must already be set; without one, QuestNo comes from the idx attribute.
            If Not IsNothing(resultXml) Then

                Me.IsTimeOut = resultXml("isTimeOut").InnerText


                ' The check attribute is optional and keeps False when absent, whereas mark,
                ' finmark and ProjectIndex must be present.
                If Not IsNothing(resultXml.Attributes("check")) Then
                    Me.Check = resultXml.Attributes("check").Value
                End If
                Me.Mark = resultXml.Attributes("mark").Value
                Me.FinMark = resultXml.Attributes("finmark").Value
                Me.ProjectIndex = resultXml.Attributes("ProjectIndex").Value

            Else
                '成績未作成限定
                Me.QuestNo = questXml.Attributes("idx").Value
            End If

            ' FileName stays Nothing when fname is absent, and then MakeTempFile and MakeExamFile
            ' copy nothing for this question.
            If Not IsNothing(questXml.Item("fname")) Then
                Me.FileName = questXml.Item("fname").InnerText
            End If

            Me.Title = questXml("title").InnerText
            ' The replacements run in order: "(G)" becomes "Ⓖ" and "(R)" becomes "®", then
            ' "{REGMARK}" also becomes "®".
            Me.Text = _ReplaceString(questXml("text").InnerText).Replace("{REGMARK}", "®")
            Me.Standard = questXml.Attributes("standard").Value
            Me.Task = questXml.Attributes("task").Value
            Me.Keyword = questXml.Attributes("keyword").Value
            Me.ProjectNo = questXml.Attributes("project").Value

            ' A missing result or reviewResult child resets the value to None, which mirrors
            ' GetResultXml leaving out these children when they are None.
            If Not IsNothing(resultXml) Then
                If Not IsNothing(resultXml("result")) Then
                    Me.Result = resultXml("result").InnerText
                Else
                    Me.Result = clsResult.ResultTypes.None
                End If

                If Not IsNothing(resultXml("reviewResult")) Then
                    Me.ReviewResult = resultXml("reviewResult").InnerText
                Else
                    Me.ReviewResult = clsResult.ResultTypes.None
                End If
            End If

            Dim t As Type = Me.GetType
            ' ExamNo 3 and QuestNo 5 give "<namespace>.Q3_05", because only QuestNo is padded to
            ' two digits. If no such type exists, Type.GetType returns Nothing, CreateInstance
            ' throws, and the method returns False.
            Dim qt As Type = Type.GetType(String.Format("{0}.Q{1}_{2:00}", t.Namespace, Me.ExamNo, Me.QuestNo))

            Me.OfficeResult = Activator.CreateInstance(qt)

        Catch ex As Exception

            logger.Error(ex.ToString)
            Return False
        End Try


        Return True
    End Function
    ''' <summary>
    ''' 文字列を置換します。
    ''' </summary>
    ''' <param name="value">置換する文字列を指定します。</param>
    Private Function _ReplaceString(ByVal value As String) As String
        Dim text As String = value

        text = text.Replace("(G)", "Ⓖ").Replace("(R)", "®")

        Return text
    End Function

    ''' <summary>
    ''' 任意の試験問題の解答結果XML要素を取得します。
    ''' </summary>
    ''' <param name="document">解答結果情報を格納する任意のXMLドキュメントを指定します。</param>
    Public Function GetResultXml(ByVal document As XmlDocument, ByVal isGetReview As Boolean) As XmlElement

        ' Numbers and Booleans become attribute text through implicit conversion; examNo, questNo
        ' and projectNo are written but are not read back from the result node by SetQuestXml.
        Dim f As XmlElement = document.CreateElement("quest")

        f.SetAttribute("examNo", Me.ExamNo)
        f.SetAttribute("questNo", Me.QuestNo)
        f.SetAttribute("projectNo", Me.ProjectNo)
        f.SetAttribute("check", Me.Check)
        f.SetAttribute("mark", Me.Mark)
        f.SetAttribute("finmark", Me.FinMark)
        f.SetAttribute("ProjectIndex", Me.ProjectIndex)

        Dim q As XmlElement = document.CreateElement("isTimeOut")

        q.InnerText = Me.IsTimeOut

        f.AppendChild(q)

        ' Each result child is written only when its value is not None, and reviewResult also
        ' needs isGetReview, so passing False saves the state as if no review had happened.
        If Me.Result <> clsResult.ResultTypes.None Then
            Dim r As XmlElement = document.CreateElement("result")

            r.InnerText = Me.Result

            f.AppendChild(r)
        End If

        If Me.ReviewResult <> clsResult.ResultTypes.None And isGetReview = True Then
            Dim rr As XmlElement = document.CreateElement("reviewResult")

            rr.InnerText = Me.ReviewResult

            f.AppendChild(rr)
        End If

        Return f
    End Function
    ''' <summary>
    ''' 一時的にファイルをコピーし操作項目では指定の一時ファイル名に変更します。
    ''' Version 2.2.0にて追加しました。
    ''' </summary>
    Public Function MakeTempFile(Optional ByVal isForce As Boolean = False, Optional ByVal makeFileName As String = Nothing) As Boolean

        Dim fileName As String = Me.FileName

        ' Nothing is copied when FileName is Nothing or the template is missing, yet True is still
        ' returned; I/O exceptions are not caught here.
        If IsNothing(fileName) = False Then
            Dim templateFilePath As String = clsMosBase.GetExamFilePath(Me.ExamNo, fileName)
            Dim tempFilePath As String = Path.Combine(clsMosBase.ExamTempFolderPath(Me.ExamNo, Me.QuestNo), makeFileName)

            If File.Exists(templateFilePath) = True Then
                Directory.CreateDirectory(clsMosBase.ExamTempFolderPath(Me.ExamNo, Me.QuestNo))
                ' An existing temp copy is kept unless isForce is True, so a repeat call does not
                ' discard edits made to it.
                If File.Exists(tempFilePath) = False Or isForce = True Then
                    File.Copy(templateFilePath, tempFilePath, True)
                End If
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' 一時的にコピーした問題ファイルをWordドキュメントフォルダへコピーします。
    ''' 操作項目では変更後のファイルへアクセスを行います。
    ''' Version 2.2.0にて追加しました。
    ''' </summary>
    Public Function MakeExamFile(ByVal studyFolderPath As String, ByVal makeFileName As String) As Boolean
        Dim fileName As String = Me.FileName
        If IsNothing(fileName) = False Then
            Dim studyFilePath As String
            Dim tempFilePath As String = Path.Combine(clsMosBase.ExamTempFolderPath(Me.ExamNo, Me.QuestNo), makeFileName)

            studyFilePath = Path.Combine(studyFolderPath, makeFileName)

            ' Copies only when the temp copy from MakeTempFile exists and the study folder has no
            ' file of that name, so an existing study file is never replaced.
            If File.Exists(tempFilePath) Then
                If Not File.Exists(studyFilePath) Then
                    File.Copy(tempFilePath, studyFilePath, True)
                    File.SetLastWriteTime(studyFilePath, Date.Now)
                End If
            End If
        End If

        Return True
    End Function


End Class
