' Adds only its own named log4net logger to the behaviour inherited from Q4Base.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' 表内の改行
''' </summary>
Public Class Q4_08
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ408")

End Class
