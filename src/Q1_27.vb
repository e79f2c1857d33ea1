''' <summary>
''' Adds only a logger named LQ127; all other behavior comes from Q1Base.
''' </summary>
Public Class Q1_27
    Inherits Q1Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ127")

    Public Sub New()
    End Sub

End Class
