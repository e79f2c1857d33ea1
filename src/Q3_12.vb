''' <summary>
''' Sets up Word for a review task and grades it. Before the task it hides the navigation pane,
''' switches to print layout with balloons in the right margin and sets how revisions are marked. It
''' also deletes the list gallery file and opens the template if it already exists in the study
''' folder, otherwise a starting document chosen by mode. Mark repeats that same close-and-open,
''' checks the primary header of section 1 and, only if that passes, looks for the template file in
''' the current study folder. Every check feeds one clsResult, and Mark returns its IsRight.
''' </summary>
Public Class Q3_12
    Inherits Q3Base
#Region "logger"
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ312")
#End Region
    Public Overrides Sub BeforeProject(isTask As Boolean)
        Dim tpHpe As Microsoft.Office.Interop.Word.TaskPane
        tpHpe = _Word.App.TaskPanes(Microsoft.Office.Interop.Word.WdTaskPanes.wdTaskPaneNav)
        tpHpe.Visible = False
        _Word.App.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Microsoft.Office.Interop.Word.WdRevisionsBalloonMargin.wdRightMargin
        ' ExecuteMso runs a built-in ribbon command by its control name; an unknown name raises a
        ' COM error, and nothing in this method catches it.
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        ' Inserted text is shown in italics and deleted text struck through, each coloured by
        ' author, while formatting-only revisions get no mark.
        With _Word.App.Options
            .InsertedTextMark = Microsoft.Office.Interop.Word.WdInsertedTextMark.wdInsertedTextMarkItalic
            .InsertedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
            .DeletedTextMark = Microsoft.Office.Interop.Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
            .DeletedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
            .RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            .RevisedPropertiesColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
        End With
        ' The list gallery file left by an earlier run is removed before the task starts; Delete
        ' is reached only when the file exists.
        Dim listGalFileName As String = clsWordQuest.GetListGalFileName
        If System.IO.File.Exists(listGalFileName) Then
            System.IO.File.Delete(listGalFileName)
        End If
        ' Project mode covers both a non-review run and a review run whose ReviewMode is Project;
        ' the review branch differs only in opening mogi3-12.docx instead of mogi3-project3.docx
        ' when no template exists.
        If _IsReview = False Or velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project Then
            'プロジェクトモード
            Dim studyProjectPath As String
            Dim studyWorkTemplatesPath As String
            Dim studyFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
            studyProjectPath = System.IO.Path.Combine(studyFolderPath, "mogi3-project3.docx")
            studyWorkTemplatesPath = System.IO.Path.Combine(studyFolderPath, "申込書.dotx")
            ' The active file is closed first, and the template path wins whenever that file
            ' exists, so the starting document is opened only while no template has been saved
            ' yet.
            _App.CloseFile()
            If System.IO.File.Exists(studyWorkTemplatesPath) Then
                _App.OpenFile(studyWorkTemplatesPath)
            Else
                _App.OpenFile(studyProjectPath)
            End If
        Else
            'レビューモード
            Dim studyProjectPath As String
            Dim studyWorkTemplatesPath As String
            Dim studyFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
            studyProjectPath = System.IO.Path.Combine(studyFolderPath, "mogi3-12.docx")
            studyWorkTemplatesPath = System.IO.Path.Combine(studyFolderPath, "申込書.dotx")
            _App.CloseFile()
            If System.IO.File.Exists(studyWorkTemplatesPath) Then
                _App.OpenFile(studyWorkTemplatesPath)
            Else
                _App.OpenFile(studyProjectPath)
            End If
        End If
    End Sub
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try
            '作成されたドキュメントを閲覧し、次の文書プロパティを設定してドキュメントを上書き保存してください。
            'また、変更履歴を残したまま文書を校閲してください。その流れで、作成されたフォルダーにWordのテンプレート用のフォーマットで「申込書」という名前で保存してください。
            '保存をしただけでは、正解とはならない
            If _IsReview = False Or velrovikExam.ReviewMode = velrovikExam.ReviewModes.Project Then
                'プロジェクトモード
                Dim studyProjectPath As String
                Dim studyWorkTemplatesPath As String
                Dim studyFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                studyProjectPath = System.IO.Path.Combine(studyFolderPath, "mogi3-project3.docx")
                studyWorkTemplatesPath = System.IO.Path.Combine(studyFolderPath, "申込書.dotx")
                ' Reopening here repeats the choice made in BeforeProject, so the header check
                ' below runs against the template once it exists on disk.
                _App.CloseFile()
                If System.IO.File.Exists(studyWorkTemplatesPath) Then
                    _App.OpenFile(studyWorkTemplatesPath)
                Else
                    _App.OpenFile(studyProjectPath)
                End If
            Else
                'レビューモード
                Dim studyProjectPath As String
                Dim studyWorkTemplatesPath As String
                Dim studyFolderPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
                studyProjectPath = System.IO.Path.Combine(studyFolderPath, "mogi3-12.docx")
                studyWorkTemplatesPath = System.IO.Path.Combine(studyFolderPath, "申込書.dotx")
                _App.CloseFile()
                If System.IO.File.Exists(studyWorkTemplatesPath) Then
                    _App.OpenFile(studyWorkTemplatesPath)
                Else
                    _App.OpenFile(studyProjectPath)
                End If
            End If

            Dim appWord As Microsoft.Office.Interop.Word._Application = _Word.App()
            Dim doc As Microsoft.Office.Interop.Word.Document = appWord.ActiveDocument

            'Open XMLにてファイル保存日付の取得ができるが、Wordの場合は取得不能
            Dim elements As Microsoft.Office.Interop.Word.Section
            'この設問は、doc.Sections(1).Headers(1).Paragraphs(1)がまともに正解を返さない症状が出て不安定なので、
            '段落数で期待通りかどうかを最初に調べるようにした。
            Dim tmplFileFlg As Boolean
            elements = doc.Sections(1)
            tmplFileFlg = False
            ' Exactly one header paragraph is required; its Range.Text ends with the paragraph
            ' mark, hence the vbCr on the expected text, and any other paragraph count adds False
            ' without reading the text.
            If elements.Headers(Microsoft.Office.Interop.Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Paragraphs.Count() = 1 Then
                result.AddResult(elements.Headers(Microsoft.Office.Interop.Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Paragraphs(1).Range.Text = "施設管理課行" & vbCr)
            Else
                result.AddResult(False)
            End If

            'テンプレートファイルの存在チェック
            If result.IsRight Then
                '分岐１　必須　「申込書.dotx」がWordのテンプレート用のフォーマットで保存されていること
                Dim fObj As Object = CreateObject("Scripting.FileSystemObject")
                Dim iFiles As Object
                Dim iCnt As Long
                ' Files are listed from StudyCurrentFolderPath; if that folder does not exist,
                ' GetFolder raises and the Catch adds False.
                iFiles = fObj.GetFolder(StudyCurrentFolderPath).Files
                For Each ifile In iFiles
                    iCnt = iCnt + 1
                    ' The name must equal the template file name with its .dotx extension, so a
                    ' template saved under another name or as a .docx leaves the flag False.
                    If ifile.Name = "申込書.dotx" Then
                        tmplFileFlg = True
                    End If
                Next
            End If
            ' This is added whether or not the scan ran, so a failed header check yields a second
            ' failing result.
            result.AddResult(tmplFileFlg)

        Catch ex As Exception
            ' Any COM or file error adds a failing result, so Mark still returns a value instead
            ' of throwing.
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function
End Class
