''' <summary>
''' Adds only a named logger, and all other behaviour comes from Q5Base.
''' </summary>
Public Class Q5_08
	Inherits Q5Base

	Private logger As log4net.ILog = log4net.LogManager.GetLogger("LQ508")

End Class
