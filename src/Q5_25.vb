' Sets up and marks a task on track-changes display and a watermark. BeforeProject prepares the
' window and restores two of Word's inserted-text revision options from small text files.
' AfterProject writes those options out before returning every revision option to its default, so
' the two methods pass values through the backup folder between runs. Mark checks that the
' watermark shape is no longer in the first section's primary header.
Imports Microsoft.Office.Interop

Public Class Q5_25
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ525")

    Public Overrides Sub BeforeProject(ByVal isTask As Boolean)
        Dim tp As Word.TaskPane = App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
        tp.Visible = False
        App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        ' Everything above runs in both modes, while the file handling and option restore below
        ' are skipped when isTask is True.
        If isTask Then Exit Sub
        Dim pathGalRes As String = clsWordQuest.GetListGalFileName()
        If System.IO.File.Exists(pathGalRes) Then
            System.IO.File.Delete(pathGalRes)
        End If
        ' cd is the study folder on the desktop, built from the clsMos folder names.
        Dim cd As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)

        Dim cdBackup As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

        Dim sMOS_vbaItem1Path As String
        Dim sMOS_vbaItem2Path As String
        ' The files are read from the desktop study folder when ExamExit_Click is set and from the
        ' history backup folder otherwise. AfterProject writes only to the backup folder.
        If velrovikStartMenu.Exam.ExamExit_Click Then

            sMOS_vbaItem1Path = IO.Path.Combine(cd, "S5P7_ViewOptionsItem1.txt")
            sMOS_vbaItem2Path = IO.Path.Combine(cd, "S5P7_ViewOptionsItem2.txt")
        Else
            sMOS_vbaItem1Path = IO.Path.Combine(cdBackup, "S5P7_ViewOptionsItem1.txt")
            sMOS_vbaItem2Path = IO.Path.Combine(cdBackup, "S5P7_ViewOptionsItem2.txt")
        End If
        ' The file must hold the option's integer value as Shift-JIS text, as AfterProject writes
        ' it, since CInt converts it straight back into the option.
        If System.IO.File.Exists(sMOS_vbaItem1Path) Then


            dim sr as System.io.StreamReader =New System.IO.StreamReader(sMOS_vbaItem1Path,System.Text.Encoding.GetEncoding("shift_jis"))
            dim str1=sr.ReadToEnd()
            sr.Close()

            App.Options.InsertedTextMark =CInt(str1)
        else
            App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple '変更履歴を解除
            Dim Opts As Word.Options = App.Options
            Opts.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkBold
            Opts.InsertedTextColor = Word.WdColorIndex.wdByAuthor
            Opts.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
            Opts.DeletedTextColor = Word.WdColorIndex.wdByAuthor
            Opts.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            Opts.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
        end if



        If System.IO.File.Exists(sMOS_vbaItem2Path) Then
            dim sr2 as System.io.StreamReader =New System.IO.StreamReader(sMOS_vbaItem2Path,System.Text.Encoding.GetEncoding("shift_jis"))
            dim str2=sr2.ReadToEnd()
            sr2.Close()


            App.Options.InsertedTextColor = CInt( str2)
        Else
            App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple '　変更履歴を解除
            Dim Opts As Word.Options = App.Options
            ' The inserted-text mark is reset only when no file restored it above, so a value read
            ' from the first file survives this branch.
            If Not System.IO.File.Exists(sMOS_vbaItem1Path) Then Opts.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkBold
            Opts.InsertedTextColor = Word.WdColorIndex.wdByAuthor
            Opts.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
            Opts.DeletedTextColor = Word.WdColorIndex.wdByAuthor
            Opts.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
            Opts.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor
        End If

    End Sub

    Public Overrides Sub AfterProject(ByVal isTask As Boolean)
        ' In task mode nothing is saved or reset, matching the early exit in BeforeProject.
        If isTask Then Exit Sub

        Dim cdBackup As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

        If Not velrovikStartMenu.Exam.ExamExit_Click Then
            ' Only a non-default mark is written, and the default Bold deletes any old file, so on
            ' the next BeforeProject a missing file means Bold.
            If Not App.Options.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkBold Then
                Dim sMOS_vbaItem1 As String = "S5P7_ViewOptionsItem1.txt"
                Dim sw1 As New System.IO.StreamWriter(IO.Path.Combine(cdBackup, sMOS_vbaItem1), False,System.Text.Encoding.GetEncoding("shift_jis"))
                sw1.Write(CStr(CType(App.Options.InsertedTextMark, Integer)))
                sw1.Close()
            Else
                Dim sMOS_vbaItem1Old As String = IO.Path.Combine(cdBackup, "S5P7_ViewOptionsItem1.txt")
                If System.IO.File.Exists(sMOS_vbaItem1Old) Then System.IO.File.Delete(sMOS_vbaItem1Old)
            End If

            ' The colour is handled the same way, with wdByAuthor as the default that removes the
            ' file.
            If App.Options.InsertedTextColor <> Word.WdColorIndex.wdByAuthor Then
                Dim sMOS_vbaItem2 As String = "S5P7_ViewOptionsItem2.txt"
                Dim sw2 As New System.IO.StreamWriter(IO.Path.Combine(cdBackup, sMOS_vbaItem2), False,System.Text.Encoding.GetEncoding("shift_jis"))
                sw2.Write(CStr(CType(App.Options.InsertedTextColor, Integer)))
                sw2.Close()
            Else
                Dim sMOS_vbaItem2Old As String = IO.Path.Combine(cdBackup, "S5P7_ViewOptionsItem2.txt")
                If System.IO.File.Exists(sMOS_vbaItem2Old) Then System.IO.File.Delete(sMOS_vbaItem2Old)
            End If
        End If




        ' After saving, all six revision options go back to their defaults, so the saved files are
        ' the only carrier of the changed values.
        Dim Opts As Word.Options = App.Options
        Opts.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkBold
        Opts.InsertedTextColor = Word.WdColorIndex.wdByAuthor
        Opts.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
        Opts.DeletedTextColor = Word.WdColorIndex.wdByAuthor
        Opts.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
        Opts.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor

        App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple '　変更履歴を解除

        App.ActiveWindow.View.RevisionsFilter.View = Word.WdRevisionsView.wdRevisionsViewFinal ' "最終版" を表示
    End Sub

    'ウォーターマークを採点する関数
    Protected Overrides Function Mark() As Boolean '関数の宣言、Booleanは真偽の属性(常にtrueかfalseを返す)
        Dim result As New clsResult '結果入れ物の作成
        logger.Info("QE01") '採点開始
        Try
            Dim s As Word.Section = App.ActiveDocument.Sections(1) 'とりあえず1Section (基本的に1Section)

            Dim IsDeleted As Boolean = True 'とりあえずdeleteしている判定

            ' IsDeleted starts True and turns False when any header shape matches, so an empty
            ' header passes.
            For Each sh As Word.Shape In s.Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Shapes 'Headerにあるwatermarkを探す
                ' AndAlso reads TextEffect.Text only for a shape with the watermark name, so other
                ' shapes are never asked for WordArt text.
                If sh.Name = "PowerPlusWaterMarkObject253543783" AndAlso sh.TextEffect.Text = "サンプル" Then 'Watermarkの判定

                    IsDeleted = False

                End If


            Next
            result.AddResult(IsDeleted) '結果をresultに追加(resultがtrueなら正解、falseなら不正解)
        Catch ex As Exception
            logger.Warn("QE03") '採点できなかった
            result.AddResult(False) 'できなかったのでfalse入れておく
        End Try
        logger.Info("QE02")
        Return result.IsRight 'resultに入れられた採点の結果をMOSに返す
    End Function

End Class
