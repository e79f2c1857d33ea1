' Word tasks for exam questions 30 to 35, each scored by a Mark function that inspects the active
' document and returns _clsResult.IsRight, with the QE01, QE02 and QE03 log entries around every
' run. Q1_30 also manages its practice file: BeforeProject opens the working copy, restoring it
' from the backup folder if needed, and sets the revision display. AfterProject saves the file,
' closes it and moves it into the backup folder, so the file travels between the study folder and
' the backup folder across sessions. Q1Base, which every question class inherits, runs
' BeforeProject from BeforeOpen and cleans up files and registry values in AfterClose.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core

''' <summary>
''' Question 30 works on one practice file whose base name depends on the review mode:
''' "mogi1-project7" for normal and project-review runs, "mogi1-30" for the other review modes.
''' </summary>
Public Class Q1_30
    Inherits Q1Base

    ''' <summary>
    ''' Each question class uses its own named logger, so log lines can be traced to one question.
    ''' </summary>
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ130")

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Opens the working document before the task starts. Whichever of the four candidate paths is
    ''' found first gets opened, so the file's state from a previous session carries over.
    ''' </summary>
    Public Overrides Sub BeforeProject(isTask As Boolean)
        Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim strHistoryPath As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

        ' Or evaluates both sides. The project file is used when the run is not a review or when
        ' the review mode is Project; every other review mode uses the mogi1-30 names.
        If Not _IsReview Or velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project Then
            Dim strFileName As String = IO.Path.Combine(strPath, "mogi1-project7.docx")
            Dim strOldFileName As String = IO.Path.Combine(strPath, "mogi1-project7.doc")
            Dim strHistoryFile As String = IO.Path.Combine(strHistoryPath, "mogi1-project7.docx")
            Dim strHistoryOldFile As String = IO.Path.Combine(strHistoryPath, "mogi1-project7.doc")
            ' Search order: the .docx in the study folder, then the .docx in the backup folder,
            ' then the .doc. The current file is closed before each open so only one practice
            ' document is loaded.
            If IO.File.Exists(strFileName) Then
                _App.CloseFile()
                _App.OpenFile(strFileName)
            ElseIf IO.File.Exists(strHistoryFile) Then
                ' The backup is copied back and then deleted, which moves it; AfterProject later
                ' moves it into the backup folder again.
                IO.File.Copy(strHistoryFile, strFileName, True)
                IO.File.Delete(strHistoryFile)
                _App.CloseFile()
                _App.OpenFile(strFileName)
            Else
                ' Neither a .docx nor a .docx backup exists, so the .doc file is opened, restored
                ' from its backup when the study folder no longer holds it.
                If Not IO.File.Exists(strOldFileName) AndAlso IO.File.Exists(strHistoryOldFile) Then
                    IO.File.Copy(strHistoryOldFile, strOldFileName, True)
                    IO.File.Delete(strHistoryOldFile)
                    _App.CloseFile()
                End If
                _App.OpenFile(strOldFileName)
            End If
        Else
            ' Same lookup and restore order as above, using the mogi1-30 file names.
            Dim strFileName As String = IO.Path.Combine(strPath, "mogi1-30.docx")
            Dim strOldFileName As String = IO.Path.Combine(strPath, "mogi1-30.doc")
            Dim strHistoryFile As String = IO.Path.Combine(strHistoryPath, "mogi1-30.docx")
            Dim strHistoryOldFile As String = IO.Path.Combine(strHistoryPath, "mogi1-30.doc")
            If IO.File.Exists(strFileName) Then
                _App.CloseFile()
                _App.OpenFile(strFileName)
            ElseIf IO.File.Exists(strHistoryFile) Then
                IO.File.Copy(strHistoryFile, strFileName, True)
                IO.File.Delete(strHistoryFile)
                _App.CloseFile()
                _App.OpenFile(strFileName)
            Else
                If Not IO.File.Exists(strOldFileName) AndAlso IO.File.Exists(strHistoryOldFile) Then
                    IO.File.Copy(strHistoryOldFile, strOldFileName, True)
                    IO.File.Delete(strHistoryOldFile)
                    _App.CloseFile()
                End If
                _App.OpenFile(strOldFileName)
            End If
        End If

        ' These view settings are applied to whichever document was just opened: the navigation
        ' pane is hidden, Print Layout is used and revision balloons sit in the right margin.
        With CType(_Word.App, Word._Application)
            With .TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
                .Visible = False
            End With
            .ActiveWindow.View.Type = Word.WdViewType.wdPrintView
            .ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
            '正解ファイルは校閲を表示する設定がデフォルトであるため[詳細]モードに設定する
            .CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

            ' Inserted text shows underlined, deleted text shows struck through, and formatting
            ' changes get no mark. Each kind is coloured by author.
            With .Options
                .InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkUnderline
                .InsertedTextColor = Word.WdColorIndex.wdByAuthor
                .DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                .DeletedTextColor = Word.WdColorIndex.wdByAuthor
                .RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                .RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
            End With
        End With

        ' Any list gallery file left from an earlier task is deleted before the task begins.
        Dim strFile_listGal As String = clsWordQuest.GetListGalFileName()

        If IO.File.Exists(strFile_listGal) Then
            IO.File.Delete(strFile_listGal)
        End If
    End Sub

    ''' <summary>
    ''' Saves the active document and moves it out of the study folder into the backup folder, where
    ''' BeforeProject looks for it next time.
    ''' </summary>
    Public Overrides Sub AfterProject(isTask As Boolean)
        Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim strHistoryPath As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

        Dim strFileName As String
        Dim strOldFileName As String
        Dim strHistoryFile As String
        Dim strHistoryOldFile As String

        With CType(_Word.App, Word._Application).ActiveDocument
            ' The backup folder is created if missing, because File.Copy below fails when the
            ' target directory does not exist.
            If Not System.IO.Directory.Exists(strHistoryPath) Then System.IO.Directory.CreateDirectory(strHistoryPath)

            If Not _IsReview Or velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project Then
                ' No extension is given, so Word adds the one for its save format. The code then
                ' checks for the .docx and the .doc name in turn.
                .SaveAs2(IO.Path.Combine(strPath, "mogi1-project7"))

                ' The document is closed before the copy and delete steps, because Word keeps the
                ' saved file open while it is loaded.
                _App.CloseFile()

                strFileName = IO.Path.Combine(strPath, "mogi1-project7.docx")
                strOldFileName = IO.Path.Combine(strPath, "mogi1-project7.doc")
                If IO.File.Exists(strFileName) Then
                    strHistoryFile = IO.Path.Combine(strHistoryPath, "mogi1-project7.docx")
                    strHistoryOldFile = IO.Path.Combine(strHistoryPath, "mogi1-project7.doc")
                    ' A stale .doc backup is removed, so BeforeProject's .doc fallback cannot
                    ' bring back an older copy later.
                    If IO.File.Exists(strHistoryOldFile) Then IO.File.Delete(strHistoryOldFile)
                    IO.File.Copy(strFileName, strHistoryFile, True)
                    IO.File.Delete(strFileName)
                    ' The .doc in the study folder is also deleted, so only the backup .docx
                    ' remains. File.Delete on a missing path does not fail.
                    IO.File.Delete(strOldFileName)
                ElseIf IO.File.Exists(strOldFileName) Then
                    ' Only a .doc exists, so it is moved into the backup folder instead, replacing
                    ' any earlier .doc backup.
                    strHistoryOldFile = IO.Path.Combine(strHistoryPath, "mogi1-project7.doc")
                    If IO.File.Exists(strHistoryOldFile) Then IO.File.Delete(strHistoryOldFile)
                    IO.File.Copy(strOldFileName, strHistoryOldFile, True)
                    IO.File.Delete(strOldFileName)
                End If
            Else
                ' Same save and move steps as above, using the mogi1-30 file names.
                .SaveAs2(IO.Path.Combine(strPath, "mogi1-30"))

                _App.CloseFile()

                strFileName = IO.Path.Combine(strPath, "mogi1-30.docx")
                strOldFileName = IO.Path.Combine(strPath, "mogi1-30.doc")
                If IO.File.Exists(strFileName) Then
                    strHistoryFile = IO.Path.Combine(strHistoryPath, "mogi1-30.docx")
                    strHistoryOldFile = IO.Path.Combine(strHistoryPath, "mogi1-30.doc")
                    If IO.File.Exists(strHistoryOldFile) Then IO.File.Delete(strHistoryOldFile)
                    IO.File.Copy(strFileName, strHistoryFile, True)
                    IO.File.Delete(strFileName)
                    IO.File.Delete(strOldFileName)
                ElseIf IO.File.Exists(strOldFileName) Then
                    strHistoryOldFile = IO.Path.Combine(strHistoryPath, "mogi1-30.doc")
                    If IO.File.Exists(strHistoryOldFile) Then IO.File.Delete(strHistoryOldFile)
                    IO.File.Copy(strOldFileName, strHistoryOldFile, True)
                    IO.File.Delete(strOldFileName)
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Scores the page border. The document is saved and reopened from disk first, so the checks
    ''' read the saved file rather than unsaved edits in memory.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim _clsResult As New clsResult()

        logger.Info("QE01")

        Try
            Dim strPath As String
            Dim strOldFileName As String
            Dim strFileName As String

            With CType(_Word.App, Word._Application).ActiveDocument
                If Not _IsReview Or velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project Then
                    strPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                    strFileName = IO.Path.Combine(strPath, "mogi1-project7.docx")
                    strOldFileName = IO.Path.Combine(strPath, "mogi1-project7.doc")
                    ' SaveAs2 then CloseFile then OpenFile: the reopened document becomes
                    ' ActiveDocument for every check below.
                    .SaveAs2(IO.Path.Combine(strPath, "mogi1-project7"))

                    _App.CloseFile()

                    ' The .docx is reopened when it exists; otherwise the .doc is tried.
                    If IO.File.Exists(strFileName) Then
                        _App.OpenFile(strFileName)
                    Else
                        _App.OpenFile(strOldFileName)
                    End If
                Else
                    strPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                    strFileName = IO.Path.Combine(strPath, "mogi1-30.docx")
                    strOldFileName = IO.Path.Combine(strPath, "mogi1-30.doc")
                    .SaveAs2(IO.Path.Combine(strPath, "mogi1-30"))

                    _App.CloseFile()

                    If IO.File.Exists(strFileName) Then
                        _App.OpenFile(strFileName)
                    Else
                        _App.OpenFile(strOldFileName)
                    End If
                End If
            End With

            With CType(_Word.App, Word._Application)
                ' Either .docx name passes, whatever the mode. A document that reopened as .doc
                ' fails this result.
                _clsResult.AddResult((.ActiveDocument.Name = "mogi1-project7.docx" OrElse .ActiveDocument.Name = "mogi1-30.docx"))
            End With

            With CType(_Word.App, Word._Application).ActiveDocument
                ' Only the first section's borders are checked: they must be enabled, single-line,
                ' 2.25 pt wide and without shadow.
                _clsResult.AddResult(.Sections(1).Borders.Enable = True)
                _clsResult.AddResult(.Sections(1).Borders.OutsideLineStyle = Word.WdLineStyle.wdLineStyleSingle)
                _clsResult.AddResult(.Sections(1).Borders.OutsideLineWidth = Word.WdLineWidth.wdLineWidth225pt)
                _clsResult.AddResult(.Sections(1).Borders.Shadow = False)
                ' Either of two stored colour values is accepted for the outer border.
                _clsResult.AddResult(.Sections(1).Borders.OutsideColor = -654245889 OrElse .Sections(1).Borders.OutsideColor = 4697456)

                ' The XML check runs only when IsRight already reports success on the checks
                ' above.
                If _clsResult.IsRight Then


                    Dim xmlDoc As New Xml.XmlDocument()
                    Dim nmgr As Xml.XmlNamespaceManager = New Xml.XmlNamespaceManager(xmlDoc.NameTable)
                    clsXml.AddNamespace(nmgr)
                    ' WordOpenXML returns the document as flat XML. clsXml.AddNamespace registers
                    ' the prefixes, so the "w:" prefix in the XPath can resolve.
                    xmlDoc.LoadXml(.WordOpenXML)
                    Dim ColumnNodeList As Xml.XmlNodeList = xmlDoc.SelectNodes("//w:pgBorders", nmgr)

                    Dim i As Integer = 0

                    For Each column As Xml.XmlNode In ColumnNodeList
                        ' Every w:pgBorders element must carry exactly one attribute, and it must
                        ' be w:offsetFrom="page". If the XML has no such element, no results are
                        ' added here.
                        _clsResult.AddResult(column.Attributes.Count = 1)
                        _clsResult.AddResult(column.Attributes("w:offsetFrom").Value = "page")

                    Next
                End If
            End With

        Catch ex As Exception
            ' Any error, such as a missing section or attribute, is logged and recorded as a
            ' failed result rather than thrown.
            logger.Warn("QE03")
            _clsResult.AddResult(False)
        End Try

        logger.Info("QE02")

        Return _clsResult.IsRight
    End Function
