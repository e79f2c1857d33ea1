''' <summary>
''' Question class for Q2_01 that adds only its own named logger to Q2Base.
''' </summary>
Public Class Q2_01
    Inherits Q2Base

    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ201")

    Public Sub New()
        MyBase.New()
    End Sub

End Class
