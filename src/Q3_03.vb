' A Q3Base subclass adding nothing beyond its own log4net logger.
Imports log4net

Public Class Q3_03
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ303")

End Class
