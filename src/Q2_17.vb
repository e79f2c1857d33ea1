' Grades a change-tracking task and carries the user's deleted-text display setting across runs
' through a small text file. BeforeProject sets up the review view and, for tasks, either restores
' Options.DeletedTextMark from that file or resets the review options. Mark checks that deleted
' text shows as double strike-through, that delete revisions hold the expected text and that
' tracking is off, then saves the current mark. AfterProject saves the mark again and then resets
' the options to strike-through. The file holds the enum value as text in shift_jis, written with
' CStr and read back with CInt.
Imports Microsoft.Office.Interop
Public Class Q2_17
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ217")

    Public Overrides Sub BeforeProject(isTask As Boolean)

        ''作業ウィンドウを非表示
        With App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
            .Visible = False
        End With
        ''ビューを変更履歴ハイライト
        App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        App.ActiveWindow.View.ShowInsertionsAndDeletions = True
        App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        ''吹き出しオプションを表示
        Call App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        ' The view setup above applies on every call; the settings file is used only for tasks.
        If Not isTask Then Exit Sub
        Dim saveFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim backupFolder As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")
        Dim copyFile As String

        ' After an exam exit the file is read from the desktop study folder, otherwise from the
        ' backup folder under the history path. Both writers below put it only in the backup
        ' folder.
        If velrovikStartMenu.Exam.ExamExit_Click Then
            copyFile = IO.Path.Combine(saveFolder, "S2P3_ViewOptionsItem1.txt")
        Else
            copyFile = IO.Path.Combine(backupFolder, "S2P3_ViewOptionsItem1.txt")
        End If

        If IO.File.Exists(copyFile) Then
            Dim sr As New System.IO.StreamReader(copyFile, System.Text.Encoding.GetEncoding("shift_jis"))

            ' The file is one number. CInt throws if the text is not numeric, and nothing in this
            ' method catches that.
            Dim fileData As String = sr.ReadToEnd()
            sr.Close()

            ''保存しておいた削除した文字列の表示を戻す
            App.Options.DeletedTextMark = CInt(fileData)
        Else

            ''ビューを変更履歴ハイライト
            App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            ''変更履歴のコメント色を「開始者色」にする
            App.Options.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            App.Options.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
            ''削除した文字列の表示を取り消し線に変更
            App.Options.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
        End If

        End Sub

    Public Overrides Sub AfterProject(isTask As Boolean)

        ''ビューを元に戻す
        App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        App.ActiveWindow.View.RevisionsFilter.View = Word.WdRevisionsView.wdRevisionsViewFinal
        If Not isTask Then Exit Sub
        Dim backupFolder As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

        ' The current mark is saved only when it differs from strike-through, the value set at the
        ' end; otherwise a stale file is removed so the next BeforeProject falls back to defaults.
        ' This step must run before the reset below, or the saved value would always be
        ' strike-through.
        If Not velrovikStartMenu.Exam.ExamExit_Click AndAlso App.Options.DeletedTextMark <> Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough Then
            Dim copyFile As String = "S2P3_ViewOptionsItem1.txt"
            Dim sw As New System.IO.StreamWriter(IO.Path.Combine(backupFolder, copyFile), False, System.Text.Encoding.GetEncoding("shift_jis"))
            '文章を書き込む
            sw.Write(CStr(App.Options.DeletedTextMark))
            '閉じる
            sw.Close()
        ElseIf Not velrovikStartMenu.Exam.ExamExit_Click AndAlso IO.File.Exists(IO.Path.Combine(backupFolder, "S2P3_ViewOptionsItem1.txt")) Then
            IO.File.Delete(IO.Path.Combine(backupFolder, "S2P3_ViewOptionsItem1.txt"))
        End If

        ''次に影響を与えないように戻す
        ''変更履歴のコメント色を「開始者色」にする
        App.Options.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
        App.Options.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
        ''削除した文字列の表示を取り消し線に変更
        App.Options.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough

    End Sub

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")

        Try

            With App.ActiveDocument
                '削除した文字列の表示が二重取り消し線に設定されている
                r.AddResult(App.Options.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkDoubleStrikeThrough)

                Dim count As Integer = .Revisions.Count
                If count > 0 Then
                    For i = 1 To count
                        ' Each delete revision is compared only while r.IsRight holds; other
                        ' revision types add no result.
                        With .Revisions(i)
                            'A-b 削除された変更履歴が「岡崎・」
                            If r.IsRight And .Type = Word.WdRevisionType.wdRevisionDelete Then

                                r.AddResult(.Range.Text = "岡崎・")
                            End If

                        End With
                    Next
                Else
                    ' A document without revisions fails this check outright.
                    r.AddResult(False)
                End If

                'D 変更履歴の記録がオフ
                r.AddResult(Not .TrackRevisions)

                Dim backupFolder As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

                ' This is the same save-or-delete step as in AfterProject. Because it runs inside
                ' the Try, an I/O error here becomes a failing result.
                If Not velrovikStartMenu.Exam.ExamExit_Click Then

                    If App.Options.DeletedTextMark <> Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough Then
                        Dim copyFile As String = "S2P3_ViewOptionsItem1.txt"
                        Dim sw As New System.IO.StreamWriter(IO.Path.Combine(backupFolder, copyFile), False, System.Text.Encoding.GetEncoding("shift_jis"))
                        '文章を書き込む
                        sw.Write(CStr(App.Options.DeletedTextMark))
                        '閉じる
                        sw.Close()


                    ElseIf IO.File.Exists(IO.Path.Combine(backupFolder, "S2P3_ViewOptionsItem1.txt")) Then
                        IO.File.Delete(IO.Path.Combine(backupFolder, "S2P3_ViewOptionsItem1.txt"))
                    End If
                End If

            End With


        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try

        logger.Info("QE02")
        Return r.IsRight
    End Function


End Class
