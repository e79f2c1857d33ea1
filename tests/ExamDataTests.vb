''' <summary>
''' 同梱の試験データ（data\試験番号\ の問題、プロジェクト、開始ファイル）を、スタートメニューと試験画面と
''' 同じくプログラムのクラスを通して読む
''' </summary>
Public Class ExamDataTests

    ''' <summary>
    ''' Loading is asserted here, so callers can use the returned list directly.
    ''' </summary>
    Private Shared Function LoadCategories(examNo As Short) As MOS2019.clsExamQuestCategoryList
        Dim categories As New MOS2019.clsExamQuestCategoryList()
        Assert.True(categories.SetCategoryList(examNo))
        Return categories
    End Function

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(4)>
    <InlineData(5)>
    Public Sub ExamLoadsItsTasksInItsProjects(examNo As Short)
        Dim exam As New MOS2019.clsExam()
        Assert.True(exam.SetQuest(examNo))
        Assert.NotEqual("", exam.Read)
        ' Each of the five exams has 35 tasks in eight projects.
        Assert.Equal(35, exam.QuestList.Count)
        Dim categories As MOS2019.clsExamQuestCategoryList = LoadCategories(examNo)
        Assert.Equal(8, categories.CategoryList.Count)

        For Each quest As MOS2019.clsExamQuest In exam.QuestList
            ' The question's grading class was created and the texts the exam bar shows were read.
            Assert.Equal(String.Format("Q{0}_{1:00}", examNo, quest.QuestNo), quest.OfficeResult.GetType().Name)
            Assert.NotEqual("", quest.Title)
            Assert.NotEqual("", quest.Keyword)
            Assert.NotEqual("", quest.Text)
            ' Its project is the category whose range holds it, and its task is its place there.
            Dim category As MOS2019.clsExamQuestCategory = categories.GetCategory(quest.QuestNo)
            Assert.Equal(category.CategoryNo, quest.ProjectNo)
            ' The task number is the one-based offset in that range: StartQuestNo 7 and QuestNo 9
            ' give 9 - 7 + 1 = 3.
            Assert.Equal(quest.QuestNo - category.StartQuestNo + 1, CInt(quest.Task))
            ' The file name is passed as the failure message, so a missing start file is named.
            Assert.True(File.Exists(MOS2019.clsMosBase.GetExamFilePath(examNo, quest.FileName)), quest.FileName)
        Next
        For Each category As MOS2019.clsExamQuestCategory In categories.CategoryList.Values
            ' The highest quest number in each project must equal its EndQuestNo, so no range
            ' reaches past its questions.
            Assert.Equal(category.EndQuestNo, exam.QuestList.Where(Function(q) q.ProjectNo = category.CategoryNo).Max(Function(q) CInt(q.QuestNo)))
            Assert.True(File.Exists(MOS2019.clsMosBase.GetExamImageFilePath(examNo, category.Template)), category.Template)
        Next
        ' Every task counts under one of the six standards (a number past six throws here).
        Assert.Equal(35, exam.GetStandardCountList().Sum(Function(s) s.CaseCount))
    End Sub

    <Fact>
    Public Sub RandomExamDrawsWholeProjects()
        Dim exam As New MOS2019.clsExam()
        Assert.True(exam.SetQuest(MOS2019.clsMosBase.ExamRandomNo))
        Assert.Equal(MOS2019.clsMosBase.ExamRandomNo, exam.ExamNo)
        ' The random exam also has 35 tasks, spread over no more than six standards.
        Assert.Equal(35, exam.QuestList.Count)
        Assert.True(exam.QuestList.Select(Function(q) q.Standard).Distinct().Count() <= 6)
        Assert.All(exam.QuestList, Sub(q) Assert.NotNull(q.OfficeResult))

        ' Eight projects, each kept together and numbered in the order they are asked.
        Dim indexes As List(Of Integer) = exam.QuestList.Select(Function(q) q.ProjectIndex).ToList()
        ' Distinct keeps the order of first appearance, so this checks the set 1..8 and its order;
        ' the sorted comparison on the next line then shows that each project's tasks are
        ' contiguous.
        Assert.Equal(Enumerable.Range(1, 8), indexes.Distinct())
        Assert.Equal(indexes.OrderBy(Function(i) i), indexes)
        Dim sizes As New List(Of Integer)
        For Each project In exam.QuestList.GroupBy(Function(q) q.ProjectIndex)
            Dim first As MOS2019.clsExamQuest = project.First()
            ' The category is looked up in the task's own exam, since a random exam mixes projects
            ' from several exams.
            Dim category As MOS2019.clsExamQuestCategory = LoadCategories(first.ExamNo).CategoryList(first.ProjectNo)
            ' Every task of that project of that exam, in order.
            Assert.All(project, Sub(q) Assert.Equal(first.ExamNo, q.ExamNo))
            ' A drawn project must bring its whole range of tasks, in ascending order.
            Assert.Equal(Enumerable.Range(category.StartQuestNo, category.EndQuestNo - category.StartQuestNo + 1), project.Select(Function(q) CInt(q.QuestNo)))
            sizes.Add(project.Count())
        Next
        ' Sorted, the project sizes must be exactly 1,1,5,5,5,6,6,6, which add up to 35.
        Assert.Equal({1, 1, 5, 5, 5, 6, 6, 6}, sizes.OrderBy(Function(n) n))
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(4)>
    <InlineData(5)>
    Public Sub StartDocumentsAreCopiedToTheStudyFolderAndOpenInWord(examNo As Short)
        Dim exam As New MOS2019.clsExam()
        Assert.True(exam.SetQuest(examNo))
        Dim categories As MOS2019.clsExamQuestCategoryList = LoadCategories(examNo)
        Dim study As New MOS2019.clsMosBase.clsStudyFolder()
        Assert.True(study.Open())
        Dim word As MOS2019.clsWordWindow = Nothing
        Try
            For Each quest As MOS2019.clsExamQuest In exam.QuestList
                ' A task asked alone works on its own file, a project on the project's file, which
                ' starts as its first task's file and is the project's template.
                Dim names As New List(Of String) From {MOS2019.clsMosBase.ExamFileName(quest.FileName, quest.ExamNo, quest.QuestNo)}
                If quest.Task = 1 Then names.Add(MOS2019.clsMosBase.ExamFileNameNew(study.Path, quest.FileName, quest.ExamNo, quest.ProjectNo))
                For Each name As String In names
                    ' Both steps must succeed before the file is opened in Word.
                    Assert.True(quest.MakeTempFile(False, name))
                    Assert.True(quest.MakeExamFile(study.Path, name))
                    Dim studyFile As String = Path.Combine(study.Path, name)
                    ' The first file starts Word through OpenWord, and the later files reuse that
                    ' instance.
                    If word Is Nothing Then
                        word = OpenWord(studyFile)
                    Else
                        Assert.True(word.OpenFile(studyFile), name)
                    End If
                    Assert.Equal(name, word.App.ActiveDocument.Name)
                    ' More than one paragraph shows that the copied document has content.
                    Assert.True(word.App.ActiveDocument.Paragraphs.Count > 1, name)
                Next
                If quest.Task = 1 Then
                    Dim template As String = MOS2019.clsMosBase.GetExamImageFilePath(examNo, categories.CategoryList(quest.ProjectNo).Template)
                    ' The new project file must match the category's template text, so the project
                    ' starts from the template.
                    Assert.Equal(File.ReadAllText(template), File.ReadAllText(Path.Combine(study.Path, names(1))))
                End If
            Next
        Finally
            ' Word is closed first, so it no longer holds the files that Clear then deletes.
            If word IsNot Nothing Then word.CloseOffice(False)
            study.Clear()
            ' The parent of the exam's temp folder is removed recursively, along with every task's
            ' temp file.
            Directory.Delete(Path.GetDirectoryName(MOS2019.clsMosBase.ExamTempFolderPath(examNo, 1)), True)
        End Try
    End Sub

End Class
