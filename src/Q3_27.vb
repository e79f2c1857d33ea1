''' <summary>
''' 指定した段落番号（アウトライン型）を追加
''' </summary>
''' <remarks></remarks>
Public Class Q3_27
    Inherits Q3Base

    ''' <summary>
    ''' The logger name LQ327 tags this task's log entries.
    ''' </summary>
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ327")
End Class
