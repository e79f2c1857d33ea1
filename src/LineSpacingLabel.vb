' Label that paints its own text, splitting it on CR-LF and drawing each line at the left edge,
' one font height plus an adjustable pixel spacing below the last.
Option Explicit On
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
''' <summary>
''' 行間調整ラベル
''' </summary>
<ToolboxItem(True)>
Public Class LineSpacingLabel
    Inherits Label

    Dim lineSpacing As Integer = 5
    ''' <summary>
    ''' Sub New
    ''' </summary>
    Public Sub New()

    End Sub


    Public Sub SetLineSpacing(ByVal lineSpacing As Integer)
        Me.lineSpacing = lineSpacing
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim strlines As String() = Split(Me.Text, vbCrLf)
        Dim y As Integer = 0
        For index As Integer = 0 To strlines.Length - 1
            e.Graphics.DrawString(strlines(index), Me.Font, Brushes.Black, New Point(0, y))
            ' The Single font height is added to the Integer y and rounded back, so a 12-pixel
            ' font with spacing 5 puts lines at 0, 17 and 34.
            y += Me.Font.GetHeight() + lineSpacing
        Next
    End Sub

End Class
