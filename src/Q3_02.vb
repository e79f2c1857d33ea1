' Declares a Q3Base subclass that adds only its own log4net logger.
Imports log4net

Public Class Q3_02
    Inherits Q3Base
    Private logger As ILog = LogManager.GetLogger("LQ302")

End Class
