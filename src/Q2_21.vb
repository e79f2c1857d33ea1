''' <summary>
''' Declares a Q2Base subclass that holds only its own named log4net logger.
''' </summary>
Public Class Q2_21
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ221")

End Class
