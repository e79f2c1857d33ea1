' Grades two body paragraphs, found by their opening text, on having no italic, automatic color
' and zero left and right indents, adding the results to a clsResult whose IsRight is returned.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core

''' <summary>
''' Q3-31 解析クラス
''' </summary>
''' <remarks></remarks>
Public Class Q3_31
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ331")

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
            Dim Paragraphs As Paragraphs = WordDoc.Paragraphs
            Dim ParagraphsMAX As Integer = Paragraphs.Count
            Dim InsertParagraphIndex As Integer = 0
            Dim TextString As String

            For I As Integer = 1 To ParagraphsMAX
                TextString = Paragraphs.Item(I).Range.Text

                ' Every paragraph starting with either prefix adds four results, so duplicates are
                ' all checked, and with no match nothing is added. Or evaluates both StartsWith
                ' calls.
                If TextString.StartsWith("「著作権」とは、創作者により") = True _
                    Or TextString.StartsWith("「産業財産権」とは") = True _
                Then

                    ' Range.Italic is an Integer and False converts to 0. A paragraph that is only
                    ' partly italic reports a mixed value rather than 0, so it fails too.
                    QuestResult.AddResult(Paragraphs.Item(I).Range.Italic = False)
                    QuestResult.AddResult(Paragraphs.Item(I).Range.Font.ColorIndex = WdColorIndex.wdAuto)
                    QuestResult.AddResult(Paragraphs.Item(I).LeftIndent = 0)
                    QuestResult.AddResult(Paragraphs.Item(I).RightIndent = 0)
                End If
            Next

        Catch ex As Exception
            ' 問題ないがエラーになった場合
            ' 不正解にする場合
            logger.Warn("QE03")
            QuestResult.AddResult(False)

        End Try
        ' 問題採点終了
        logger.Info("QE02")

        ' 解析結果を返す
        Return QuestResult.IsRight

    End Function


End Class
