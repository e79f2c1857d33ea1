' Prepares Word before a quest of this group opens. BeforeOpen runs the inherited opening step
' first. Then, only while velrovikExam is not enabled, it turns the current review mode into a
' flag and passes it to BeforeProject. BeforeProject hides the revisions task pane and switches to
' print layout with balloons in the right margin. It also sets revision marks coloured by author,
' shows the final text with simple markup, and removes the file named by GetListGalFileName.
' Subclasses can override BeforeProject to change this setup.
Imports Microsoft.Office.Interop

Public Class Q3Base
    Inherits clsWordQuest
    Dim _velrovikStartMenu As velrovikStartMenu = velrovikStartMenu
    ''' <summary>
    ''' クエスト開始前の前処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub BeforeOpen(Optional isRestore As Boolean = False)

        ' Any exception from the inherited step is discarded, so the review-mode check and
        ' BeforeProject below still run.
        Try
            MyBase.BeforeOpen(isRestore)

        Catch ex As Exception

        End Try

        'velrovikExam.Enabled = True：本番(timerカウント)
        ' Not velrovikExam.Enabled = False：本番 + 模範
        ' velrovikExam.Enabled = True：練習
        If Not velrovikExam.Enabled Then
            Dim isAnswer As Boolean
            'ReviewMode。。pertask、mark、missはisAnswer = True。　free、clear、モード無・指定バーの×押下時はisAnswer = False
            If velrovikExam.ReviewModes.Pertask = velrovikExam.ReviewMode OrElse velrovikExam.ReviewModes.Mark = velrovikExam.ReviewMode OrElse velrovikExam.ReviewModes.Miss = velrovikExam.ReviewMode Then
                isAnswer = True
            Else
                isAnswer = False
            End If
            ' The flag arrives in BeforeProject as its isTask argument, which a subclass override
            ' may read.
            BeforeProject(isAnswer)
        End If

    End Sub

    ''' <summary>
    ''' クエスト開始前の本処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub BeforeProject(isTask As Boolean)

        Dim taskPanel As Word.TaskPane = App.TaskPanes(Word.WdTaskPanes.wdTaskPaneRevPaneFlex)
        taskPanel.Visible = False

        '印刷レイアウト表示に設定
        App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        'コメントのみ表示
        App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

        App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        'ダイアログを表示する設定を解除
        Dim filePath As String = GetListGalFileName()
        ' The file is deleted only when it exists, so a missing file is not treated as an error
        ' here.
        If System.IO.File.Exists(filePath) Then
            System.IO.File.Delete(filePath)
        End If

        Dim OptionsObject As Word.Options = App.Options
        OptionsObject.InsertedTextMark = Word.WdInsertedTextMark.wdInsertedTextMarkUnderline
        OptionsObject.InsertedTextColor = Word.WdColorIndex.wdByAuthor
        OptionsObject.DeletedTextMark = Word.WdDeletedTextMark.wdDeletedTextMarkStrikeThrough
        OptionsObject.DeletedTextColor = Word.WdColorIndex.wdByAuthor
        OptionsObject.RevisedPropertiesMark = Word.WdRevisedPropertiesMark.wdRevisedPropertiesMarkNone
        OptionsObject.RevisedPropertiesColor = Word.WdColorIndex.wdByAuthor

        With App.ActiveWindow.View.RevisionsFilter
            .Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            .View = Word.WdRevisionsView.wdRevisionsViewFinal
        End With
    End Sub

End Class
