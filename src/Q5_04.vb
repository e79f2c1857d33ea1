' Q5_04 only adds a logger named LQ504, and Q5Base supplies all other behaviour.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Runtime.InteropServices.Marshal

Public Class Q5_04
    Inherits Q5Base

    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ504")

    Sub New()
        MyBase.New()


    End Sub


End Class
