' Prepares Word's review display for each question of this set and carries three review settings
' between sessions through small Shift_JIS text files. BeforeOpen runs the base open step, then,
' while velrovikExam is disabled, calls BeforeProject. BeforeProject hides the navigation pane,
' sets print view and revision marking, and for questions 25 to 30 resets inserted-text marking
' and then calls Proj07_BeforeProject to restore saved values. BeforeClose, for the same question
' range, writes non-default settings and one inserted revision text into a backup folder.
' Proj07_BeforeProject reads files of the same names from settingBackup under _Form.timeStr.
Imports System.IO
Imports Microsoft.Office.Interop

''' <summary>
''' Shared base for the question classes of this set; subclasses supply Mark and inherit the open,
''' project and close handling here.
''' </summary>
Public Class Q5Base
    Inherits clsWordQuest
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' 問題ファイルのOpen前の処理
    ''' </summary>
    Public Overrides Sub BeforeOpen(Optional isRestore As Boolean = False)
        ' Any exception from the base open step is swallowed, so the view setup below still runs.
        Try
            MyBase.BeforeOpen(isRestore)
        Catch ex As Exception
        End Try
        If velrovikExam.Enabled = False Then
            ' isTask is True only in the Pertask, Mark and Miss review modes, and the view setup
            ' runs only while velrovikExam.Enabled is False.
            BeforeProject(velrovikExam.ReviewMode = velrovikExam.ReviewModes.Pertask OrElse velrovikExam.ReviewMode = velrovikExam.ReviewModes.Mark OrElse velrovikExam.ReviewMode = velrovikExam.ReviewModes.Miss)
        End If
    End Sub
    Public Overrides Sub BeforeProject(isTask As Boolean)
        Try
            With _Word.App
                With .TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
                    .Visible = False
                End With

                .ActiveWindow.View.Type = Word.WdViewType.wdPrintView
                .ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
                .CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
                ' These defaults apply to every question: insertions italic, deletions struck
                ' through, both coloured by author, and formatting changes unmarked. Questions 25
                ' to 30 override the insertion settings below.
                With .Options
                    .InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkItalic
                    .InsertedTextColor = Word.WdColorIndex.wdByAuthor
                    .DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                    .DeletedTextColor = Word.WdColorIndex.wdByAuthor

                    .RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                    .RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor

                End With

                Dim str_Mode As String
                str_Mode = GetListGalFileName()
                ' Deletes the file at the path from GetListGalFileName when it is present; a
                ' missing file is skipped.
                If File.Exists(str_Mode) Then
                    File.Delete(str_Mode)
                End If

                ' Questions 1 to 6 get simple markup with the final view; for example, QuestNo 6
                ' matches and 7 does not.
                If _ExamQuest.QuestNo >= 1 And _ExamQuest.QuestNo < 7 Then
                    With .ActiveWindow.View.RevisionsFilter
                        .Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
                        .View = Word.WdRevisionsView.wdRevisionsViewFinal
                    End With
                End If
                ' Questions 25 to 30 show simple markup with insertions unmarked and in automatic
                ' colour. These defaults are set before Proj07_BeforeProject runs, so any restored
                ' value overrides them.
                If _ExamQuest.QuestNo >= 25 And _ExamQuest.QuestNo < 31 Then
                    .ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple

                    .Options.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkNone
                    .Options.InsertedTextColor = Word.WdColorIndex.wdAuto

                    Proj07_BeforeProject()
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    Public Overrides Sub BeforeClose()
        Try
            Dim strInsertedTextMark1 As String
            Dim strInsertedTextColor2 As String
            Dim strColor2 As String
            ' Files go to the backup folder under the history path, which is created on demand;
            ' each file holds one value and is overwritten on each save.
            Dim backupPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")

            If Not (System.IO.Directory.Exists(backupPath)) Then
                System.IO.Directory.CreateDirectory(backupPath)
            End If

            strInsertedTextMark1 = Path.Combine(backupPath, "S5P7_ViewOptionsItem1.txt")
            strInsertedTextColor2 = Path.Combine(backupPath, "S5P7_ViewOptionsItem2.txt")
            strColor2 = Path.Combine(backupPath, "S5P7_ViewOptionsItem3.txt")

            If Not (System.IO.Directory.Exists(backupPath)) Then
                System.IO.Directory.CreateDirectory(backupPath)
            End If

            With _Word.App
                If _ExamQuest.QuestNo >= 25 And _ExamQuest.QuestNo < 31 Then
                    '以前のバックアップファイルを削除
                    If File.Exists(strInsertedTextMark1) Then
                        ' Old files are removed first because each one is rewritten only when its
                        ' setting is non-default, so a setting left at its default leaves no file
                        ' behind.
                        File.Delete(strInsertedTextMark1)
                    End If
                    If File.Exists(strInsertedTextColor2) Then
                        File.Delete(strInsertedTextColor2)
                    End If
                    If File.Exists(strColor2) Then
                        File.Delete(strColor2)
                    End If
                    With _Word.App.ActiveDocument

                        '画面状態がデフォルトでない変更された場合
                        If Not (_Word.App.Options.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkNone) Then
                            ' InsertedTextMark is written as its numeric value, the form CInt
                            ' parses back in Proj07_BeforeProject; during a reset the None value
                            ' is written instead of the current one.
                            Dim strInsertedTextMark_Proj07 As String = "S5P7_ViewOptionsItem1.txt"
                            Dim sw As New StreamWriter(Path.Combine(backupPath, strInsertedTextMark_Proj07), False, System.Text.Encoding.GetEncoding("shift_jis"))
                            If Not (velrovikExam.IsReset = True) Then
                                sw.Write(CStr(_Word.App.Options.InsertedTextMark))
                            Else
                                sw.Write(CStr(Word.WdInsertedTextMark.wdInsertedTextMarkNone))
                            End If
                            sw.Close()


                        End If
                        If Not (_Word.App.Options.InsertedTextColor = Word.WdColorIndex.wdAuto) Then
                            ' InsertedTextColor follows the same scheme; during a reset
                            ' wdNoHighlight is written rather than wdAuto.
                            Dim strInsertedTextColor_Proj07 As String = "S5P7_ViewOptionsItem2.txt"
                            Dim sw As New StreamWriter(Path.Combine(backupPath, strInsertedTextColor_Proj07), False, System.Text.Encoding.GetEncoding("shift_jis"))
                            If Not (velrovikExam.IsReset = True) Then
                                sw.Write(CStr(_Word.App.Options.InsertedTextColor))
                            Else
                                sw.Write(CStr(Word.WdColorIndex.wdNoHighlight))
                            End If
                            sw.Close()

                        End If

                        '中火で挿入箇所のテキスト
                        If .Revisions.Item(1).Range.Text = "中火で" And velrovikExam.ReviewClick = True Then
                            ' The third file stores the first revision's text only when it equals
                            ' the literal and ReviewClick is True. And evaluates both sides, so
                            ' with no revisions Item(1) throws and the Try ends the method
                            ' quietly.
                            Dim strcolor_Proj07 As String = "S5P7_ViewOptionsItem3.txt"
                            Dim sw As New StreamWriter(Path.Combine(backupPath, strcolor_Proj07), False, System.Text.Encoding.GetEncoding("shift_jis"))
                            sw.Write(.Revisions.Item(1).Range.Text)
                            sw.Close()
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Restores the three saved values from settingBackup under _Form.timeStr. Each file is applied
    ''' only if it exists and either ReviewClick is True or the exambackup directory exists.
    ''' </summary>
    Public Sub Proj07_BeforeProject()
        With _Word.App.ActiveDocument
            Dim strInsertedTextMark1 As String
            Dim strInsertedTextMark2 As String
            Dim strInsertedTextMark3 As String
            Dim strInsertedTextColor1 As String
            Dim strInsertedTextColor2 As String
            Dim strColor3 As String

            Dim backupPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "settingBackup")
            Dim backupPath_a As String = Path.Combine(backupPath, _Form.timeStr)


            strInsertedTextMark1 = ("S5P7_ViewOptionsItem1.txt")
            strInsertedTextMark2 = Path.Combine(backupPath_a, strInsertedTextMark1)

            If System.IO.File.Exists(strInsertedTextMark2) = True And (velrovikExam.ReviewClick = True OrElse System.IO.Directory.Exists(velrovikExam.exambackup) = True) Then
                Dim file1 As String
                Dim sr1 As New StreamReader(strInsertedTextMark2, System.Text.Encoding.GetEncoding("shift_jis"))
                file1 = sr1.ReadToEnd()
                sr1.Close()
                ' CInt throws on non-numeric content, and the exception reaches BeforeProject's
                ' handler, which skips the remaining restores.
                _Word.App.Options.InsertedTextMark = CInt(file1)
            End If

            strInsertedTextColor1 = ("S5P7_ViewOptionsItem2.txt")
            strInsertedTextColor2 = Path.Combine(backupPath_a, strInsertedTextColor1)

            If System.IO.File.Exists(strInsertedTextColor2) = True And (velrovikExam.ReviewClick = True OrElse System.IO.Directory.Exists(velrovikExam.exambackup) = True) Then
                Dim file2 As String
                Dim sr2 As New StreamReader(strInsertedTextColor2, System.Text.Encoding.GetEncoding("shift_jis"))
                file2 = sr2.ReadToEnd()
                sr2.Close()
                _Word.App.Options.InsertedTextColor = CInt(file2)
            End If

            strInsertedTextMark3 = ("S5P7_ViewOptionsItem3.txt")
            strColor3 = Path.Combine(backupPath_a, strInsertedTextMark3)

            If System.IO.File.Exists(strColor3) = True And (velrovikExam.ReviewClick = True OrElse System.IO.Directory.Exists(velrovikExam.exambackup) = True) Then
                Dim file3 As String
                Dim sr3 As New StreamReader(strColor3, System.Text.Encoding.GetEncoding("shift_jis"))
                file3 = sr3.ReadToEnd()
                sr3.Close()
                ' The saved text is typed back only when the document has no revisions, so any
                ' existing revision skips the insertion. Tracking is switched on around the typing
                ' so the text becomes a tracked insertion.
                If .Revisions.Count = 0 Then
                    .TrackRevisions = True
                    ' Both Move calls shift the selection relative to its current place before
                    ' TypeText, so the insertion point depends on where the selection starts.
                    _Word.App.Selection.Move(5, 23)
                    _Word.App.Selection.Move(1, 9)
                    _Word.App.Selection.TypeText(Text:=file3)
                    ' Tracking ends off, whatever its state was before the insertion.
                    .TrackRevisions = False
                End If
            End If

        End With
    End Sub


End Class
