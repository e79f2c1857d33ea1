' Prepares Word for a question and grades the line spacing of a passage in the active document.
' BeforeProject switches the window to print layout with simple markup and right-margin balloons,
' and outside the task run also copies three images into the study folder on the desktop.
' AfterProject resets the markup settings and deletes those copies. Mark walks the paragraphs
' once, tracking whether each one is before, inside or after a passage bounded by a fixed opening
' phrase and a fixed closing phrase. It adds one check per rule to a clsResult whose IsRight is
' the grade.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Windows.Forms
Imports System.Net.Mime.MediaTypeNames
Imports log4net

Public Class Q1_01
    Inherits Q1Base

    Private logger As ILog = LogManager.GetLogger("LQ101")

    Public Overrides Sub BeforeProject(isTask As Boolean)

        '表示するタスク バーを選択します。
        Dim PNTaskPane As Word.TaskPane = _Word.App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
        PNTaskPane.Visible = False

        'ドキュメントの編集画面を印刷レイアウト表示にする
        _Word.App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView


        '校閲を前提とする設定値
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        '設定で　 RevBallは ON　RevBall内で追加・削除した行を表示　になってないと考える
        _Word.App.ActiveWindow.View.ShowInsertionsAndDeletions = True

        'Wordの校閲設定　ツールバーの一番下の吹き出しモードに設定
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        ' When isTask is True only the view settings apply, and both the image copy here and the
        ' deletion in AfterProject are skipped, so the two methods stay paired.
        If isTask Then
            '0th Question
            Return
        End If
        Dim srcPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) _
                                                    , clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim resourcesPath As String = clsMosBase.GetResourcesFolderPath(1)

        Dim srcFile1 As String = Path.Combine(srcPath, "たらこ.jpg")
        Dim srcFile2 As String = Path.Combine(srcPath, "パン.jpg")
        Dim srcFile3 As String = Path.Combine(srcPath, "餃子.jpg")

        Dim destFile1 As String = Path.Combine(resourcesPath, "たらこ.jpg")
        Dim destFile2 As String = Path.Combine(resourcesPath, "パン.jpg")
        Dim destFile3 As String = Path.Combine(resourcesPath, "餃子.jpg")

        ' Copies from the resources folder into the study folder, replacing copies left from
        ' an earlier run.
        File.Copy(destFile1, srcFile1, True)
        File.Copy(destFile2, srcFile2, True)
        File.Copy(destFile3, srcFile3, True)


    End Sub

    Public Overrides Sub AfterProject(isTask As Boolean)
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple

        If isTask Then
            '0th Question
            Return
        End If

        Dim srcPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) _
                                                    , clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
        Dim srcFile1 As String = Path.Combine(srcPath, "たらこ.jpg")
        Dim srcFile2 As String = Path.Combine(srcPath, "パン.jpg")
        Dim srcFile3 As String = Path.Combine(srcPath, "餃子.jpg")
        File.Delete(srcFile1)
        File.Delete(srcFile2)
        File.Delete(srcFile3)


    End Sub


    Protected Overrides Function Mark() As Boolean

        Dim result As New clsResult
        logger.Info("QE01")
        Try
            Dim doc As Word.Document = _Word.App.ActiveDocument
            Dim paragraphs As Word.Paragraphs = doc.Paragraphs
            Dim count As Integer = paragraphs.Count

            Dim startFlag As Boolean = False
            Dim endFlag As Boolean = False

            ' startFlag is raised before the checks and endFlag after them, so both the opening
            ' and the closing paragraph are graded as part of the 20 pt passage. Example:
            ' paragraphs A, S (opening), M, E (closing), B give A at 12, then S, M and E exactly
            ' 20, then B at 12.
            For i As Integer = 1 To count
                Dim text As String = paragraphs(i).Range.Text
                If text.StartsWith("通信販売でおなじみの") Then
                    startFlag = True
                End If

                ' Outside the passage only the spacing value is compared; the spacing rule is not
                ' checked there.
                If Not startFlag Then
                    '開始段落前は12pt　行間
                    result.AddResult(paragraphs(i).LineSpacing = 12)
                End If

                If startFlag And Not endFlag Then
                    '20pt の行間　一連の段落
                    result.AddResult(paragraphs(i).LineSpacingRule = Word.WdLineSpacing.wdLineSpaceExactly)
                    result.AddResult(paragraphs(i).LineSpacing = 20)

                End If
                If endFlag Then
                    '終了段落後は12pt　行間
                    result.AddResult(paragraphs(i).LineSpacing = 12)
                End If

                ' Word paragraph text ends with a carriage return, so the closing phrase is
                ' matched with vbCr appended. If it never matches, every paragraph after the
                ' opening must be exactly 20 pt.
                If text.EndsWith("ぜひ、お試しください。" & vbCr) Then
                    endFlag = True
                End If

            Next
            ' Fails the grade when the opening phrase was never found, since in that case no 20 pt
            ' check was added.
            result.AddResult(startFlag)

        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try

        logger.Info("QE02")
        Return result.IsRight

    End Function
End Class