End Class


''' <summary>
''' Question 31 checks line spacing across the whole document. Outside task mode, its AfterProject
''' also writes a registry value.
''' </summary>
Public Class Q1_31
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ131")

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Outside task mode, the AccessibilityChecker value under the Office status bar key is set to
    ''' 0 as a DWord.
    ''' </summary>
    Public Overrides Sub AfterProject(isTask As Boolean)
        If Not isTask Then
            clsCommon.SetRegValue(clsMos.OfficeStatusBarKey, "AccessibilityChecker", 0, Microsoft.Win32.RegistryValueKind.DWord)
        End If
    End Sub

    Protected Overrides Function Mark() As Boolean
        Dim _clsResult As New clsResult()

        logger.Info("QE01")

        Try
            ' The whole Paragraphs collection is read at once. Word returns one value only when
            ' every paragraph shares it, so a single differing paragraph fails both checks.
            With CType(_Word.App, Word._Application).ActiveDocument.Paragraphs
                _clsResult.AddResult(.LineSpacingRule = Word.WdLineSpacing.wdLineSpaceAtLeast)
                _clsResult.AddResult(.LineSpacing = 22)
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            _clsResult.AddResult(False)
        End Try

        logger.Info("QE02")

        Return _clsResult.IsRight
    End Function
End Class


