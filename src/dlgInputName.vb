''' <summary>
''' On load, titles the dialog with clsMos.AppConstName and passes the form plus tbxName's control
''' name to clsCommon.AdjustFont.
''' </summary>
Public Class dlgInputName

    Private Sub dlgInputName_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Text = clsMos.AppConstName
        Dim listCtl As New List(Of String)
        listCtl.Add(tbxName.Name)
        Call clsCommon.AdjustFont(Me, listCtl)

    End Sub

End Class
