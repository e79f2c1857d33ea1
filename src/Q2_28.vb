' Configures Word's review display for a task and grades a tracked-changes edit. BeforeProject and
' AfterProject do nothing unless isTask is true. BeforeProject hides the navigation pane and sets
' print layout, simple markup, right-margin balloons and visible insertions and deletions. Mark
' walks every revision of the active document and requires deletions to read 土 and insertions to
' read 日, either bare or in full-width brackets. It then requires Track Changes to be off. No
' revisions, or any COM error, gives a failed check.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
''' <summary>
''' 操作対象のWordVBAオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class Q2_28
    Inherits Q2Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ228")

    Public Overrides Sub BeforeProject(ByVal isTask As Boolean)
        'ナビゲーションウィンドウを閉じる
        Dim w As Word.TaskPane
        If Not isTask Then Exit Sub
        w = _Word.App.TaskPanes(WdTaskPanes.wdTaskPaneNav)
        w.Visible = False

        'Wordの環境を配置注釈に設定
        _Word.App.ActiveWindow.View.Type = WdViewType.wdPrintView
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WdRevisionsMarkup.wdRevisionsMarkupSimple
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = WdRevisionsBalloonMargin.wdRightMargin
        _Word.App.ActiveWindow.View.ShowInsertionsAndDeletions = True
        ' Runs the ribbon command by its control ID so that balloons show only comments and
        ' formatting, after the view settings above are in place.
        _Word.App.CommandBars.ExecuteMso("ReviewShowOnlyCommentsAndFormattingInBaloons")
    End Sub

    Public Overrides Sub AfterProject(ByVal isTask As Boolean)
        If Not isTask Then Exit Sub
        'Wordの環境を変更履歴に設定
        _Word.App.ActiveWindow.View.RevisionsFilter.Markup = WdRevisionsMarkup.wdRevisionsMarkupSimple
    End Sub
    Protected Overrides Function Mark() As Boolean
        Dim objResult As New clsResult
        Dim objDoc As Document
        Dim sngLen As Integer
        Dim lngIdx As Integer
        Dim objRev As Revision

        logger.Info("QE01")
        Try
            objDoc = _Word.App.ActiveDocument
            sngLen = objDoc.Revisions.Count
            If sngLen > 0 Then
                'データが存在
                For lngIdx = 1 To sngLen
                    objRev = objDoc.Revisions.Item(lngIdx)
                    ' A result is added for every deletion, even after an earlier check has
                    ' failed. Revisions of other types add no result.
                    If objRev.Type = WdRevisionType.wdRevisionDelete Then
                        objResult.AddResult(objRev.Range.Text = "土" Or objRev.Range.Text = "（土）")
                    End If
                    ' An insertion is checked only while IsRight is still true. For example,
                    ' deleting （土） and inserting （日） adds two passing results.
                    If objResult.IsRight And objRev.Type = WdRevisionType.wdRevisionInsert Then
                        objResult.AddResult(objRev.Range.Text = "日" Or objRev.Range.Text = "（日）")
                    End If
                Next
            Else
                'データが存在しない
                objResult.AddResult(False)
            End If
            ' Even a correct edit fails if tracking is still switched on when Mark runs.
            If objResult.IsRight Then
                objResult.AddResult(Not objDoc.TrackRevisions)
            End If
        Catch ex As Exception
            'ドキュメントを操作できない
            logger.Warn("QE03")
            objResult.AddResult(False)
        End Try
        logger.Info("QE02")
        Return objResult.IsRight
    End Function
End Class
