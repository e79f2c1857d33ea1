Imports System.Xml
Imports MOS2019
Imports Results = MOS2019.clsResult.ResultTypes

''' <summary>
''' A graded exam as the exam window leaves it at the end, built the way the start menu builds it.
''' </summary>
Friend Module FinishedExam

    ''' <summary>
    ''' Makes a repeatable graded exam: indexes divisible by 3 are Miss and the rest Right, so 35
    ''' tasks give 12 misses and 23 right, and four tasks each carry one flag that a round trip must
    ''' keep.
    ''' </summary>
    Friend Function Make(examNo As Short, startDate As Date) As clsExam
        Dim exam As New clsExam()
        Assert.True(exam.SetQuest(examNo))
        exam.StartDate = startDate
        exam.ExamTime = Date.MinValue + New TimeSpan(0, 42, 10)
        exam.UseResult = True
        For i As Integer = 0 To exam.QuestList.Count - 1
            exam.QuestList(i).Result = If(i Mod 3 = 0, Results.Miss, Results.Right)
        Next
        exam.QuestList(1).IsTimeOut = True
        exam.QuestList(4).Mark = True
        exam.QuestList(5).FinMark = True
        exam.QuestList(6).Check = True
        Return exam
    End Function

    ''' <summary>
    ''' Compares what writing and reading back must keep; quests are compared by position, so their
    ''' order must survive too, and StartDateStr must be the start date as yyyyMMddHHmmss.
    ''' </summary>
    Friend Sub AssertSame(expected As clsExam, actual As clsExam)
        Assert.NotNull(actual)
        Assert.Equal(expected.ExamNo, actual.ExamNo)
        Assert.Equal(expected.StartDate, actual.StartDate)
        Assert.Equal(expected.StartDate.ToString("yyyyMMddHHmmss"), actual.StartDateStr)
        Assert.Equal(expected.ExamTime, actual.ExamTime)
        Assert.Equal(expected.UseResult, actual.UseResult)
        Assert.Equal(expected.NoUseTimeCount, actual.NoUseTimeCount)
        Assert.Equal(expected.GetAnswerRate(), actual.GetAnswerRate())
        Assert.Equal(expected.QuestList.Count, actual.QuestList.Count)
        For i As Integer = 0 To expected.QuestList.Count - 1
            Dim e As clsExamQuest = expected.QuestList(i), a As clsExamQuest = actual.QuestList(i)
            Assert.Equal({e.ExamNo, e.QuestNo, e.ProjectNo, e.Standard}, {a.ExamNo, a.QuestNo, a.ProjectNo, a.Standard})
            Assert.Equal(e.Title, a.Title)
            Assert.Equal(e.Result, a.Result)
            Assert.Equal({e.IsTimeOut, e.Mark, e.FinMark, e.Check}, {a.IsTimeOut, a.Mark, a.FinMark, a.Check})
        Next
    End Sub

End Module

