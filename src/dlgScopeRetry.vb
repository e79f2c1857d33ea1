' A modal retry dialog that lists clsStandard entries as radio buttons and reports which one is
' checked. ShowDialog builds the footer buttons and the radio list, then _ShowDialog centers the
' buttons and shows the form topmost. After it returns, the caller reads SelectCategory to get the
' chosen entry.
Option Explicit On
Option Infer Off
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class dlgScopeRetry
    Private selectCategry As clsStandard = Nothing

    Private Sub dlgScopeRetry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = clsMos.AppConstName
        clsCommon.DisableCloseButton(Me.Handle)
    End Sub

    ''' <summary>
    ''' The buttons must be in pnlFooter before _ShowDialog runs, because the centering pass reads
    ''' pnlFooter.Controls.
    ''' </summary>
    Public Overloads Function ShowDialog(text As String, icon As MessageBoxIcon, ByVal clsStanderdList As List(Of clsStandard)) As DialogResult
        Dim btns(1) As Button
        btns(0) = _GetNewButton("再挑戦", DialogResult.OK)
        btns(1) = _GetNewButton("キャンセル", DialogResult.Cancel)
        clsCommon.DisableCloseButton(Me.Handle)
        ' Clearing first keeps repeated calls from stacking extra buttons or radio items.
        pnlFooter.Controls.Clear()
        pnlFooter.Controls.AddRange(btns)

        Dim clsStanderd As List(Of clsStandard) = clsStanderdList
        GroupBox1.Controls.Clear()

        ' This throwaway instance only supplies the default RadioButton height used to center the
        ' list.
        Dim rb As RadioButton = New RadioButton
        Dim itemSpace As Integer = 13
        ' The list is centered vertically, plus 8. For example, with a box height of 200, a radio
        ' height of 24 and 3 items: (200−(72+26))/2+8 = 59.
        Dim nTop As Integer = Math.Floor((GroupBox1.Height - (rb.Height * clsStanderd.Count + (clsStanderd.Count - 1) * itemSpace)) / 2) + 8
        For i As Integer = 0 To clsStanderd.Count - 1
            rb = New RadioButton
            rb.Text = Me.CreateText(clsStanderd(i))
            rb.TextAlign = ContentAlignment.MiddleLeft
            rb.CheckAlign = ContentAlignment.MiddleLeft
            rb.AutoCheck = True
            rb.Left = 15
            rb.Margin = New Padding(0)
            ' Spacing uses the height before AutoSize takes effect, so rows sit at even steps.
            rb.Top = nTop + (i * (rb.Height + itemSpace))
            rb.AutoSize = True
            ' The Tag carries the entry back to SelectCategory.
            rb.Tag = clsStanderd(i)
            rb.TabStop = True
            rb.TabIndex = i + 1
            GroupBox1.Controls.Add(rb)
        Next

        Return _ShowDialog(text, icon)
    End Function

    ''' <summary>
    ''' Returns the Tag of the first checked radio button, or Nothing if none is checked.
    ''' </summary>
    Public Function SelectCategory() As clsStandard
        For Each con As Object In GroupBox1.Controls
            If TypeOf (con) Is RadioButton Then
                Dim rb As RadioButton = con
                If rb.Checked AndAlso TypeOf (rb.Tag) Is clsStandard Then
                    Return rb.Tag
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Overloads Function _ShowDialog(text As String, icon As MessageBoxIcon) As DialogResult

        ' Called directly because the panel size may never change, and the handler would then
        ' never run.
        pnlFooter_SizeChanged(pnlFooter, Nothing)
        Me.TopMost = True
        Return MyBase.ShowDialog()
    End Function

    Private Shared Function _GetNewButton(ByVal text As String, ByVal dialogResult As DialogResult) As Button
        Dim ret As New Button
        ret.Text = text
        ret.DialogResult = dialogResult
        ret.Width = 96
        ret.Height = 30
        ret.Margin = New Padding(10, 10, 10, 10)
        Return ret
    End Function

    ''' <summary>
    ''' Centers the buttons in one row. Adjacent margins collapse to the larger one: two 96-wide
    ''' buttons with margins of 10 need 202, so in a 400-wide panel they start at 99 and 205.
    ''' </summary>
    Private Sub pnlFooter_SizeChanged(sender As Object, e As EventArgs) Handles pnlFooter.SizeChanged

        Dim btnListWidth As Integer = 0
        Dim x As Integer
        Dim y As Integer
        For i As Integer = 0 To pnlFooter.Controls.Count - 1
            btnListWidth += pnlFooter.Controls(i).Width
            If pnlFooter.Controls.Count - 1 > i Then
                If pnlFooter.Controls(i).Margin.Right > pnlFooter.Controls(i + 1).Margin.Left Then
                    btnListWidth += pnlFooter.Controls(i).Margin.Right
                Else
                    btnListWidth += pnlFooter.Controls(i + 1).Margin.Left
                End If
            End If
        Next

        ' The Double result of / is converted to Integer by rounding, not truncation.
        x = (pnlFooter.Width - btnListWidth) / 2
        For i As Integer = 0 To pnlFooter.Controls.Count - 1
            pnlFooter.Controls(i).Left = x
            pnlFooter.Controls(i).Top = pnlFooter.Controls(i).Margin.Top
            x += pnlFooter.Controls(i).Width
            If pnlFooter.Controls.Count - 1 > i Then
                If pnlFooter.Controls(i).Margin.Right > pnlFooter.Controls(i + 1).Margin.Left Then
                    x += pnlFooter.Controls(i).Margin.Right
                Else
                    x += pnlFooter.Controls(i + 1).Margin.Left
                End If
            End If
        Next
    End Sub

    Private Function CreateText(ByRef standard As clsStandard) As String

        Return "出題範囲" & standard.No & "　" & standard.Title
    End Function

End Class
