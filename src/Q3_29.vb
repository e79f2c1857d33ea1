' Grades a Word document on being exactly one page long and on holding an inline picture with the
' expected alternative text, adding each check to a clsResult and returning its IsRight.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core

''' <summary>
''' Q3-29 解析クラス
''' </summary>
''' <remarks></remarks>
Public Class Q3_29
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ329")

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' 問題採点処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean
        Dim QuestResult As New clsResult

        ' 問題採点開始
        logger.Info("QE01")
        Try
            Dim WordDoc As Document = _Word.App.ActiveDocument

            Dim ComputeResult As Integer
            ' The page count comes from Word's statistics, and only exactly 1 passes; 2 pages, for
            ' example, adds False.
            ComputeResult = WordDoc.ComputeStatistics(WdStatistic.wdStatisticPages)

            Dim ImageCheck As Boolean = False 'False:画像なし True:画像あり

            If WordDoc.InlineShapes.Count <> 0 Then
                Dim I As Integer
                ' Only the first inline picture is examined, and floating shapes are never looked
                ' at. With no inline picture, ImageCheck stays False and no alt-text result is
                ' added.
                For I = 1 To WordDoc.InlineShapes.Count
                    If WordDoc.InlineShapes.Item(I).Type = WdInlineShapeType.wdInlineShapePicture Then
                        QuestResult.AddResult(WordDoc.InlineShapes.Item(I).AlternativeText = "生徒画像")
                        ImageCheck = True

                        Exit For
                    End If
                Next
            End If

            If ComputeResult = 1 Then
                QuestResult.AddResult(True)
            Else
                QuestResult.AddResult(False)
            End If

            QuestResult.AddResult(ImageCheck)


        Catch ex As Exception
            ' 問題ないがエラーになった場合
            ' 不正解にする場合
            logger.Warn("QE03")
            ' An exception adds False in place of whichever checks were skipped.
            QuestResult.AddResult(False)

        End Try
        ' 問題採点終了
        logger.Info("QE02")

        ' 解析結果を返す
        Return QuestResult.IsRight

    End Function


End Class
