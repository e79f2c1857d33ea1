''' <summary>
''' 再挑戦を始める問題番号の入力ダイアログ
''' </summary>
Public Class dlgInputQuestNo

    ''' <summary>
    ''' 入力された問題番号
    ''' </summary>
    Public ReadOnly Property QuestNo As Short
        Get
            ' The spin box holds a Decimal. CShort converts it, and the Maximum set in ShowDialog
            ' bounds it.
            Return CShort(nudQuestNo.Value)
        End Get
    End Property

    ''' <summary>
    ''' 1 から maxQuestNo までの問題番号を入力させる
    ''' </summary>
    ''' <param name="maxQuestNo">最後の問題番号</param>
    ''' <returns>開始は Yes、キャンセルは Cancel</returns>
    Public Overloads Function ShowDialog(ByVal maxQuestNo As Short) As DialogResult
        ' Maximum is set before the base ShowDialog, so the allowed range and the message agree
        ' while the dialog is open.
        nudQuestNo.Maximum = maxQuestNo
        lblMessage.Text = String.Format("再挑戦を始める問題番号を入力してください。（1～{0}）", maxQuestNo)
        Return MyBase.ShowDialog()
    End Function

    Private Sub dlgInputQuestNo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Text = clsMos.AppConstName
        Call clsCommon.AdjustFont(Me, Nothing)

    End Sub

End Class
