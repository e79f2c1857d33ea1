''' <summary>
''' Q4Base subclass that only declares its own named log4net logger.
''' </summary>
Public Class Q4_14
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ414")
End Class
