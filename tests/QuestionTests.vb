Imports MOS2019

''' <summary>
''' 学習者の文書を clsWordWindow で開き、問題クラスの Initialize、BeforeProject、SetMark で採点する
''' </summary>
Public Class QuestionTests

    Private Const LineSpacingParagraphs As String =
        "<p LineSpacingRule=""1"" LineSpacing=""18"">当社が自信をもってお届けする物件です。</p>" &
        "<p LineSpacingRule=""1"" LineSpacing=""18"">横浜市には、山下公園、赤レンガ倉庫、中華街があります。</p>" &
        "<p>お問い合わせ先</p>"

    <Fact>
    Public Sub ParagraphFormattingIsGraded()
        Dim rightBody As String = LineSpacingParagraphs & "<p LineSpacingRule=""1"" LineSpacing=""18"">気になる物件がございましたら、まずはご連絡ください。</p>"
        Assert.Equal(clsResult.ResultTypes.Right, GradeDocument(5, 14, rightBody))
        Dim wrongBody As String = LineSpacingParagraphs & "<p>気になる物件がございましたら、まずはご連絡ください。</p>"
        Assert.Equal(clsResult.ResultTypes.Miss, GradeDocument(5, 14, wrongBody))
    End Sub

    <Fact>
    Public Sub TableIsGraded()
        Dim rows As String =
            "<table><tr><tc Width=""{0}"">コース</tc><tc Width=""85.05"">受講料</tc></tr>" &
            "<tr><tc Width=""70.85"">基礎コース</tc><tc Width=""85.05"">4,500円</tc></tr>" &
            "<tr><tc Width=""70.85"">応用コース</tc><tc Width=""85.05"">5,000円</tc></tr>" &
            "<tr><tc Width=""70.85"">師範コース</tc><tc Width=""85.05"">5,500円</tc></tr></table><p/>"
        Assert.Equal(clsResult.ResultTypes.Right, GradeDocument(1, 15, "<p>受講料一覧</p>" & String.Format(rows, "70.85")))
        ' The column was widened to fit its contents.
        Assert.Equal(clsResult.ResultTypes.Miss, GradeDocument(1, 15, "<p>受講料一覧</p>" & String.Format(rows, "90")))
        ' The first row of every table repeats as the title row on each page.
        Dim titleRow As String = "<table><tr{0}><tc>おすすめ物件①</tc></tr><tr><tc>所在地</tc></tr></table><p/>"
        Assert.Equal(clsResult.ResultTypes.Right, GradeDocument(5, 15, String.Format(titleRow, " HeadingFormat=""-1""")))
        Assert.Equal(clsResult.ResultTypes.Miss, GradeDocument(5, 15, String.Format(titleRow, "")))
        ' An empty 31 x 9 table after the explanation: its text holds only end-of-cell and end-of-row marks.
        Dim emptyRow As String = "<tr><tc Width=""15.25""/><tc Width=""17.7""/>" & String.Concat(Enumerable.Repeat("<tc Width=""15.25""/>", 29)) & "</tr>"
        Dim roomTable As String = "<p>「○」は空室あり、「－」は予約済みのため空室なしです。</p><table>" & String.Concat(Enumerable.Repeat(emptyRow, 9)) & "</table><p/>"
        Assert.Equal(clsResult.ResultTypes.Right, GradeDocument(4, 33, roomTable))
    End Sub

    <Fact>
    Public Sub TextInTheDocumentIsGraded()
        ' The paragraph after the second page break must read 2．費用.
        Dim rightBody As String = "<p>1．コース</p><p>&#12;</p><p>●基礎コース</p><p>&#12;</p><p>2．費用</p><p>受講料は月謝制です。</p>"
        Assert.Equal(clsResult.ResultTypes.Right, GradeDocument(1, 13, rightBody))
        Dim wrongBody As String = "<p>1．コース</p><p>&#12;</p><p>●基礎コース</p><p>2．費用</p><p>受講料は月謝制です。</p>"
        Assert.Equal(clsResult.ResultTypes.Miss, GradeDocument(1, 13, wrongBody))
        ' A comment on the heading's words without its leading mark.
        Assert.Equal(clsResult.ResultTypes.Right, GradeDocument(3, 20, "<p>■<comment Text=""保護者説明会の実施を検討してください。"">申し込みについて</comment></p>"))
    End Sub

    <Fact>
    Public Sub PictureIsReadFromWordOpenXml()
        Dim picture As String = "<p>サーモンのランチ<inlineShape Type=""3"" Name=""Picture 2"" Height=""{0}"" Width=""220""/></p>"
        Assert.Equal(clsResult.ResultTypes.Right, GradeDocument(5, 23, String.Format(picture, "147.4")))
        Assert.Equal(clsResult.ResultTypes.Miss, GradeDocument(5, 23, String.Format(picture, "150")))
    End Sub

    <Fact>
    Public Sub SetMarkRecordsTheResultWhereTheExamWindowReadsIt()
        Dim filePath As String = WriteDocument("mogi5-14.docx", LineSpacingParagraphs)
        Dim word As clsWordWindow = OpenWord(filePath)
        Try
            ' In review the result goes to ReviewResult; the exam's own result and time-out stay.
            Dim review As clsExamQuest = Grade(word, 5, 14, isReview:=True, isTimeOut:=True)
            Assert.Equal(clsResult.ResultTypes.Right, review.ReviewResult)
            Assert.Equal(clsResult.ResultTypes.None, review.Result)
            Assert.False(review.IsTimeOut)

            Dim timedOut As clsExamQuest = Grade(word, 5, 14, isTimeOut:=True)
            Assert.Equal(clsResult.ResultTypes.Right, timedOut.Result)
            Assert.True(timedOut.IsTimeOut)

            ' A task without a check of its own is not right.
            Assert.Equal(clsResult.ResultTypes.Miss, Grade(word, 5, 35).Result)
        Finally
            word.CloseOffice(False)
            File.Delete(filePath)
        End Try
    End Sub

    <Fact>
    Public Sub RevisionMarkChosenInAProjectIsBackWhenItStartsAgain()
        ' The exam the start menu holds while the exam bar runs.
        Dim forms As Object = MyForms()
        CType(forms.GetType().GetProperty("velrovikStartMenu").GetValue(forms), velrovikStartMenu).Exam = New clsExam()
        Directory.CreateDirectory(Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup"))
        Dim filePath As String = WriteDocument("mogi3-project6.docx", "<p>ホリスガーデン緑ヶ丘販売開始</p>")
        Dim word As clsWordWindow = OpenWord(filePath)
        Try
            Dim quest As clsExamQuest = Grade(word, 3, 24, isTask:=False)
            word.App.Options.RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkColorOnly
            quest.OfficeResult.AfterProject(False)
            quest.OfficeResult.BeforeProject(False)
            Assert.Equal(Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkColorOnly, word.App.Options.RevisedPropertiesMark)
            ' Set back to no mark, it stays so the next time.
            word.App.Options.RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            quest.OfficeResult.AfterProject(False)
            quest.OfficeResult.BeforeProject(False)
            Assert.Equal(Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone, word.App.Options.RevisedPropertiesMark)
            quest.OfficeResult.AfterProject(False)
        Finally
            word.CloseOffice(False)
            File.Delete(filePath)
        End Try
    End Sub

    <Fact>
    Public Sub CompStrIsInnerStrAndBeginWithLeaveOutWordsMarks()
        ' Paragraph, end-of-cell/row and footnote reference marks are not compared; tabs and spaces are.
        Assert.True(clsOfficeQuest.CompStr("休館日" & vbTab & "月曜日", "休館日" & vbTab & "月曜日" & Chr(2) & vbCr))
        Assert.True(clsOfficeQuest.CompStr("コース" & vbCr & Chr(7) & "受講料" & vbCr & Chr(7) & vbCr & Chr(7), "コース" & vbCr & "受講料" & Chr(7)))
        Assert.False(clsOfficeQuest.CompStr("日時 2020年4月24日" & vbCr, "日時" & vbTab & "2020年4月24日" & vbCr))
        Assert.False(clsOfficeQuest.CompStr("2．費用（税込）" & vbCr, "2．費用"))

        Assert.True(clsOfficeQuest.IsInnerStr("月" & vbCr & Chr(7) & "4" & vbCr & Chr(7) & "6" & vbCr & Chr(7) & vbCr & Chr(7), "4" & vbCr & "6" & vbCr & vbCr & Chr(7)))
        Assert.False(clsOfficeQuest.IsInnerStr("4" & vbCr & Chr(7) & "7" & vbCr & Chr(7), "4" & vbCr & "6"))

        ' A table of contents entry: a run of spaces or tabs counts as one blank.
        Assert.True(clsOfficeQuest.BeginWith("1.知的財産権" & vbTab & "2" & vbCr, "1.知的財産権  2"))
        Assert.True(clsOfficeQuest.BeginWith("●UPS" & vbTab & "3" & vbCr, "●UPS" & vbTab & "3"))
        Assert.False(clsOfficeQuest.BeginWith("1.知的財産権2" & vbCr, "1.知的財産権  2"))
        Assert.False(clsOfficeQuest.BeginWith("■集合・解散場所" & vbCr, "■ツアー内容"))
    End Sub

    <Fact>
    Public Sub WordWindowSavesClosesAndRestoresWordsSettings()
        ' Word's options key, as an installed Word has it.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(clsMos.OfficeOptionsKey).Close()
        clsCommon.SetRegValue(clsMos.OfficeOptionsKey, "ZoomApp", 3, Microsoft.Win32.RegistryValueKind.DWord)
        clsCommon.DeleteRegValue(clsMos.OfficeOptionsKey, "AppWindowPos")
        Dim filePath As String = WriteDocument("mogi5-13.docx", "<p>個人情報とは、個人に関する情報であり、</p>")

        Dim word As clsWordWindow = OpenWord(filePath)
        ' Word runs with its zoom and window position set for the exam.
        Assert.Equal(0, CInt(clsCommon.GetRegValue(clsMos.OfficeOptionsKey, "ZoomApp")))
        Assert.NotNull(clsCommon.GetRegValue(clsMos.OfficeOptionsKey, "AppWindowPos"))
        word.App.ActiveDocument.Bibliography.BibliographyStyle = "APA"
        Assert.True(word.SaveFile())
        ' Closing the file discards what was changed after the save.
        word.App.ActiveDocument.Bibliography.BibliographyStyle = "MLA"
        word.CloseFile()
        Assert.True(word.OpenFile(filePath))
        Assert.Equal("APA", word.App.ActiveDocument.Bibliography.BibliographyStyle)
        Assert.False(word.OpenFile(Path.Combine(StudyFolderPath(), "missing.docx")))
        word.CloseOffice(False)
        ' Word's own settings are back as they were, an absent one absent again.
        Assert.Equal(3, CInt(clsCommon.GetRegValue(clsMos.OfficeOptionsKey, "ZoomApp")))
        Assert.Null(clsCommon.GetRegValue(clsMos.OfficeOptionsKey, "AppWindowPos"))

        word = OpenWord(filePath)
        Try
            Assert.Equal("APA", word.App.ActiveDocument.Bibliography.BibliographyStyle)
        Finally
            word.CloseOffice(False)
            File.Delete(filePath)
        End Try
    End Sub

End Class
