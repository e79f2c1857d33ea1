Imports log4net

''' <summary>
''' Adds no marking logic of its own.
''' </summary>
Public Class Q3_08
    Inherits Q3Base
    ''' <summary>
    ''' Nothing in this class uses this logger.
    ''' </summary>
    Private logger As ILog = LogManager.GetLogger("LQ308")

End Class
