' Links a position in the exam sequence to a clsExamQuest. SetQuestXml reads a saved container
' node, turns its 1-based questIndex into a 0-based one, and finds the matching question in
' exam.QuestList by exam and question number. GetResultXml writes the same shape back with the
' index restored to 1-based.
Option Strict Off
Option Explicit On
Imports System.Xml

''' <summary>
''' 受験用の問題情報を提供するコンテナークラスです。
''' </summary>
Public Class clsExamQuestContainer

    ''' <summary>
    ''' 任意の問題ナンバーを表します。
    ''' </summary>
    Public QuestIndex As Integer

    ''' <summary>
    ''' 任意の問題の情報を表します。
    ''' </summary>
    Public ExamQuest As clsExamQuest = Nothing


    ''' <summary>
    ''' 問題情報をXMLドキュメントから設定します。
    ''' </summary>
    ''' <param name="exam">試験情報を指定します。</param>
    ''' <param name="questXml">試験情報を指定します。</param>
    Public Function SetQuestXml(ByRef exam As clsExam, ByVal questXml As XmlNode) As Boolean

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("L011")

        Try
            ' e.g. questIndex "3" is stored as 2.
            Me.QuestIndex = CInt(questXml.Attributes("questIndex").Value) - 1

            Dim questElem As XmlElement = questXml("quest")
            Dim examNo As Short = questElem.Attributes("examNo").Value
            Dim questNo As Short = questElem.Attributes("questNo").Value

            Dim eqLen As Integer

            eqLen = exam.QuestList.Count - 1
            ' Takes the first question matching both numbers; when none matches, ExamQuest keeps
            ' its previous value and True is still returned.
            For I As Integer = 0 To eqLen

                If (exam.QuestList.Item(I).ExamNo = examNo And exam.QuestList.Item(I).QuestNo = questNo) Then

                    Me.ExamQuest = exam.QuestList.Item(I)
                    Exit For

                End If
            Next

        Catch ex As Exception
            logger.Error(ex.ToString)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 受験結果XMLを取得します。
    ''' </summary>
    ''' <param name="document">受験結果XMLドキュメントを指定します。</param>
    Public Function GetResultXml(ByVal document As XmlDocument) As XmlElement
        Dim containerElem As XmlElement = document.CreateElement("container")

        ' Adding 1 back lets a saved and reloaded container keep its index; ExamQuest must be set
        ' or this throws.
        containerElem.SetAttribute("questIndex", Me.QuestIndex + 1)

        Dim questElem As XmlElement = document.CreateElement("quest")

        questElem.SetAttribute("examNo", Me.ExamQuest.ExamNo)
        questElem.SetAttribute("questNo", Me.ExamQuest.QuestNo)

        containerElem.AppendChild(questElem)

        Return containerElem
    End Function
End Class
