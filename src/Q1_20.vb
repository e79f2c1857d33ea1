' Adds only a named logger to Q1Base; all behaviour comes from the base class.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports WD = Microsoft.Office.Interop.Word
Public Class Q1_20
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ120")

    Public Sub New()
    End Sub

End Class
