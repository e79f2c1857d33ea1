' Q5_01 scores a Word exercise on the active document's page setup. It requires both the top
' margin and the bottom margin to equal 56.7. Everything else is inherited from Q5Base.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Runtime.InteropServices.Marshal

Public Class Q5_01
    Inherits Q5Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ501")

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

            Dim int22 As Integer = 0

            '余白チェック
            ret.AddResult(If(ActiveDocument.PageSetup.TopMargin = 56.7F, True, False))
            ret.AddResult(If(ActiveDocument.PageSetup.BottomMargin = 56.7F, True, False))

        Catch ex As Exception
            logger.Warn("QE03")
            ret.AddResult(False)

        End Try

        logger.Info("QE02")

        Return ret.IsRight
    End Function

End Class
