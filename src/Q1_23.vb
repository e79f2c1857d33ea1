Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_23
    Inherits Q1Base

    ''' <summary>
    ''' Only a logger is added; everything else is inherited from Q1Base unchanged.
    ''' </summary>
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ123")

    Public Sub New()
    End Sub

End Class
