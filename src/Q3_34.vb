Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core

''' <summary>
''' Q3-34 解析クラス
''' </summary>
''' <remarks></remarks>
Public Class Q3_34
    Inherits Q3Base

    ''' <summary>
    ''' Only the logger and constructor are declared; all other behaviour is inherited from
    ''' Q3Base.
    ''' </summary>
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LQ334")

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()


    End Sub


End Class