Public Class Q1_32
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ132")

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Checks that a footnote exists with the expected text and that its reference mark comes right
    ''' after a given phrase.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim _clsResult As New clsResult()

        logger.Info("QE01")

        Try
            With CType(_Word.App, Word._Application).ActiveDocument.Paragraphs
                With CType(_Word.App, Word._Application).ActiveDocument
                    ' A document with no footnotes fails at once.
                    If .Footnotes.Count >= 1 Then
                        Dim startPos As Integer
                        With CType(_Word.App, Word._Application).ActiveDocument.Footnotes(1)
                            _clsResult.AddResult(.Range.Text = "2020年4月1日～2020年5月31日")
                            ' Exit Try skips the position check when the footnote text is wrong.
                            ' The failed result is already recorded.
                            If Not _clsResult.IsRight Then Exit Try

                            startPos = .Reference.Start
                        End With
                        ' The range covers the 11 characters just before the reference mark. For
                        ' example, with Reference.Start = 500 it spans 489 to 500, which must
                        ' match the 11-character phrase.
                        _clsResult.AddResult(clsOfficeQuest.CompStr(.Range(start:=startPos - 11, [end]:=startPos).Text, "スプリングフェア期間中"))
                    Else
                        _clsResult.AddResult(False)
                    End If
                End With
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            _clsResult.AddResult(False)
        End Try

        logger.Info("QE02")

        Return _clsResult.IsRight
    End Function
End Class


Public Class Q1_33
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ133")

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Scores the text of the first table against two accepted versions.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim _clsResult As New clsResult()

        logger.Info("QE01")

        Try
            With CType(_Word.App, Word._Application).ActiveDocument
                ' A document without a table fails at once.
                If .Tables.Count >= 1 Then
                    With .Tables(1)
                        ' In Word, Range.Text ends each cell with Cr plus ChrW(7) and adds one
                        ' more pair at each row end. The two strings differ only in whether two
                        ' titles carry the 【新刊】 prefix, and either one passes.
                        _clsResult.AddResult(clsOfficeQuest.IsInnerStr(.Range.Text, "書籍名" & ControlChars.Cr & ChrW(7) &
                                             "定価" & ControlChars.Cr & ChrW(7) &
                                             "販売数" & ControlChars.Cr & ChrW(7) &
                                             "合計" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "お財布にも体にも優しいランチをあなたに" & ControlChars.Cr & ChrW(7) &
                                             "1,800" & ControlChars.Cr & ChrW(7) &
                                             "1,412" & ControlChars.Cr & ChrW(7) &
                                             "2,541,600" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "【新刊】メンズ・クッキング大全集" & ControlChars.Cr & ChrW(7) &
                                             "1,800" & ControlChars.Cr & ChrW(7) &
                                             "1,267" & ControlChars.Cr & ChrW(7) &
                                             "2,280,600" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "【新刊】有機野菜を楽しく学ぶ" & ControlChars.Cr & ChrW(7) &
                                             "900" & ControlChars.Cr & ChrW(7) &
                                             "1,000" & ControlChars.Cr & ChrW(7) &
                                             "900,000" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "マリアージュなおつまみレシピ100" & ControlChars.Cr & ChrW(7) &
                                             "1,000" & ControlChars.Cr & ChrW(7) &
                                             "548" & ControlChars.Cr & ChrW(7) &
                                             "548,000" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "毎日スープでほっこり暮らそう" & ControlChars.Cr & ChrW(7) &
                                             "1,000" & ControlChars.Cr & ChrW(7) &
                                             "417" & ControlChars.Cr & ChrW(7) &
                                             "417,000" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7)) OrElse
                             clsOfficeQuest.IsInnerStr(.Range.Text, "書籍名" & ControlChars.Cr & ChrW(7) &
                                             "定価" & ControlChars.Cr & ChrW(7) &
                                             "販売数" & ControlChars.Cr & ChrW(7) &
                                             "合計" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "お財布にも体にも優しいランチをあなたに" & ControlChars.Cr & ChrW(7) &
                                             "1,800" & ControlChars.Cr & ChrW(7) &
                                             "1,412" & ControlChars.Cr & ChrW(7) &
                                             "2,541,600" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "メンズ・クッキング大全集" & ControlChars.Cr & ChrW(7) &
                                             "1,800" & ControlChars.Cr & ChrW(7) &
                                             "1,267" & ControlChars.Cr & ChrW(7) &
                                             "2,280,600" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "有機野菜を楽しく学ぶ" & ControlChars.Cr & ChrW(7) &
                                             "900" & ControlChars.Cr & ChrW(7) &
                                             "1,000" & ControlChars.Cr & ChrW(7) &
                                             "900,000" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "マリアージュなおつまみレシピ100" & ControlChars.Cr & ChrW(7) &
                                             "1,000" & ControlChars.Cr & ChrW(7) &
                                             "548" & ControlChars.Cr & ChrW(7) &
                                             "548,000" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) &
                                             "毎日スープでほっこり暮らそう" & ControlChars.Cr & ChrW(7) &
                                             "1,000" & ControlChars.Cr & ChrW(7) &
                                             "417" & ControlChars.Cr & ChrW(7) &
                                             "417,000" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7)))
                    End With
                Else
                    _clsResult.AddResult(False)
                End If
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            _clsResult.AddResult(False)
        End Try

        logger.Info("QE02")

        Return _clsResult.IsRight
    End Function
End Class


Public Class Q1_34
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ134")

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Checks that the 【新刊】 prefix was removed from the whole document and that the two affected
    ''' rows read exactly as expected.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim _clsResult As New clsResult()
        Dim strWord As String

        logger.Info("QE01")

        Try
            Dim _objTable As Word.Table

            With CType(_Word.App, Word._Application).ActiveDocument
                ' Tables(1) raises an error when the document has no table; the Catch turns that
                ' into a failed result.
                _objTable = .Tables(1)

                Dim bMaches1 As Boolean = False
                Dim bMaches2 As Boolean = False

                strWord = "【新刊】"

                ' The rows are scanned only when the prefix appears nowhere in the document text.
                ' Otherwise both flags stay False and the first result fails.
                If (.Range.Text.IndexOf(strWord) = -1) Then
                    For i As Integer = 1 To _objTable.Rows.Count
                        ' Each row's full text, including its cell and row end markers, must match
                        ' exactly. Extra spaces or characters break the match.
                        If _objTable.Rows(i).Range.Text = "メンズ・クッキング大全集" & ControlChars.Cr & ChrW(7) & "1,800" & ControlChars.Cr & ChrW(7) & "1,267" & ControlChars.Cr & ChrW(7) & "2,280,600" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) Then
                            bMaches1 = True

                        ElseIf _objTable.Rows(i).Range.Text = "有機野菜を楽しく学ぶ" & ControlChars.Cr & ChrW(7) & "900" & ControlChars.Cr & ChrW(7) & "1,000" & ControlChars.Cr & ChrW(7) & "900,000" & ControlChars.Cr & ChrW(7) & ControlChars.Cr & ChrW(7) Then
                            bMaches2 = True

                        End If

                    Next
                End If

                ' Both rows must be found; matching only one of them fails.
                _clsResult.AddResult((bMaches1 And bMaches2))
                ' Six rows are required: the heading row plus the five title rows.
                _clsResult.AddResult(_objTable.Rows.Count = 6)
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            _clsResult.AddResult(False)
        End Try

        logger.Info("QE02")

        Return _clsResult.IsRight
    End Function
