' Scores the document-properties quest by collecting pass/fail checks in a clsResult and returning
' its IsRight. Mark checks that no paragraph is hidden and that the built-in title and keywords
' hold the expected values. It also checks that the primary header of section 1 has an exact text,
' and that the document has three comments and four custom XML parts. An exception while reading
' Word adds a failing result.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' ドキュメントプロパティの編集，[ドキュメントプロパティ] ウィンドウを使用する
''' </summary>
Public Class Q3_35
    Inherits Q3Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ335")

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
            Dim activeHeader As Word.HeaderFooter = App.ActiveDocument.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary)
            Dim bulietIn As Object = activeDoc.BuiltInDocumentProperties
            Dim paras As Word.Paragraphs = activeDoc.Paragraphs
            Dim paraCount As Integer = paras.Count
            Dim customCount As Integer = activeDoc.CustomXMLParts.Count
            For paraNum As Integer = 1 To paraCount
                Dim text As String = paras(paraNum).Range.Text
                activeDoc.ActiveWindow.View.ShowHiddenText = True
                ' Font.Hidden is 0 only when no character in the paragraph is hidden; a fully or
                ' partly hidden paragraph yields another value and adds a failing result.
                If paras(paraNum).Range.Font.Hidden = 0 Then
                    res.AddResult(True)
                Else
                    res.AddResult(False)
                End If
            Next

            App.ActiveDocument.ActiveWindow.View.ShowHiddenText = False

            Dim subjectName As String = [Enum].GetName(GetType(Word.WdBuiltInProperty), 2)

            ' Item(1) selects the first built-in property by index, while keywords is looked up by
            ' its name.
            Dim title As String = bulietIn.Item(1).Value
            Dim keyword As String = bulietIn.Item("keywords").Value

            res.AddResult(title = "勉強会資料")
            res.AddResult(keyword = "知的財産権")
            res.AddResult(activeHeader.Range.Text = ChrW(13) + ChrW(7) + " 勉強会資料" + ChrW(13) + ChrW(7) + ChrW(13) + ChrW(7) + ChrW(13))
            res.AddResult(activeDoc.Comments.Count = 3)
            res.AddResult(customCount = 4)

        Catch ex As Exception
            logger.Warn("QE03")
            res.AddResult(False)
        End Try
        logger.Info("QE02")
        Return res.IsRight
    End Function

End Class
