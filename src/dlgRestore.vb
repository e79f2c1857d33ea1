''' <summary>
''' Modal message dialog that shows a standard system icon picked by the caller, with a fixed
''' border, kept on top, and with its close button disabled. The order of calls matters: _ShowDialog
''' sets the icon image before calling the base ShowDialog, which raises Load, so Load sees that
''' image when it resizes the picture box.
''' </summary>
Public Class dlgRestore

#Region "Event"

    Private Sub dlgRestore_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = clsMos.AppConstName

        ' With the close button disabled, the dialog has to be dismissed through its own controls.
        Call clsCommon.DisableCloseButton(Me.Handle)

        Dim adjust As clsCommon.AdjustCtrl(Of PictureBox)
        Dim labelNames As New List(Of String)
        Dim iconSize As Size

        For i As Integer = 1 To 5
            labelNames.Add("Label" & i.ToString())
        Next
        clsCommon.AdjustFont(Me, labelNames)

        ' The image is Nothing when an unlisted icon was requested, and then the picture box keeps
        ' its designer size.
        If picIcon.Image IsNot Nothing Then
            adjust = New clsCommon.AdjustCtrl(Of PictureBox)
            iconSize = adjust.GetAdjustSize(picIcon.Image.Size)
            ' Stretching lets the bitmap fill the adjusted size instead of being clipped or left
            ' small.
            picIcon.SizeMode = PictureBoxSizeMode.StretchImage
            picIcon.Size = iconSize
        End If
    End Sub

#End Region

#Region "Public Function"

    Public Overloads Function ShowDialog(icon As MessageBoxIcon) As DialogResult
        Return _ShowDialog(icon)
    End Function

#End Region

#Region "Private Function"

    Private Function _ShowDialog(icon As MessageBoxIcon) As DialogResult
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

        ' The enum aliases land here too: Asterisk equals Information, Hand and Stop equal Error,
        ' and Warning equals Exclamation.
        Select Case icon
            Case MessageBoxIcon.Information
                Me.picIcon.Image = System.Drawing.SystemIcons.Asterisk.ToBitmap
            Case MessageBoxIcon.Error
                Me.picIcon.Image = System.Drawing.SystemIcons.Error.ToBitmap
            Case MessageBoxIcon.Exclamation
                Me.picIcon.Image = System.Drawing.SystemIcons.Exclamation.ToBitmap
            Case MessageBoxIcon.Question
                Me.picIcon.Image = System.Drawing.SystemIcons.Question.ToBitmap
            Case Else
                Me.picIcon.Image = Nothing
        End Select

        Me.TopMost = True

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Clicking the resulting 96x30 button on a modal form sets the form's DialogResult and closes
    ''' it.
    ''' </summary>
    Private Shared Function _GetNewButton(text As String, dialogResult As DialogResult) As Button
        Dim btn As New Button
        btn.Text = text
        btn.DialogResult = dialogResult
        btn.Width = 96
        btn.Height = 30
        btn.Margin = New Padding(10, 10, 10, 10)
        Return btn
    End Function

#End Region

End Class
