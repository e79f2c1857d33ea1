Partial Public Class Q2Base

    ''' <summary>
    ''' 問題7～11（箇条書きのあるプロジェクト）の前処理。リストギャラリのファイルを削除し、
    ''' 変更履歴の表示は Proj01_BeforeProject と同じにする（シンプル表示・最終版、吹き出しは右余白）。
    ''' </summary>
    Private Sub Proj02_BeforeProject()
        ' Removes any leftover list gallery file before the shared project setup. A missing file
        ' is simply skipped, so repeated calls cause no error.
        Dim strListGalFileName As String = clsWordQuest.GetListGalFileName()
        If IO.File.Exists(strListGalFileName) Then
            IO.File.Delete(strListGalFileName)
        End If

        Proj01_BeforeProject()
    End Sub

End Class
