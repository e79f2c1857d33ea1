''' <summary>
''' On load, titles the dialog, disables its close button, scales fonts and centers Label1, then
''' places every ucResultQuestDialog child in one centered row. Each control's Tag gives its slot,
''' and neighbors overlap by one pixel: with client width 500 and three 100-wide controls, the row
''' starts at 101, so Tag 2 lands at 101+200−2=299.
''' </summary>
Public Class dlgResultQuestes

    Private Sub dlgInputName_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = clsMos.AppConstName
        clsCommon.DisableCloseButton(Me.Handle)
        clsCommon.AdjustFont(Me, Nothing)

        Dim nLeft As Integer = Math.Floor((Me.ClientSize.Width - Label1.Width) / 2)
        Label1.Left = nLeft

        Dim index As Integer = 0
        Dim content As Object
        Dim dicQuestDialog As New Dictionary(Of Integer, ucResultQuestDialog)

        For Each content In Me.Controls
            If TypeOf (content) Is ucResultQuestDialog Then
                dicQuestDialog.Add(index, content)
            End If
            index = index + 1
        Next

        For Each item As KeyValuePair(Of Integer, ucResultQuestDialog) In dicQuestDialog
            Dim nLeft2 As Integer = Math.Floor((Me.ClientSize.Width - (item.Value.Width * dicQuestDialog.Count - (dicQuestDialog.Count - 1))) / 2)
            Dim nLeft3 As Integer = nLeft2 + (item.Value.Width * Int(item.Value.Tag)) - Int(item.Value.Tag)
            Me.Controls(item.Key).Left = nLeft3
        Next
    End Sub
End Class
