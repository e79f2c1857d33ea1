' Modal dialog that reports a question's outcome: the question number in parentheses, plus a
' picture and label chosen by whether the result string is exactly "○".
Imports System.Windows.Forms

Public Class dlgResultQuest

#Region "Private Const"
#End Region

#Region "Event"

    Private Sub dlgInputName_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = clsMos.AppConstName

        Call clsCommon.DisableCloseButton(Me.Handle)
    End Sub

    Public Overloads Function ShowDialog(viewIndex As Integer, ByRef result As String) As Object
        ' For example, a viewIndex of 3 shows "(3)".
        lblQuestNumber.Text = String.Format("({0})", CStr(viewIndex))

        ' Any other value, including Nothing or an empty string, takes the miss branch.
        If result = "○" Then
            picResult.Image = clsCommon.GetImageFromFile("btn_result_quest_case_right.png")
            lblResult.Text = String.Format("{0}", "正　解")
        Else
            picResult.Image = clsCommon.GetImageFromFile("btn_result_quest_case_miss.png")
            lblResult.Text = String.Format("{0}", "不正解")
        End If

        Return MyBase.ShowDialog()
    End Function
#End Region

#Region "Private Function"

#End Region

End Class
