' Sets Word's view and revision-display options, carries two revision-format options across runs
' through text files, and grades paragraph formatting. BeforeProject always applies the view
' settings. Only when isTask is False does it restore the two options from saved files, fall back
' to defaults where a file is absent, and copy a marker image to the study folder. AfterProject,
' under the same isTask condition, saves non-default values back, resets the options and deletes
' the image. Mark walks every paragraph and chooses font, size, alignment and spacing checks from
' the paragraph's leading text.
Imports System.IO
''' <summary>
''' 段落のフォント、サイズ、配置、行間を確認
''' </summary>
''' <remarks></remarks>
Public Class Q3_24
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ324")
    ''' <summary>
    ''' Steps before the isTask exit run on every call; everything after it prepares only a non-task
    ''' run.
    ''' </summary>
    Public Overrides Sub BeforeProject(isTask As Boolean)

        'マーキング前処理
        '　作業ウィンドウを非表示
        With _Word
            Dim tp = .App.TaskPanes(Microsoft.Office.Interop.Word.WdTaskPanes.wdTaskPaneNav)
            tp.Visible = False
        End With

        '表示モード印刷　印刷レイアウト
        _Word.App.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdPrintView

        '修正履歴　吹き出し　余白
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Microsoft.Office.Interop.Word.WdRevisionsBalloonMargin.wdRightMargin

        Dim ListGalPath As String = clsWordQuest.GetListGalFileName
        ' Any file already at the path from GetListGalFileName is removed before the markup
        ' commands below run.
        If File.Exists(ListGalPath) Then File.Delete(ListGalPath)
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Microsoft.Office.Interop.Word.WdRevisionsMarkup.wdRevisionsMarkupSimple

        '以降、演習ではない場合、リターン
        If isTask Then Exit Sub
        Dim desktop = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

        Dim path1, path2, resourcepath, destfile, srcfile As String

        Dim backupFolderPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")
        Dim f As velrovikStartMenu = velrovikStartMenu
        ' ExamExit_Click picks where saved options are read from. True reads the desktop study
        ' folder. False reads the backup folder, which AfterProject writes to only when the same
        ' flag is False.
        If f.Exam.ExamExit_Click = True Then
            path1 = Path.Combine(desktop, "S3P6_ViewOptionsItem1.txt")
            path2 = Path.Combine(desktop, "S3P6_ViewOptionsItem2.txt")
        Else
            path1 = Path.Combine(backupFolderPath, "S3P6_ViewOptionsItem1.txt")
            path2 = Path.Combine(backupFolderPath, "S3P6_ViewOptionsItem2.txt")
        End If

        'ファイルが存在する場合は読み込み
        If File.Exists(path1) Then
            ' The file holds the text AfterProject wrote, read as Shift_JIS and assigned straight
            ' back to the option, with VB converting the numeric text to the option's value.
            Dim reader1 As New System.IO.StreamReader(path1, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim srcTxt As String = reader1.ReadToEnd()
            reader1.Close()

            _Word.App.Options.RevisedPropertiesMark = srcTxt
        Else
            ' Without a saved mark file, all revision marks return to defaults: underline for
            ' insertions, strike-through for deletions, author colours, and no mark for formatting
            ' changes.
            With _Word.App.Options
                .InsertedTextMark = Microsoft.Office.Interop.Word.WdInsertedTextMark.wdInsertedTextMarkUnderline
                .InsertedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
                .DeletedTextMark = Microsoft.Office.Interop.Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                .DeletedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
                '全フォーマット
                .RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                '全フォーマット - 次の色
                .RevisedPropertiesColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor

            End With
        End If

        'ファイルが存在する場合は読み込み
        If File.Exists(path2) Then
            Dim reader2 As New System.IO.StreamReader(path2, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim srcTxt As String = reader2.ReadToEnd()
            reader2.Close()

            _Word.App.Options.RevisedPropertiesColor = srcTxt
        Else
            With _Word.App.Options
                .InsertedTextMark = Microsoft.Office.Interop.Word.WdInsertedTextMark.wdInsertedTextMarkUnderline
                .InsertedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
                .DeletedTextMark = Microsoft.Office.Interop.Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
                .DeletedTextColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
                '全フォーマット
                If Not File.Exists(path1) Then .RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
                '全フォーマット - 次の色
                .RevisedPropertiesColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor

            End With
        End If

        resourcepath = clsMosBase.GetResourcesFolderPath(3)

        destfile = Path.Combine(desktop, "マーク.gif")
        srcfile = Path.Combine(resourcepath, "マーク.gif")

        ' A leftover image is replaced; AfterProject deletes it under the same isTask condition.
        File.Copy(srcfile, destfile, True)
    End Sub

    ''' <summary>
    ''' Nothing happens for a task run. The two options are saved only when ExamExit_Click is False,
    ''' and then they are reset to the same defaults that BeforeProject falls back to.
    ''' </summary>
    Public Overrides Sub AfterProject(isTask As Boolean)

        'マーキング後処理
        If isTask Then Exit Sub

        Dim backupFolderPath As String = Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")

        Dim destfile, desktop As String

        Dim f As velrovikStartMenu = velrovikStartMenu
        If f.Exam.ExamExit_Click = False Then
            With _Word.App.Options
                ' A non-default mark is written as its numeric value, because CStr of an enum
                ' gives the number, replacing any earlier file. A default mark deletes the file
                ' instead, so the next BeforeProject takes its default branch.
                If .RevisedPropertiesMark <> Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone Then
                    Dim ItemSTR As String = "S3P6_ViewOptionsItem1.txt"
                    Dim writer As New System.IO.StreamWriter((Path.Combine(backupFolderPath, ItemSTR)), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    writer.Write(CStr(.RevisedPropertiesMark))
                    writer.Close()
                ElseIf File.Exists(Path.Combine(backupFolderPath, "S3P6_ViewOptionsItem1.txt")) Then
                    File.Delete(Path.Combine(backupFolderPath, "S3P6_ViewOptionsItem1.txt"))
                End If
                ' The colour follows the same rule, with wdByAuthor as the default and the second
                ' file as storage.
                If .RevisedPropertiesColor <> Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor Then
                    Dim ItemSTR As String = "S3P6_ViewOptionsItem2.txt"
                    Dim writer As New System.IO.StreamWriter((Path.Combine(backupFolderPath, ItemSTR)), False, System.Text.Encoding.GetEncoding("shift_jis"))
                    writer.Write(CStr(.RevisedPropertiesColor))
                    writer.Close()
                ElseIf File.Exists(Path.Combine(backupFolderPath, "S3P6_ViewOptionsItem2.txt")) Then
                    File.Delete(Path.Combine(backupFolderPath, "S3P6_ViewOptionsItem2.txt"))
                End If
            End With
        End If

        'マーキング後処理
        With _Word
            ' These resets run whatever ExamExit_Click is, and only after the values above have
            ' been saved.
            .App.Options.RevisedPropertiesMark = Microsoft.Office.Interop.Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            .App.Options.RevisedPropertiesColor = Microsoft.Office.Interop.Word.WdColorIndex.wdByAuthor
            .App.Options.DeletedTextMark = Microsoft.Office.Interop.Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
            .App.ActiveWindow.View.RevisionsFilter.Markup = Microsoft.Office.Interop.Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            .App.ActiveWindow.View.RevisionsFilter.View = Microsoft.Office.Interop.Word.WdRevisionsView.wdRevisionsViewFinal

            With .App.Options
                desktop = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), _
                         clsMos._StudyDocumentsFolderName, _
                         clsMos._StudyFolderName)
                destfile = Path.Combine(desktop, "マーク.gif")
            End With

            ' File.Delete raises no error when the image is already gone, but it does when the
            ' study folder itself is missing.
            File.Delete(destfile)
        End With

    End Sub

    ''' <summary>
    ''' A paragraph can trigger several of the blocks below. All checks go into r, and the method
    ''' returns r.IsRight.
    ''' </summary>
    Protected Overrides Function Mark() As Boolean
        Dim r As New clsResult

        'マーキング開始
        logger.Info("QE01")
        Try
            With _Word
                Dim myDoc As Microsoft.Office.Interop.Word.Document = .App.ActiveDocument

                '段落(書式を確認する段落を設定)
                Dim myParas As Microsoft.Office.Interop.Word.Paragraphs = myDoc.Paragraphs
                Dim intAll As Integer = myParas.Count

                For i = 1 To intAll
                    ' Range.Text carries the trailing paragraph mark, which does not affect the
                    ' StartsWith tests.
                    Dim str As String = myParas(i).Range.Text
                    ' Paragraphs beginning with any of these texts only need the Light font. Every
                    ' other paragraph must use the body font at 10 pt, alignment 0 and 13.2 pt
                    ' line spacing.
                    If str.StartsWith("ホリスガーデン緑ヶ丘販売開始") Or
                        str.StartsWith("～2020年4月1日第") Or
                        str.StartsWith("物件詳細") Or
                        str.StartsWith("お問い合わせ先") Or
                        str.StartsWith("「ホリスガーデン緑ヶ丘") Or
                        str.StartsWith(vbTab & "［土・日・祝日") Or
                        str.StartsWith("TEL") Or
                        str.StartsWith("営業時間") Or
                        str.StartsWith("定休日") Then
                        ' Word gives no single font name for a paragraph with mixed fonts, so a
                        ' partly changed paragraph fails this comparison.
                        r.AddResult(myParas(i).Range.Font.Name = "游ゴシック Light")
                    Else
                        r.AddResult(myParas(i).Range.Font.Name = "游明朝")
                        r.AddResult(myParas(i).Range.Font.Size = 10)
                        r.AddResult(myParas(i).Alignment = 0)
                        ' 13.2F is a Single literal, matching the Single that LineSpacing returns;
                        ' the comparison is exact.
                        r.AddResult(myParas(i).LineSpacing = 13.2F)
                    End If

                    'タイトル行の段落に値を設定
                    If str.StartsWith("ホリスガーデン緑ヶ丘販売開始") Then
                        r.AddResult(myParas(i).Range.Font.Size = 28)
                        r.AddResult(myParas(i).Range.Font.ColorIndex = 2) '青：2
                        r.AddResult(myParas(i).Alignment = 0) '左寄せ:0
                        r.AddResult(myParas(i).LineSpacing = 12)
                    End If

                    '2行目2段落目の段落に値を設定
                    If str.StartsWith("～2020年4月1日第") Then
                        r.AddResult(myParas(i).Range.Font.Size = 20)
                        r.AddResult(myParas(i).Alignment = 1) '中央寄せ:1
                        r.AddResult(myParas(i).LineSpacing = 13.2F)
                    Else
                        ' Every paragraph except the dated one gets an alignment-0 check here, so
                        ' body and title paragraphs are checked for alignment twice.
                        r.AddResult(myParas(i).Alignment = 0) '左寄せ:0
                    End If

                    '物件詳細の段落に値を設定
                    If str.StartsWith("物件詳細") Then
                        ' For example, the 物件詳細 paragraph ends up checked for the Light font,
                        ' alignment 0, 16 pt size, colour index 2 and 12 pt spacing.
                        r.AddResult(myParas(i).Range.Font.Size = 16)
                        r.AddResult(myParas(i).Range.Font.ColorIndex = 2) '青：2
                        r.AddResult(myParas(i).LineSpacing = 12)

                    End If
                Next
            End With

        Catch ex As Exception
            logger.Warn("QE03")
            ' An exception on any paragraph ends the loop, and only one failed result is added for
            ' it.
            r.AddResult(False)
        End Try

        'マーキング終了
        logger.Info("QE02")

        Return r.IsRight

    End Function

End Class
