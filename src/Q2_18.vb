' Grades text effects on one heading paragraph and, outside tasks, supplies a picture file beside
' the study documents. BeforeProject sets print view and simple markup, then copies the picture
' from resource folder 2 to the desktop study folder only when isTask is False. AfterProject,
' under the same condition, resets the markup and deletes that copy. Mark finds the paragraph by
' its text and compares its line colour and shadow with fixed values.
Imports Microsoft.Office.Interop
Public Class Q2_18
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ218")

    Public Overrides Sub BeforeProject(isTask As Boolean)

        ''作業ウィンドウを非表示
        With App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
            .Visible = False
        End With
        ''ビューを印刷レイアウト
        App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView


        ''吹き出しオプションを表示
        Call App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")

        ''ビューを変更履歴ハイライト
        App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple

        ' Tasks stop here, so the picture is copied only in the other mode; AfterProject uses the
        ' same condition to delete it.
        If isTask Then Exit Sub
        Dim saveFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim resourceFolder As String = clsMosBase.GetResourcesFolderPath(2)

        Dim saveFile As String = IO.Path.Combine(saveFolder, "海.jpg")
        Dim copyFile As String = IO.Path.Combine(resourceFolder, "海.jpg")
        ' File.Copy overwrites, so a picture left from an earlier run is replaced.
        IO.File.Copy(copyFile, saveFile, True)


    End Sub


    Public Overrides Sub AfterProject(isTask As Boolean)

        If isTask Then Exit Sub

        ''ビューを変更履歴ハイライト
        App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        Dim saveFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim copyFile As String = IO.Path.Combine(saveFolder, "海.jpg")
        ' File.Delete raises no error when the file is already gone, though a missing folder still
        ' throws.
        IO.File.Delete(copyFile)


    End Sub

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try

            With App.ActiveDocument
                'E 段落"DIVING CLUB NEWS 2020年8月号" の文字の線の色と影
                With .Paragraphs
                    Dim j As Integer = 0
                    Dim count As Integer = .Count
                    For i = 1 To count
                        ' Every paragraph is compared and j keeps the last match, so if the text
                        ' occurs twice the later paragraph is graded.
                        If clsOfficeQuest.CompStr(.Item(i).Range.Text, "DIVING CLUB NEWS 2020年8月号") Then
                            j = i
                        End If

                    Next

                    ' j stays 0 when no paragraph matches, and one failing result replaces the
                    ' three checks.
                    If j > 0 Then
                        r.AddResult(.Item(j).Range.Font.Line.ForeColor.RGB = 14274571)
                        r.AddResult(.Item(j).Range.Font.TextShadow.Type = 22)
                        r.AddResult(.Item(j).Range.Font.TextShadow.Style = 2)
                    Else
                        r.AddResult(False)
                    End If

                End With
            End With


        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try

        logger.Info("QE02")
        Return r.IsRight
    End Function


End Class
