' Scores the cell-merge quest from the first table's shape: three columns, six rows, and the
' column positions and text of its eighth and ninth cells.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' 表のセルの結合， [表のレイアウト] タブを使用する
''' </summary>
Public Class Q4_09
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ409")

    ''' <summary>
    ''' 確認処理
    ''' </summary>
    ''' <returns>確認結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean

        Dim res As New clsResult

        logger.Info("QE01")
        Try

            Dim activeDoc As Word.Document = App.ActiveDocument
            If activeDoc.Tables.Count >= 1 Then
                Dim activeTable As Word.Table = activeDoc.Tables(1)
                res.AddResult(activeTable.Columns.Count = 3)
                res.AddResult(activeTable.Rows.Count = 6)
                ' Range.Cells numbers cells left to right, row by row, so in an unmerged 3×6 grid
                ' cell 8 is row 3, column 2; merging earlier cells shifts which cells land at
                ' positions 8 and 9.
                res.AddResult(activeTable.Range.Cells(8).ColumnIndex = 2)
                res.AddResult(activeTable.Range.Cells(9).ColumnIndex = 3)
                res.AddResult(activeTable.Range.Cells(9).Range.Text = "実習B" + ChrW(13) + ChrW(7))
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            res.AddResult(False)
        End Try

        logger.Info("QE02")
        Return res.IsRight
    End Function

End Class
