' Inherits all Q5Base behaviour and adds only a named log4net logger.
Imports Microsoft.Office.Interop
Public Class Q5_35
    Inherits Q5Base
    Dim logger As log4net.ILog
    Sub New()
        MyBase.New()
        logger = log4net.LogManager.GetLogger("LQ535")
    End Sub
End Class
