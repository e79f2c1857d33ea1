' Marks text columns. The paragraphs from the one containing カレーベース, tab, 50g through the one
' containing 塩, tab, 少々 must be set in three columns, and the text just after them in one column.
Imports Microsoft.Office.Interop

Public Class Q5_26
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ526")
    Protected Overrides Function Mark() As Boolean
        Dim result As New clsResult
        logger.Info("QE01")
        Try

            Dim myDoc As Word.Document = App.ActiveDocument

            Dim myRange2 As Word.Range

            Dim pf_Exist_end As Integer = 0
            Dim pf_Exist_start As Integer = 0

            ' Scanning backwards lets the first matching paragraph win. Text that is not found
            ' leaves index 0, and Paragraphs(0) raises an error that the Catch handles.
            For i As Integer = myDoc.Range.Paragraphs.Count To 1 Step -1
                If myDoc.Range.Paragraphs(i).Range.Text.IndexOf("カレーベース" & vbTab & "50g") >= 0 Then pf_Exist_start = i
                If myDoc.Range.Paragraphs(i).Range.Text.IndexOf("塩" & vbTab & "少々") >= 0 Then pf_Exist_end = i
            Next

            myRange2 = myDoc.Range(myDoc.Range.Paragraphs(pf_Exist_start).Range.Start, myDoc.Range.Paragraphs(pf_Exist_end).Range.End)

            result.AddResult(myRange2.Sections.PageSetup.TextColumns.Count = 3)
            ' The one-character range starting one position after the end paragraph samples the
            ' following section.
            result.AddResult(myDoc.Range(myDoc.Range.Paragraphs(pf_Exist_end).Range.End + 1, myDoc.Range.Paragraphs(pf_Exist_end).Range.End + 2).Sections.PageSetup.TextColumns.Count = 1)

        Catch ex As Exception
            logger.Warn("QE03") '採点できなかった
            result.AddResult(False) 'できなかったのでfalse入れておく
        End Try
        logger.Info("QE02")
        Return result.IsRight 'resultに入れられた採点の結果をMOSに返す
    End Function
End Class
