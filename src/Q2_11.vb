Imports System.Windows.Forms
Imports log4net
''' <summary>
''' Extends Q2Base and adds only a log4net logger field.
''' </summary>
Public Class Q2_11
    Inherits Q2Base

    ''' <summary>
    ''' The logger is looked up by the fixed name "LQ211", so log4net settings must use that name.
    ''' </summary>
    Private logger As ILog = log4net.LogManager.GetLogger("LQ211")

End Class
