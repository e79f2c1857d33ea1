Imports System.Xml
Imports MOS2019

''' <summary>
''' 試験画面の開始と終了のうち、画面の外のクラスを通る部分を、画面がつなぐとおりに通す
''' （試験画面そのものは WPF を含むので Mono では作れない）
''' </summary>
Public Class ExamStartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Call New clsMosBase.clsStudyFolder().Clear()
    End Sub

    ''' <summary>
    ''' 開始した試験（開始時刻は試験画面が入れる）
    ''' </summary>
    Private Shared Function _StartedExam(examNo As Short) As clsExam
        Dim exam As New clsExam()
        Assert.True(exam.SetQuest(examNo))
        exam.StartDate = New Date(2024, 5, 6, 7, 8, 9)
        Return exam
    End Function

    <Fact>
    Public Sub ExamEndGradesEveryTaskOfAProjectFromItsDocument()
        Dim exam As clsExam = _StartedExam(1)
        Dim tasks As List(Of clsExamQuest) = exam.QuestList.Where(Function(q) q.ProjectNo = 1).ToList()
        Dim categories As New clsExamQuestCategoryList()
        categories.SetCategoryList(1)
        Dim template As String = categories.GetCategory(1, False).Template

        ' The project's document as the exam bar leaves it in the study folder on finishing: the
        ' start document with task 1 done (line spacing of its 2nd and 3rd paragraphs).
        Dim document As New XmlDocument()
        document.Load(clsMosBase.GetExamImageFilePath(1, template))
        For Each paragraph As XmlElement In document.SelectNodes("/document/p[position() = 2 or position() = 3]")
            paragraph.SetAttribute("LineSpacingRule", CInt(Microsoft.Office.Interop.Word.WdLineSpacing.wdLineSpaceExactly))
            paragraph.SetAttribute("LineSpacing", 20)
        Next
        document.Save(Path.Combine(StudyFolderPath(), template))

        ' _ExamEnd: the project's document reopened from the study folder, the project's first
        ' task before and after it, every task graded in between.
        Dim word As clsWordWindow = OpenWord(Path.Combine(StudyFolderPath(), clsMosBase.ExamFileNameNew(StudyFolderPath(), tasks(0).FileName, 1, tasks(0).ProjectNo)))
        For Each quest As clsExamQuest In tasks
            quest.OfficeResult.Initialize(Nothing, word, StudyFolderPath(), quest, False, False, False)
        Next
        tasks(0).OfficeResult.BeforeProject(False)
        For Each quest As clsExamQuest In tasks
            quest.OfficeResult.SetMark(False)
        Next
        tasks(0).OfficeResult.AfterProject(False)
        word.CloseOffice(False)

        Assert.Equal(clsResult.ResultTypes.Right, tasks(0).Result)
        Assert.All(tasks.Skip(1), Sub(q) Assert.Equal(clsResult.ResultTypes.Miss, q.Result))
        Assert.Equal(1, exam.GetStandardCountList()(tasks(0).Standard - 1).RightCount)
    End Sub

End Class
