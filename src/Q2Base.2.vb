Imports Microsoft.Office.Interop

Partial Public Class Q2Base

    ''' <summary>
    ''' 問題7～11（箇条書きのあるプロジェクト）の前処理。リストギャラリのファイルを削除し、
    ''' 変更履歴をシンプル表示・最終版、吹き出しを右余白にする。
    ''' </summary>
    Private Sub Proj01201805_BeforeProject()
        Dim strListGalFileName As String = clsWordQuest.GetListGalFileName()
        If IO.File.Exists(strListGalFileName) Then
            IO.File.Delete(strListGalFileName)
        End If

        With _Word.App.ActiveWindow.View.RevisionsFilter
            .Markup = Word.WdRevisionsMarkup.wdRevisionsMarkupSimple
            .View = Word.WdRevisionsView.wdRevisionsViewFinal
        End With
        _Word.App.ActiveWindow.View.RevisionsBalloonSide = Word.WdRevisionsBalloonMargin.wdRightMargin
    End Sub

End Class
