' Q5_06 scores the position of two paragraphs in the active document. One must start with "森田健二"
' and the other with "文献目録", and they must sit at fixed indexes.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Runtime.InteropServices.Marshal

Public Class Q5_06
    Inherits Q5Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ506")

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
            Dim count As Integer
            count = paras.Count
            Dim Index As Integer = 0
            Dim Index2 As Integer = 0

            Dim i As Integer
            Dim paraText As String
            ' The loop has no Exit For, so if several paragraphs share a prefix, the last one
            ' wins. A prefix that is never found leaves its index at 0, which fails below.
            For i = 1 To count
                paraText = paras(i).Range.Text
                If paraText.StartsWith("森田健二") Then
                    Index = i

                End If
                If paraText.StartsWith("文献目録") Then


                    Index2 = i

                End If

            Next

            ' Both checks are always added. For example, if the 文献目録 paragraph is at 112 and the
            ' other is at 113, both fail.
            ret.AddResult(Index = 114)
            ret.AddResult(Index2 = 113)

        Catch ex As Exception
            logger.Warn("QE03")
            ret.AddResult(False)

        End Try

        logger.Info("QE02")

        Return ret.IsRight
    End Function


End Class
