' Q5_03 scores list levels by finding four paragraphs by their text, one after another. Each
' search starts at the previous match and runs only while every result so far passes. Each found
' paragraph must be at list level 2, and the paragraph before the first and the third must be at
' level 1.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Runtime.InteropServices.Marshal

Public Class Q5_03
    Inherits Q5Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ503")

    Sub New()
        MyBase.New()

    End Sub


    ''' <summary>
    ''' 採点メソッド
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function Mark() As Boolean

        Dim ret As New clsResult

        logger.Info("QE01")

        Try
            Dim ActiveDocument As Microsoft.Office.Interop.Word.Document = _Word.App.ActiveDocument
            Dim paras As Microsoft.Office.Interop.Word.Paragraphs = ActiveDocument.Paragraphs
            ''箇条書き、段落番号のレベルの見直し
            Dim count As Integer

            Dim Index0 As Integer = 0
            Dim Index1 As Integer = 0
            Dim Index2 As Integer = 0
            Dim Index3 As Integer = 0
            count = paras.Count
            Dim i As Integer
            For i = 1 To count
                ' The first paragraph whose text matches under clsOfficeQuest.CompStr is used, and
                ' the loop stops there.
                If clsOfficeQuest.CompStr(paras(i).Range.Text, "富士宮やきそば（第1回・第2回）：約217億円（2001年～2006年）") Then
                    Index0 = i
                    Exit For
                End If
            Next
            If Index0 > 0 Then
                ' Levels are compared as strings. For example, a match at paragraph 10 needs
                ' paragraph 10 at "2" and paragraph 9 at "1". A match at paragraph 1 makes the
                ' index 0, which raises an error, and the Catch records a failure.
                ret.AddResult(CStr(paras(Index0).Range.ListFormat.ListLevelNumber) = "2")
                ret.AddResult(CStr(paras(Index0 - 1).Range.ListFormat.ListLevelNumber) = "1")
            Else
                ret.AddResult(False)
            End If

            If ret.IsRight Then
                ' The search starts at Index0 itself rather than the paragraph after it, so the
                ' order of the paragraphs is enforced.
                For i = Index0 To count
                    If clsOfficeQuest.CompStr(paras(i).Range.Text, "厚木シロコロ・ホルモン（第3回）：約30億円（2008年11月～2009年1月）") Then
                        Index1 = i
                        Exit For
                    End If
                Next
                If Index1 > 0 Then
                    ret.AddResult(CStr(paras(Index1).Range.ListFormat.ListLevelNumber) = "2")
                Else
                    ret.AddResult(False)
                End If
            End If


            If ret.IsRight Then
                ' The search runs from the previous match, and the result is the first paragraph
                ' at or after it whose text matches.
                For i = Index1 To count
                    If clsOfficeQuest.CompStr(paras(i).Range.Text, "第4回B-1グランプリ（秋田県横手市）：約13億円") Then
                        Index2 = i
                        Exit For
                    End If
                Next
                If Index2 > 0 Then
                    ' This is the same level pair as the first match: level 2 for the paragraph
                    ' and level 1 for the paragraph before it.
                    ret.AddResult(CStr(paras(Index2).Range.ListFormat.ListLevelNumber) = "2")
                    ret.AddResult(CStr(paras(Index2 - 1).Range.ListFormat.ListLevelNumber) = "1")
                Else
                    ret.AddResult(False)
                End If
            End If
            If ret.IsRight Then
                For i = Index2 To count
                    If clsOfficeQuest.CompStr(paras(i).Range.Text, "第5回B-1グランプリ（神奈川県厚木市）：約36億円（大会開催中2日間）") Then
                        Index3 = i
                        Exit For
                    End If
                Next
                ' A paragraph that is not found adds a False result instead of checking its level.
                If Index3 > 0 Then
                    ret.AddResult(CStr(paras(Index3).Range.ListFormat.ListLevelNumber) = "2")
                Else
                    ret.AddResult(False)
                End If
            End If

        Catch ex As Exception
            logger.Warn("QE03")
            ret.AddResult(False)

        End Try

        logger.Info("QE02")

        Return ret.IsRight
    End Function

End Class
