' Prepares Word's window and options when a question of this set opens, and saves one Word option
' to a file when it closes. BeforeOpen runs the base setup and, unless velrovikExam is enabled,
' calls BeforeProject. BeforeProject applies print layout with simple final-view revision markup,
' then hands off to one Proj…_BeforeProject method chosen by the range that holds
' _ExamQuest.QuestNo. For questions 12 to 17, BeforeClose writes Options.DeletedTextMark to
' S2P3_ViewOptionsItem1.txt, and Proj03_BeforeProject reads a file of that name back. Both sides
' share one format: the option's integer value as shift_jis text.
Imports log4net
Imports Microsoft.Office.Interop

Partial Public Class Q2Base
    Inherits clsWordQuest
    Private _velrovikStartMenu As velrovikStartMenu = velrovikStartMenu
    Private _enabledCount As Integer = 0

    ''' <summary>
    ''' Base setup errors are discarded, so the review view below is still prepared. The view is
    ''' only set up here when velrovikExam is disabled.
    ''' </summary>
    Public Overrides Sub BeforeOpen(Optional isRestore As Boolean = False)
        Try
            MyBase.BeforeOpen(isRestore)
        Catch ex As Exception
        End Try
        If Not velrovikExam.Enabled Then
            ' The If yields 1 or 0, which becomes True or False when stored in the Boolean. It is
            ' True only for the Pertask, Mark and Miss review modes.
            Dim isTask As Boolean = If(velrovikExam.ReviewModes.Pertask = velrovikExam.ReviewMode OrElse velrovikExam.ReviewModes.Mark = velrovikExam.ReviewMode OrElse velrovikExam.ReviewModes.Miss = velrovikExam.ReviewMode, 1, 0)
            BeforeProject(isTask)
        End If
    End Sub
    Public Overrides Sub BeforeProject(isTask As Boolean)
        Dim objTaskPane As Word.TaskPane = _Word.App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
        objTaskPane.Visible = False

        _Word.App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        'レビュー　→　詳細（左）
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        _Word.App.ActiveWindow.View.RevisionsFilter.View = Word.WdRevisionsView.wdRevisionsViewFinal
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        ' Each range is half-open, so QuestNo 12 goes to Proj03 and 11 goes to Proj02. Numbers
        ' below 1 or from 35 up match no branch and get only the common view settings above.
        If _ExamQuest.QuestNo >= 1 And _ExamQuest.QuestNo < 7 Then
            Proj01_BeforeProject()
        ElseIf _ExamQuest.QuestNo >= 7 And _ExamQuest.QuestNo < 12 Then
            Proj02_BeforeProject()
        ElseIf _ExamQuest.QuestNo >= 12 And _ExamQuest.QuestNo < 18 Then
            Proj03_BeforeProject()
        ElseIf _ExamQuest.QuestNo >= 18 And _ExamQuest.QuestNo < 24 Then
            Proj04_BeforeProject()
        ElseIf _ExamQuest.QuestNo >= 24 And _ExamQuest.QuestNo < 29 Then
            Proj05_BeforeProject()
        ElseIf _ExamQuest.QuestNo >= 29 And _ExamQuest.QuestNo < 35 Then
            Proj07_BeforeProject()
        End If
    End Sub

    Public Overrides Sub BeforeClose()
        If _ExamQuest.QuestNo = 35 Then
            _Word.App.CommandBars.Item("Alt Text").Visible = False
            _Word.App.CommandBars.Item("Accessibility Checker").Visible = False
        End If
        Try
            Dim PathHistory = clsMosBase.GetHistoyFolderPath()

            Dim PathBackup As String = IO.Path.Combine(PathHistory, "backup")
            If Not IO.Directory.Exists(PathBackup) Then
                IO.Directory.CreateDirectory(PathBackup)
            End If
            Dim StrFile = IO.Path.Combine(PathBackup, "S2P3_ViewOptionsItem1.txt")
            If _ExamQuest.QuestNo >= 12 And _ExamQuest.QuestNo < 18 Then
                ' The old file is removed first, so closing with the mark already at 4 leaves no
                ' file behind. Proj03 then keeps its default of 4 instead of restoring an earlier
                ' saved value.
                If IO.File.Exists(StrFile) Then
                    IO.File.Delete(StrFile)
                End If
                If _Word.App.Options.DeletedTextMark <> 4 Then
                    Dim FileName = "S2P3_ViewOptionsItem1.txt"
                    ' False makes the writer overwrite rather than append, and shift_jis matches
                    ' the encoding Proj03 reads with.
                    Dim WR As New IO.StreamWriter(IO.Path.Combine(PathBackup, FileName), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    ' With IsReset the saved text is "4". Otherwise the current mark is written as
                    ' its integer, for example a mark of 1 is saved as "1".
                    If Not velrovikExam.IsReset Then
                        WR.Write(CStr(CInt(_Word.App.Options.DeletedTextMark)))
                    Else
                        WR.Write(CStr(4))
                    End If
                    WR.Close()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Proj01_BeforeProject()
        Dim myOptions As Microsoft.Office.Interop.Word.Options = _Word.App.Options
        With _Word.App.ActiveWindow.View.RevisionsFilter
            .Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            .View = Word.WdRevisionsView.wdRevisionsViewFinal
        End With
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
    End Sub

    ''' <summary>
    ''' Resets the revision view and sets DeletedTextMark to 4. A saved value then overrides the 4
    ''' when the backup file exists and either velrovikExam.ReviewClick is set or the
    ''' velrovikExam.exambackup folder exists.
    ''' </summary>
    Public Sub Proj03_BeforeProject()
        Dim objDocument As Word.Document = _Word.App.ActiveDocument
        Dim strFolderPath = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "settingBackup")
        Dim strSubFolderPath As String = IO.Path.Combine(strFolderPath, _Form.timeStr)

        ' Define filename to backup ViewOptions
        Dim strFileName = "S2P3_ViewOptionsItem1.txt"
        ' The file read is <history
        ' folder>\settingBackup\<_Form.timeStr>\S2P3_ViewOptionsItem1.txt, so each _Form.timeStr
        ' value has its own copy.
        Dim strFilePath2 As String = IO.Path.Combine(strSubFolderPath, strFileName)
        'input default setting for problem 
        With _Word.App.ActiveWindow.View.RevisionsFilter

            .Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            .View = Word.WdRevisionsView.wdRevisionsViewFinal
        End With
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.ShowInsertionsAndDeletions = True
        ' hidden markup changes
        _Word.App.Options.DeletedTextMark = 4
        If (IO.File.Exists(strFilePath2) AndAlso (velrovikExam.ReviewClick OrElse IO.Directory.Exists(velrovikExam.exambackup))) Then
            Dim objReader As New System.IO.StreamReader(strFilePath2, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim contents As String = objReader.ReadToEnd()
            objReader.Close()
            ' The whole file text is converted to the enum, so "4" restores mark 4. Text that is
            ' not a number makes the conversion throw, and no Try in this method catches it.
            _Word.App.Options.DeletedTextMark = CType(contents, Word.WdDeletedTextMark)
        End If
    End Sub

    Private Sub Proj04_BeforeProject()
        With _Word.App.ActiveWindow.View.RevisionsFilter
            .Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            .View = Word.WdRevisionsView.wdRevisionsViewFinal
        End With
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
    End Sub

    ''' <summary>
    ''' Deletes the file that clsWordQuest.GetListGalFileName names, if present, then applies the
    ''' usual view settings and shows insertions and deletions. Proj07 deletes the same file and
    ''' leaves the view as BeforeProject set it.
    ''' </summary>
    Private Sub Proj05_BeforeProject()
        Dim strListGalFileName As String = clsWordQuest.GetListGalFileName()
        If IO.File.Exists(strListGalFileName) Then
            IO.File.Delete(strListGalFileName)
        End If


        Dim myOptions As Microsoft.Office.Interop.Word.Options = _Word.App.Options

        With _Word.App.ActiveWindow.View.RevisionsFilter
            .Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            .View = Word.WdRevisionsView.wdRevisionsViewFinal
        End With
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.ShowInsertionsAndDeletions = True
    End Sub


    Private Sub Proj07_BeforeProject()
        Dim strListGalFileName As String = clsWordQuest.GetListGalFileName()
        If IO.File.Exists(strListGalFileName) Then
            IO.File.Delete(strListGalFileName)
        End If
    End Sub

    ''' <summary>
    ''' Returns velrovikExam.timeStr when it is set and falls back to _Form.timeStr when it is Nothing.
    ''' </summary>
    Private Function GetBackupTime() As String
        Dim strFolderPath As String
        If velrovikExam.timeStr Is Nothing Then
            strFolderPath = _Form.timeStr
        Else
            strFolderPath = velrovikExam.timeStr
        End If
        Return strFolderPath
    End Function
End Class