Public Class HistoryTests
    Implements IDisposable

    ''' <summary>
    ''' Tests use the real history folder, and Dispose deletes it recursively so that each test
    ''' starts with no history.
    ''' </summary>
    Private ReadOnly _Folder As String = clsMosBase.GetHistoyFolderPath()
    Private ReadOnly _File As String = Path.Combine(_Folder, "examhistory.xml")

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(_Folder) Then
            Directory.Delete(_Folder, True)
        End If
    End Sub

    <Fact>
    Public Sub FinishedExamsAreListedByExamAndReadBack()
        Dim first As clsExam = FinishedExam.Make(1, #1/2/2020 3:04:05 AM#)
        Dim second As clsExam = FinishedExam.Make(1, #3/1/2020 10:00:00 AM#)
        ' Changing one result gives the second attempt a different rate from the first, as checked
        ' below.
        second.QuestList(0).Result = Results.Right
        ' Attempts are written with another exam between them, so reading must group them by exam
        ' number.
        clsHistory.WriteDataXml(first)
        clsHistory.WriteDataXml(FinishedExam.Make(2, #2/1/2020#))
        clsHistory.WriteDataXml(second)

        Dim history As New clsHistory()
        history.ReadListXml()
        ' The history screen stacks groups and rows upwards, so both come highest first and the
        ' screen shows exam 1 on top with its first attempt under the header.
        Assert.Equal({"2", "1"}, history.ExamList.Items.Keys.ToArray())
        Dim attempts As clsHistory.ExamData() = history.ExamList.Items("1").Values.ToArray()
        ' XmlIndex is the attempt's position in the file in write order, 0 and 2 for exam 1,
        ' listed highest first.
        Assert.Equal({2, 0}, attempts.Select(Function(a) a.XmlIndex).ToArray())
        Assert.Equal(#3/1/2020 10:00:00 AM#, attempts(0).StartDate)
        ' The listed rate is the exam's answer rate converted with CInt.
        Assert.Equal(CInt(second.GetAnswerRate()), attempts(0).Rate)
        Assert.NotEqual(attempts(1).Rate, attempts(0).Rate)

        ' ReadExamXml rebuilds the whole attempt from its XmlIndex.
        FinishedExam.AssertSame(first, history.ReadExamXml(attempts(1).XmlIndex))
        FinishedExam.AssertSame(second, history.ReadExamXml(attempts(0).XmlIndex))
    End Sub

    <Fact>
    Public Sub RandomExamIsReadBackFromTheTextsOfItsExams()
        Dim exam As New clsExam()
        exam.IsRandom = True
        exam.StartDate = #1/2/2020#
        ' The quests are added by hand without titles, so any title read back must come from the
        ' source exams.
        exam.QuestList.Add(New clsExamQuest With {.ExamNo = 2, .QuestNo = 7, .ProjectNo = 2, .ProjectIndex = 1, .Result = Results.Right})
        exam.QuestList.Add(New clsExamQuest With {.ExamNo = 1, .QuestNo = 1, .ProjectNo = 1, .ProjectIndex = 2, .Result = Results.Miss})
        clsHistory.WriteDataXml(exam)

        Dim read As clsExam = New clsHistory().ReadExamXml(0)
        Assert.True(read.IsRandom)
        Assert.Equal(clsMosBase.ExamRandomNo, read.ExamNo)
        Dim exam1 As New clsExam(), exam2 As New clsExam()
        exam1.SetQuest(1)
        exam2.SetQuest(2)
        ' The titles come from each quest's own exam: exam 2's seventh task and exam 1's first.
        Assert.Equal({exam2.QuestList(6).Title, exam1.QuestList(0).Title}, read.QuestList.Select(Function(q) q.Title).ToArray())
        Assert.Equal({1, 2}, read.QuestList.Select(Function(q) q.ProjectIndex).ToArray())
        ' One Right out of two gives a rate of 50.
        Assert.Equal(50.0, read.GetAnswerRate())
    End Sub

    <Fact>
    Public Sub DeletingAnAttemptRemovesItAndItsFolders()
        clsHistory.WriteDataXml(FinishedExam.Make(1, #1/2/2020 3:04:05 AM#))
        clsHistory.WriteDataXml(FinishedExam.Make(1, #3/1/2020#))
        ' Folders are named by start date as yyyyMMddHHmmss; the first two belong to the attempt
        ' that is deleted, and the third belongs to the other attempt.
        Dim folders As String() = {Path.Combine(_Folder, "20200102030405"), Path.Combine(_Folder, "settingBackup", "20200102030405"),
                                   Path.Combine(_Folder, "settingBackup", "20200301000000")}
        For Each folder As String In folders
            Directory.CreateDirectory(folder)
            File.WriteAllText(Path.Combine(folder, "VBAWarnings_2"), "")
        Next

        ' Index 0 is the first attempt written.
        clsHistory.DeleteExamXml(0)

        Dim history As New clsHistory()
        history.ReadListXml()
        Dim left As clsHistory.ExamData = history.ExamList.Items("1").Values.Single()
        Assert.Equal(#3/1/2020#, left.StartDate)
        ' The remaining attempt is read back at its new index after the deletion.
        Assert.Equal(#3/1/2020#, history.ReadExamXml(left.XmlIndex).StartDate)
        Assert.Equal({False, False, True}, folders.Select(Function(f) Directory.Exists(f)).ToArray())
    End Sub

    <Fact>
    Public Sub RetryResultReplacesTheAttemptInTheReviewCopy()
        Dim exam As clsExam = FinishedExam.Make(1, #1/2/2020 3:04:05 AM#)
        clsHistory.WriteDataXml(FinishedExam.Make(1, #1/1/2020#))
        clsHistory.WriteDataXml(exam)
        ' As the exam window does before it writes a retry: the history is copied to reviewbackup.
        Dim copyPath As String = Path.Combine(_Folder, "reviewbackup", "examhistory.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(copyPath))
        ' The copy is made before the retry is written, as the exam window does.
        File.Copy(_File, copyPath)
        exam.QuestList(0).ReviewResult = Results.Right
        exam.ReviewTime = Date.MinValue + New TimeSpan(0, 5, 0)

        ' The retry result goes into the reviewbackup copy, not into the history file.
        clsHistory.WriteDataReviewXml(exam)

        ' What the exam window reads back when a retry is left: the attempt by its start date and
        ' its quest elements by position.
        Dim copy As New XmlDocument()
        copy.Load(copyPath)
        Dim exams As XmlNodeList = copy.DocumentElement.SelectNodes("exam")
        Assert.Equal(2, exams.Count)
        ' The attempt is found by its startDate attribute in the yyyy/MM/dd HH:mm:ss form, and it
        ' must be the second exam element.
        Assert.Same(exams(1), copy.DocumentElement.SelectSingleNode("./exam[@startDate='2020/01/02 03:04:05']"))
        ' A Right review result is written as "1".
        Assert.Equal("1", exams(1).SelectNodes("quest")(0)("reviewResult").InnerText)
        Assert.Equal(exam.ReviewTime, CDate(exams(1)("reviewTime").InnerText))
        ' The mark that Make set on index 4 is kept in the copy.
        Assert.True(CBool(exams(1).SelectNodes("quest")(4).Attributes("mark").Value))
        ' The history itself keeps the attempt as graded.
        Assert.DoesNotContain("reviewResult", File.ReadAllText(_File))
    End Sub

    <Fact>
    Public Sub FinishedAttemptGetsItsFolderAndItsRetryLandsInALeftoverReviewCopy()
        ' A retry in an earlier session left its review copy behind (its result screen was closed
        ' with the title-bar X), so the copy holds only the older exam.
        clsHistory.WriteDataXml(FinishedExam.Make(1, #1/1/2020#))
        Dim copyPath As String = Path.Combine(_Folder, "reviewbackup", "examhistory.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(copyPath))
        ' The copy holds only the older exam.
        File.Copy(_File, copyPath)

        ' Finishing a newer exam: after the history, the exam window copies each project's
        ' document into the attempt's folder.
        Dim exam As clsExam = FinishedExam.Make(2, #1/2/2020 3:04:05 AM#)
        clsHistory.WriteDataXml(exam)
        ' The copy into the attempt's start-date folder succeeds only because WriteDataXml created
        ' that folder.
        File.Copy(_File, Path.Combine(_Folder, "20200102030405", clsMosBase.ExamReviewFileName(2, 1, "20200102030405")))

        ' Its retry ends; the exam window keeps the copy it finds.
        exam.QuestList(0).ReviewResult = Results.Right
        ' The newer attempt is missing from the leftover copy; writing the retry adds it, so the
        ' copy ends with two exams.
        clsHistory.WriteDataReviewXml(exam)

        Dim copy As New XmlDocument()
        copy.Load(copyPath)
        Assert.Equal(2, copy.DocumentElement.SelectNodes("exam").Count)
        Dim retried As XmlNode = copy.DocumentElement.SelectSingleNode("./exam[@startDate='2020/01/02 03:04:05']")
        Assert.Equal("1", retried.SelectNodes("quest")(0)("reviewResult").InnerText)
    End Sub

    <Fact>
    Public Sub UnreadableAttemptGivesNothing()
        Dim history As New clsHistory()
        history.ReadListXml()
        ' With no history file the list is empty, and reading any index gives Nothing.
        Assert.Empty(history.ExamList.Items)
        Assert.Null(history.ReadExamXml(0))

        clsHistory.WriteDataXml(FinishedExam.Make(1, #1/2/2020#))
        ' Index 1 is past the only attempt.
        Assert.Null(history.ReadExamXml(1))
        ' A quest number that the exam's text lacks makes the whole attempt unreadable.
        File.WriteAllText(_File, File.ReadAllText(_File).Replace("questNo=""3""", "questNo=""99"""))
        Assert.Null(history.ReadExamXml(0))
        ' Truncated XML also gives Nothing instead of throwing.
        File.WriteAllText(_File, "<root><exam examNo=""1""")
        Assert.Null(history.ReadExamXml(0))
    End Sub

End Class

Public Class BackupTests
    Implements IDisposable

    Private ReadOnly _Folder As String = clsMosBase.GetHistoyFolderPath()

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(_Folder) Then
            Directory.Delete(_Folder, True)
        End If
    End Sub

    <Fact>
    Public Sub BackupIsWrittenFoundReadBackAndDeleted()
        ' A retry of project 2 (tasks 7–12), interrupted at its third task.
        Dim exam As clsExam = FinishedExam.Make(1, #1/2/2020 3:04:05 AM#)
        exam.ReviewTime = Date.MinValue + New TimeSpan(0, 3, 20)
        ' Index 6 is task 7, the first task of project 2.
        exam.StartQuestIndex = 6
        exam.QuestList(7).ReviewResult = Results.Right
        Dim containers As New List(Of clsExamQuestContainer)
        ' The containers cover indexes 6 to 11, the six tasks of project 2.
        For i As Integer = 6 To 11
            containers.Add(New clsExamQuestContainer With {.QuestIndex = i, .ExamQuest = exam.QuestList(i)})
        Next
        Assert.False(clsBackup.IsExist)

        Call New clsBackup().WriteBackupXml(exam, containers, velrovikExam.ReviewModes.Project, 2)

        ' IsExist is Shared and only tests whether the backup file is there.
        Assert.True(clsBackup.IsExist)
        Dim backup As New clsBackup()
        Dim read As clsExam = backup.ReadBackupXml()
        FinishedExam.AssertSame(exam, read)
        Assert.Equal(exam.ReviewTime, read.ReviewTime)
        Assert.Equal(Results.Right, read.QuestList(7).ReviewResult)
        Assert.Equal(6, read.StartQuestIndex)
        Assert.Equal(velrovikExam.ReviewModes.Project, backup.ReviewMode)
        Assert.Equal(2, backup.QuestIndex)
        Assert.Equal(Enumerable.Range(6, 6), backup.QuestContainerList.Select(Function(c) c.QuestIndex))
        For Each container As clsExamQuestContainer In backup.QuestContainerList
            ' Each container read back points to the very quest object in the read exam's list,
            ' found by its QuestIndex.
            Assert.Same(read.QuestList(container.QuestIndex), container.ExamQuest)
        Next

        ' After the deletion IsExist is false again.
        clsBackup.DeleteBackupXml()
        Assert.False(clsBackup.IsExist)
    End Sub

    <Fact>
    Public Sub MissingOrBrokenBackupGivesNothing()
        Dim file As String = Path.Combine(_Folder, "exambackup.xml")
        Assert.Null(New clsBackup().ReadBackupXml())

        Dim exam As clsExam = FinishedExam.Make(1, #1/2/2020#)
        ' An empty container list with mode None is still written.
        Call New clsBackup().WriteBackupXml(exam, New List(Of clsExamQuestContainer), velrovikExam.ReviewModes.None, 0)
        ' A task the exam text does not have.
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("questNo=""3""", "questNo=""99"""))
        Assert.Null(New clsBackup().ReadBackupXml())
        ' A file cut short, as a crash while writing leaves it.
        IO.File.WriteAllText(file, "<backup reviewMode=""0"" questIndex=""0""><exam")
        ' IsExist sees only that the file exists, even though it cannot be read.
        Assert.True(clsBackup.IsExist)
        Assert.Null(New clsBackup().ReadBackupXml())
    End Sub

End Class
