' Declares a quest class adding nothing to Q4Base except its own named logger.
Imports Microsoft.Office.Interop
Imports MOS2019.clsOfficeQuest
Imports MOS2019.clsWordQuest

''' <summary>
''' 改行と改ページ
''' </summary>
Public Class Q4_05
    Inherits Q4Base
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ405")

End Class
