''' <summary>
''' Header bar whose title shows the project number, then refits its fonts.
''' </summary>
Public Class ucAnswerHeader
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
    Public Sub setData(categoryNo As Integer)
        lblTitle.Text = String.Format("プロジェクト{0}", categoryNo)
        clsCommon.AdjustFont(Me, Nothing)
    End Sub
End Class
