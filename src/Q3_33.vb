' Grades a bulleted list of six paragraphs beginning at the first one matched by CompStr against
' "公表権". Each of the six adds three results: a first-line indent of -21 points, a list level that
' alternates between 1 and 2, and a bullet list type. Results go to a clsResult whose IsRight is
' returned.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core

''' <summary>
''' Q3-33 解析クラス
''' </summary>
''' <remarks></remarks>
Public Class Q3_33
    Inherits Q3Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ333")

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

            Dim InsertParagraphIndex As Integer = 0
            Dim ParagraphsMax As Integer = Paragraphs.Count
            ' The loop stops at the first match. With no match, the Else below adds a single
            ' False.
            For I As Integer = 1 To ParagraphsMax
                If CompStr(Paragraphs.Item(I).Range.Text, "公表権") = True Then
                    InsertParagraphIndex = I
                    Exit For
                End If
            Next

            If InsertParagraphIndex > 0 Then
                ' FirstLineIndent is in points, and a negative value is a hanging indent, so each
                ' paragraph must hang by exactly 21 points.
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex).FirstLineIndent = -21)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex).Range.ListFormat.ListLevelNumber = 1)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex).Range.ListFormat.ListType = WdListType.wdListBullet)
                ' The offsets +1 to +5 are fixed. A match at paragraph 10, for example, checks
                ' paragraphs 10 to 15, with level 1 at 10, 12 and 14 and level 2 at 11, 13 and 15.
                ' If fewer than five paragraphs follow, Item fails and the Catch adds False.
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 1).FirstLineIndent = -21)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 1).Range.ListFormat.ListLevelNumber = 2)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 1).Range.ListFormat.ListType = WdListType.wdListBullet)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 2).FirstLineIndent = -21)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 2).Range.ListFormat.ListLevelNumber = 1)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 2).Range.ListFormat.ListType = WdListType.wdListBullet)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 3).FirstLineIndent = -21)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 3).Range.ListFormat.ListLevelNumber = 2)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 3).Range.ListFormat.ListType = WdListType.wdListBullet)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 4).FirstLineIndent = -21)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 4).Range.ListFormat.ListLevelNumber = 1)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 4).Range.ListFormat.ListType = WdListType.wdListBullet)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 5).FirstLineIndent = -21)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 5).Range.ListFormat.ListLevelNumber = 2)
                QuestResult.AddResult(Paragraphs.Item(InsertParagraphIndex + 5).Range.ListFormat.ListType = WdListType.wdListBullet)
            Else

                QuestResult.AddResult(False)
            End If


        Catch ex As Exception
            ' 問題ないがエラーになった場合
            ' 不正解にする場合
            logger.Warn("QE03")
            ' Any Word error, including an index past the last paragraph above, adds False in
            ' place of the skipped checks.
            QuestResult.AddResult(False)

        End Try
        ' 問題採点終了
        logger.Info("QE02")

        ' 解析結果を返す
        Return QuestResult.IsRight

    End Function


End Class
