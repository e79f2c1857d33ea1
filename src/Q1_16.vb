' Overrides nothing from Q1Base and only declares its own named logger.
Imports log4net

Public Class Q1_16
    Inherits Q1Base

    Private logger As ILog = log4net.LogManager.GetLogger("LQ116")
End Class
