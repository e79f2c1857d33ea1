' A toolbox label whose AppDoubleBuffered property reads and writes the base control's protected
' DoubleBuffered setting.
Imports System.Windows.Forms
Imports System.ComponentModel

<ToolboxItem(True)>
Public Class AppLabel
    Inherits Label

    Public Sub New()
    End Sub

    Public Property AppDoubleBuffered() As Boolean
        Get
            Return MyBase.DoubleBuffered
        End Get
        Set(ByVal value As Boolean)
            MyBase.DoubleBuffered = value
        End Set
    End Property

End Class