End Class


Public Class Q1_35
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ135")

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Unlike Q1_31, the AccessibilityChecker value is set to 0 only when running in task mode.
    ''' </summary>
    Public Overrides Sub AfterProject(isTask As Boolean)
        If Not isTask Then Exit Sub
        clsCommon.SetRegValue(clsMos.OfficeStatusBarKey, "AccessibilityChecker", 0, Microsoft.Win32.RegistryValueKind.DWord)
    End Sub

    ''' <summary>
    ''' Passes when the first table shows its heading row style and has inside borders of any style
    ''' other than none.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim _clsResult As New clsResult()

        logger.Info("QE01")

        Try
            With CType(_Word.App, Word._Application).ActiveDocument
                If .Tables.Count >= 1 Then
                    With .Tables(1)
                        _clsResult.AddResult(.ApplyStyleHeadingRows)
                        _clsResult.AddResult(.Borders.InsideLineStyle <> Word.WdLineStyle.wdLineStyleNone)
                    End With
                Else
                    _clsResult.AddResult(False)
                End If
            End With
        Catch ex As Exception
            logger.Warn("QE03")
            _clsResult.AddResult(False)
        End Try

        logger.Info("QE02")

        Return _clsResult.IsRight
    End Function
End Class


''' <summary>
''' Base class for these questions. It holds the start-menu reference that AfterClose reads, and it
''' connects opening and closing to the project hooks.
''' </summary>
Public Class Q1Base
    Inherits clsWordQuest

    Private _velrovikStartMenu As velrovikStartMenu

    ''' <summary>
    ''' Ｑ１－30～46インスタンス生成。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        ' The start menu is stored here so AfterClose can read its exam click flags later.
        _velrovikStartMenu = velrovikStartMenu
    End Sub

    ''' <summary>
    ''' After the base open steps run, BeforeProject is called when the exam is not enabled. Its
    ''' flag is True for the Pertask, Mark and Miss review modes.
    ''' </summary>
    Public Overrides Sub BeforeOpen(Optional isRestore As Boolean = False)

        Try
            ' Errors from the base open steps are ignored, so BeforeProject still runs.
            MyBase.BeforeOpen(isRestore)
        Catch ex As Exception

        End Try


        If Not velrovikExam.Enabled Then
            BeforeProject(velrovikExam.ReviewModes.Pertask = velrovikExam.ReviewMode OrElse
                          velrovikExam.ReviewModes.Mark = velrovikExam.ReviewMode OrElse
                          velrovikExam.ReviewModes.Miss = velrovikExam.ReviewMode)
        End If
    End Sub
    ''' <summary>
    ''' Deletes the list gallery file and sets the active document's bibliography style to APA. An
    ''' open document is required, or the ActiveDocument access fails.
    ''' </summary>
    Private Sub Proj02_BeforeProject()

        Dim strFile_listGal As String = clsWordQuest.GetListGalFileName()

        If IO.File.Exists(strFile_listGal) Then
            IO.File.Delete(strFile_listGal)
        End If
        With CType(_Word.App, Word._Application).ActiveDocument
            .Bibliography.BibliographyStyle = "APA"
        End With

    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so nothing runs before the document closes.
    ''' </summary>
    Public Overrides Sub BeforeClose()
    End Sub

    ''' <summary>
    ''' Cleanup after the document closes. Which steps run depends on the question number and on the
    ''' exam's click flags.
    ''' </summary>
    Public Overrides Sub AfterClose()

        'クローズ後の処理
        Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim strHistoryPath As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")
        ' Questions 7 to 12 remove the list gallery file and the sources XML file that their tasks
        ' may leave behind.
        If _ExamQuest.QuestNo >= 7 And _ExamQuest.QuestNo < 13 Then

            '参考資料として添付されてファイルがあれば削除する。
            Dim strFile_listGal As String = clsWordQuest.GetListGalFileName()

            If IO.File.Exists(strFile_listGal) Then
                IO.File.Delete(strFile_listGal)
            End If

            Dim strfile_sourcexml As String = clsWordQuest.GetSourcesxmlFileName()

            If IO.File.Exists(strfile_sourcexml) Then
                IO.File.Delete(strfile_sourcexml)
            End If

        ElseIf _ExamQuest.QuestNo >= 30 And _ExamQuest.QuestNo < 31 AndAlso Not _velrovikStartMenu.Exam.PbpSaiten_Click Then

            ' Applies to question 30 unless the scoring click flag is set. The file is saved and
            ' Office is closed, then the working and backup .docx copies are removed and Office is
            ' reopened on the study folder.
            _App.SaveFile()

            _App.CloseOffice(False)

            ' Directory_Delete handles each name whether it exists as a folder or as a file. Only
            ' the .docx names are removed here.
            Directory_Delete(strPath, "mogi1-project7.docx")
            Directory_Delete(strPath, "mogi1-30.docx")
            Directory_Delete(strHistoryPath, "mogi1-project7.docx")
            Directory_Delete(strHistoryPath, "mogi1-30.docx")
            Dim str As String = ""
            str = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            str = System.IO.Path.Combine(str, clsMos._StudyDocumentsFolderName)
            Dim strFolderPath As String = IO.Path.Combine(str, clsMos._StudyFolderName)
            _App.OpenOffice(strFolderPath, False)
        End If

        ' The SymbolMRU value is deleted, unless the exam was exited, for question 10 in the
        ' Pertask, Miss and Mark modes and for question 7 otherwise.
        If Not velrovikStartMenu.Exam.ExamExit_Click Then
            If velrovikExam.ReviewMode = velrovikExam.ReviewModes.Pertask OrElse velrovikExam.ReviewMode = velrovikExam.ReviewModes.Miss OrElse velrovikExam.ReviewMode = velrovikExam.ReviewModes.Mark Then
                If _ExamQuest.QuestNo = 10 Then
                    clsCommon.DeleteRegValue(clsMos.OfficeSymbolKey, "SymbolMRU")
                End If
            Else
                If _ExamQuest.QuestNo = 7 Then
                    clsCommon.DeleteRegValue(clsMos.OfficeSymbolKey, "SymbolMRU")
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Removes the named path: a folder recursively with its contents, or a file. It does nothing
    ''' when the path does not exist.
    ''' </summary>
    Private Sub Directory_Delete(path As String, sFileName As String)

        Dim strFilePath As String = IO.Path.Combine(path, sFileName)

        If IO.Directory.Exists(strFilePath) Then
            IO.Directory.Delete(strFilePath, True)
        ElseIf IO.File.Exists(strFilePath) Then
            IO.File.Delete(strFilePath)
        End If

    End Sub
    ''' <summary>
    ''' Returns the exam's time string, falling back to the form's time string when the exam has
    ''' none.
    ''' </summary>
    Private Function GetBackupTime() As String
        If velrovikExam.timeStr Is Nothing Then
            Return _Form.timeStr
        End If
        Return velrovikExam.timeStr
    End Function
End Class
