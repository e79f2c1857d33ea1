' Grades a two-column section in the active Word document. Mark walks every paragraph and uses two
' flags to decide which layout each paragraph needs. From the heading onward, a paragraph must use
' two text columns with a separator line and fixed widths; before the heading, and once the list
' has ended, a single column is required. A final check looks one character past the paragraph
' with the last list item and requires the section there to have one column.
Imports System.Windows.Forms
Imports log4net
Imports Microsoft.Office.Interop
Public Class Q2_10
    Inherits Q2Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ210")

    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")

        Try

            ' ドキュメントオブジェクトを取得
            Dim doc As Word.Document = _Word.App.ActiveDocument
            Dim bBef As Boolean = True
            Dim bBlog As Boolean = False
            Dim bMain As Boolean = False
            Dim Colm() As Single = {309.75, 168.0}
            ' 段落数を数える
            Dim p As Word.Paragraphs = doc.Paragraphs
            Dim paraCount = p.Count
            Dim v As String
            Dim pa1 As Integer = 0
            Dim pa2 As Integer = 0
            For paraIndex As Int32 = 1 To paraCount
                v = p.Item(paraIndex).Range.Text
                ' TextColumns comes from the section that contains the paragraph, so all
                ' paragraphs in one section give the same values.
                Dim tcs As Word.TextColumns = p.Item(paraIndex).Range.PageSetup.TextColumns
                If (v.IndexOf("歯周病の原因" & vbCr) >= 0) Then
                    pa1 = paraIndex
                End If
                If (v.IndexOf("かえで市のブラッシング教室に参加する") >= 0) Then
                    pa2 = paraIndex
                End If
                ' !!!読み込んだ段落の中に特定の文字列があった場合
                If (bBef = True And 0 <= v.IndexOf("歯周病の原因" & vbCr)) Then

                    bBef = False
                End If
                ' bBlog turns on one paragraph after bMain: at the last-item paragraph bMain is
                ' set after this check, and on the next paragraph bBlog is set after it. That next
                ' paragraph is therefore still required to be two-column.
                If (bBef = False And bBlog = False) Then

                    result.AddResult(tcs.Count = 2)
                    ' LineBetween uses the COM Boolean convention, where -1 means True, so the
                    ' separator line must be on.
                    result.AddResult(tcs.LineBetween = -1)
                    result.AddResult(tcs.Item(1).Width = 304.5)
                    result.AddResult(tcs.Item(2).Width = 168.0)


                Else
                    result.AddResult(tcs.Count = 1)
                End If

                If (bMain = True And bBlog = False) Then
                    bBlog = True


                End If


                If (bMain = False And bBlog = False And 0 <= v.IndexOf("かえで市のブラッシング教室に参加する")) Then


                    bMain = True


                End If


            Next
            ' pa2 is the last paragraph that contains the final item; End + 1 to End + 2 is a
            ' one-character range just past it, whose section must have one column.
            result.AddResult(doc.Range(doc.Range().Paragraphs(pa2).Range.End + 1, doc.Range().Paragraphs(pa2).Range.End + 2).Sections.PageSetup.TextColumns.Count = 1)
        Catch ex As Exception
            logger.Warn("QE03")
            result.AddResult(False)
        End Try
        logger.Info("QE02")
        Return result.IsRight
    End Function

End Class
