''' <summary>
''' A pop-up adjusts the owning velrovikExam window's text size with a track bar and minus/plus
''' buttons. The constructor seeds the bar from the owner, scales and centres the controls for
''' screen DPI, and places itself near the owner's lower-left corner. Every change is passed through
''' setSize to the owner's setTextSize. Losing focus closes the pop-up, whose FormClosed handler
''' reactivates the owner.
''' </summary>
Public Class velrovikSizeConfig

    Sub New(ByRef owner As velrovikExam)


        ' この呼び出しは、Windows フォーム デザイナで必要です。

        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        trbSize.Value = owner.getTextSize

        ' The Me.Owner property enables an owning window to manage a collection of open forms.
        Me.Owner = owner
        Me.ownerFm = owner

        'DPI対応
        Me.Height = (clsCommon.GetDpi.x / 96) * 80
        Me.Width = (clsCommon.GetDpi.x / 96) * Me.Width
        trbSize.Width = (clsCommon.GetDpi.x / 96) * trbSize.Width

        ' The spare client width is split equally, which centres the three controls as one row.
        Dim btnMargin As Integer = (Me.ClientSize.Width - (btnMinus.Width + btnPlus.Width + trbSize.Width)) / 2
        btnMinus.Left = btnMargin
        trbSize.Left = btnMargin + btnMinus.Width
        btnPlus.Left = btnMargin + btnMinus.Width + trbSize.Width

        'フォームの位置設定
        Dim left As Integer = owner.Left + 30
        ' This keeps the pop-up's bottom edge 30 pixels above the owner's.
        Dim top As Integer = owner.Top + owner.Height - 30 - Me.Height
        Me.Location = New Point(left, top)

        velrovikExam.FontSet_Fixed(True)

    End Sub

    ''/**
    '' * フォームのデアクト処理
    '' * @access private 
    '' * @param String sender 発生元 
    ''*/
    Private Sub velrovikSizeConfig_Deactivate(sender As Object, e As System.EventArgs) Handles Me.Deactivate
        Me.Close()
        velrovikExam.FontSet_Fixed(False)
    End Sub

    Private Sub velrovikSizeConfig_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ownerFm.Activate()
    End Sub

    Private Sub btnPlus_Click(sender As Object, e As System.EventArgs) Handles btnPlus.Click
        ' Setting Value past Maximum would throw, so the step is skipped at the limit.
        If trbSize.Maximum > trbSize.Value Then
            trbSize.Value += 1
            setSize(trbSize.Value)
        End If

    End Sub

    Private Sub btnMinus_Click(sender As Object, e As System.EventArgs) Handles btnMinus.Click
        If trbSize.Minimum < trbSize.Value Then
            trbSize.Value -= 1
            setSize(trbSize.Value)
        End If
    End Sub

    ''' <summary>
    ''' Scroll fires only for user moves, so the button handlers call setSize themselves.
    ''' </summary>
    Private Sub trbSize_Scroll(sender As Object, e As System.EventArgs) Handles trbSize.Scroll
        setSize(trbSize.Value)
    End Sub

    Private Sub setSize(lv As Integer)
        ownerFm.setTextSize(lv)
    End Sub

    Private ownerFm As velrovikExam

End Class
