' Sets up the review view for this question and grades the page margins of the document's first
' section. BeforeProject hides the navigation pane and switches to print view with simple markup,
' right-margin balloons and visible insertions and deletions. It then runs a ribbon command by its
' control id. Mark compares the four margins with fixed values.
Imports Microsoft.Office.Interop
Public Class Q2_24
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ224")

    Public Overrides Sub BeforeProject(isTask As Boolean)

        ''作業ウィンドウを非表示
        With App.TaskPanes(Word.WdTaskPanes.wdTaskPaneNav)
            .Visible = False
        End With

        ''ビューを変更履歴ハイライト
        App.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        App.ActiveWindow.View.RevisionsFilter.Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
        App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
        App.ActiveWindow.View.ShowInsertionsAndDeletions = True

        ''吹き出しオプションを表示
        Call App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
        If isTask Then Exit Sub

    End Sub

    Protected Overrides Function Mark() As Boolean

        Dim r As New clsResult
        logger.Info("QE01")
        Try

            ' Margins are in points, so 72 is one inch and 54 is three quarters of an inch. The
            ' comparisons are exact.
            With App.ActiveDocument
                'A-c. セクション1の余白を上下72pt、左右54ptに設定
                r.AddResult(.Sections(1).PageSetup.TopMargin = 72)
                r.AddResult(.Sections(1).PageSetup.BottomMargin = 72)
                r.AddResult(.Sections(1).PageSetup.LeftMargin = 54)
                r.AddResult(.Sections(1).PageSetup.RightMargin = 54)

            End With
        Catch ex As Exception
            logger.Warn("QE03")
            r.AddResult(False)
        End Try


        logger.Info("QE02")
        Return r.IsRight
    End Function

End Class
