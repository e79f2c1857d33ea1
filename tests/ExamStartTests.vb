Imports System.Xml
Imports MOS2019

''' <summary>
''' 試験画面の開始と終了のうち、画面の外のクラスを通る部分を、画面がつなぐとおりに通す
''' （試験画面そのものは WPF を含むので Mono では作れない）
''' </summary>
Public Class ExamStartTests
    Implements IDisposable

    Private ReadOnly _HistoryFolder As String = clsMosBase.GetHistoyFolderPath()

    Public Sub Dispose() Implements IDisposable.Dispose
        Call New clsMosBase.clsStudyFolder().Clear()
        For Each name As String In {"examhistory.xml", "exambackup.xml"}
            File.Delete(Path.Combine(_HistoryFolder, name))
        Next
        If Directory.Exists(Path.Combine(_HistoryFolder, "reviewbackup")) Then
            Directory.Delete(Path.Combine(_HistoryFolder, "reviewbackup"), True)
        End If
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
    Public Sub FinishedExamGoesToHistoryAndItsRetryReplacesItInTheReviewCopy()
        ' _ExamEnd of an exam: the results SetMark left and the clock's time, then the history.
        Dim exam As clsExam = _StartedExam(1)
        For Each quest As clsExamQuest In exam.QuestList
            quest.Result = If(quest.QuestNo <= 7, clsResult.ResultTypes.Right, clsResult.ResultTypes.Miss)
        Next
        Dim clock As New clsExamTimer(True)
        clock.UseTime = Date.MinValue.AddMinutes(42)
        exam.ExamTime = clock.UseTime
        clsHistory.WriteDataXml(exam)

        ' _ExamEnd of its retry: the review copy of the history, then the retry's results in it.
        exam.QuestList(7).ReviewResult = clsResult.ResultTypes.Right
        exam.QuestList(8).Mark = True
        Dim reviewFolder As String = Path.Combine(_HistoryFolder, "reviewbackup")
        Directory.CreateDirectory(reviewFolder)
        File.Copy(Path.Combine(_HistoryFolder, "examhistory.xml"), Path.Combine(reviewFolder, "examhistory.xml"))
        clsHistory.WriteDataReviewXml(exam)

        ' Ending a retry without grading reads that copy back: the attempt by the start time the
        ' exam bar keeps as timeStr, its tasks by position.
        Dim timeStr As String = exam.StartDate.ToString("yyyyMMddHHmmss")
        Dim root As XmlNode = clsXml.GetRootNode(clsXml.LoadXml(Path.Combine(reviewFolder, "examhistory.xml"), True))
        Assert.Equal(1, root.SelectNodes("exam").Count)
        Dim quests As XmlNodeList = root.SelectSingleNode(String.Format("./exam[@startDate='{0}']", timeStr.Insert(4, "/").Insert(7, "/").Insert(10, " ").Insert(13, ":").Insert(16, ":"))).SelectNodes("quest")
        Assert.Equal(35, quests.Count)
        Assert.Equal(clsResult.ResultTypes.Right, CType(CShort(quests(7)("reviewResult").InnerText), clsResult.ResultTypes))
        Assert.True(CBool(quests(8).Attributes("mark").Value))
        Assert.False(CBool(quests(9).Attributes("mark").Value))

        ' The history keeps the exam as it was finished.
        Dim history As New clsHistory()
        history.ReadListXml()
        Dim finished As clsExam = history.ReadExamXml(history.ExamList.Items("1").Values.Single().XmlIndex)
        Assert.Equal(clsResult.ResultTypes.Miss, finished.QuestList(7).Result)
        Assert.Equal(clsResult.ResultTypes.None, finished.QuestList(7).ReviewResult)
        Assert.Equal(exam.GetAnswerRate(), finished.GetAnswerRate())
        clock.UseTime = finished.ExamTime
        Assert.Equal("00:42:00", clock.GetResultTimeString())
        Assert.Equal(timeStr, finished.StartDateStr)
    End Sub

    <Fact>
    Public Sub RetryInProgressIsRestoredWithItsTasksAndPlace()
        ' A per-task retry of two checked tasks, backed up by the exam bar on the second one.
        Dim exam As clsExam = _StartedExam(2)
        Dim containers As New List(Of clsExamQuestContainer)
        For Each index As Integer In {3, 20}
            exam.QuestList(index).Check = True
            containers.Add(New clsExamQuestContainer With {.QuestIndex = index, .ExamQuest = exam.QuestList(index)})
        Next
        Call New clsBackup().WriteBackupXml(exam, containers, velrovikExam.ReviewModes.Pertask, 1)

        ' The start menu reads the exam back; the exam bar's start reads its mode, tasks and place.
        Assert.True(clsBackup.IsExist)
        Assert.NotNull(New clsBackup().ReadBackupXml())
        Dim backup As New clsBackup()
        Dim restored As clsExam = backup.ReadBackupXml()
        Assert.Equal(velrovikExam.ReviewModes.Pertask, backup.ReviewMode)
        Assert.Equal(1, backup.QuestIndex)
        Assert.Equal({3, 20}, backup.QuestContainerList.Select(Function(c) c.QuestIndex))
        ' Each task is the restored exam's own, at its place in the list (dlgAnswer and the retry
        ' tabs look it up there).
        For Each container As clsExamQuestContainer In backup.QuestContainerList
            Assert.Same(restored.QuestList(container.QuestIndex), container.ExamQuest)
            Assert.True(container.ExamQuest.Check)
        Next
        Assert.Equal(exam.StartDate.ToString("yyyyMMddHHmmss"), restored.StartDateStr)
    End Sub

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
