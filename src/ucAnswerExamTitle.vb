Public Class ucAnswerExamTitle

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.BackColor = Color.FromArgb(37, 94, 188)
    End Sub

End Class
