Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
''' <summary>
''' 操作対象のWordVBAオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class Q2_33
    Inherits Q2Base
    ''' <summary>
    ''' Each instance looks up the log4net logger named "LQ233"; log4net returns one shared logger
    ''' per name.
    ''' </summary>
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ233")
End Class
