''' <summary>
''' Inherits everything from Q5Base, adding only its own named log4net logger.
''' </summary>
Public Class Q5_19
    Inherits Q5Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ519")
End Class
