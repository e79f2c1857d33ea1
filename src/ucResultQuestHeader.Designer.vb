<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucResultQuestHeader
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblQuestName = New System.Windows.Forms.Label()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.lblStandard = New System.Windows.Forms.Label()
        Me.lblAnswer = New System.Windows.Forms.Label()
        Me.lblMark = New System.Windows.Forms.Label()
        Me.lblScroll = New System.Windows.Forms.Label()
        Me.lblFinMark = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblQuestName
        '
        Me.lblQuestName.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblQuestName.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblQuestName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblQuestName.ForeColor = System.Drawing.Color.White
        Me.lblQuestName.Location = New System.Drawing.Point(1, 0)
        Me.lblQuestName.Name = "lblQuestName"
        Me.lblQuestName.Size = New System.Drawing.Size(313, 32)
        Me.lblQuestName.TabIndex = 1
        Me.lblQuestName.Text = "問題"
        Me.lblQuestName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblResult
        '
        Me.lblResult.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblResult.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblResult.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblResult.ForeColor = System.Drawing.Color.White
        Me.lblResult.Location = New System.Drawing.Point(434, 0)
        Me.lblResult.MaximumSize = New System.Drawing.Size(60, 0)
        Me.lblResult.MinimumSize = New System.Drawing.Size(60, 0)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(60, 32)
        Me.lblResult.TabIndex = 1
        Me.lblResult.Text = "採点結果"
        Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStandard
        '
        Me.lblStandard.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblStandard.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblStandard.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStandard.ForeColor = System.Drawing.Color.White
        Me.lblStandard.Location = New System.Drawing.Point(564, 0)
        Me.lblStandard.MaximumSize = New System.Drawing.Size(61, 0)
        Me.lblStandard.MinimumSize = New System.Drawing.Size(61, 0)
        Me.lblStandard.Name = "lblStandard"
        Me.lblStandard.Size = New System.Drawing.Size(61, 32)
        Me.lblStandard.TabIndex = 1
        Me.lblStandard.Text = "出題範囲"
        Me.lblStandard.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAnswer
        '
        Me.lblAnswer.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblAnswer.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAnswer.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAnswer.ForeColor = System.Drawing.Color.White
        Me.lblAnswer.Location = New System.Drawing.Point(494, 0)
        Me.lblAnswer.MaximumSize = New System.Drawing.Size(70, 0)
        Me.lblAnswer.MinimumSize = New System.Drawing.Size(70, 0)
        Me.lblAnswer.Name = "lblAnswer"
        Me.lblAnswer.Size = New System.Drawing.Size(70, 32)
        Me.lblAnswer.TabIndex = 1
        Me.lblAnswer.Text = "解答アニメ"
        Me.lblAnswer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMark
        '
        Me.lblMark.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblMark.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblMark.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMark.ForeColor = System.Drawing.Color.White
        Me.lblMark.Location = New System.Drawing.Point(374, 0)
        Me.lblMark.MaximumSize = New System.Drawing.Size(60, 0)
        Me.lblMark.MinimumSize = New System.Drawing.Size(60, 0)
        Me.lblMark.Name = "lblMark"
        Me.lblMark.Size = New System.Drawing.Size(60, 32)
        Me.lblMark.TabIndex = 1
        Me.lblMark.Text = "付箋"
        Me.lblMark.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblScroll
        '
        Me.lblScroll.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblScroll.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblScroll.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblScroll.ForeColor = System.Drawing.Color.White
        Me.lblScroll.Location = New System.Drawing.Point(625, 0)
        Me.lblScroll.MaximumSize = New System.Drawing.Size(18, 0)
        Me.lblScroll.MinimumSize = New System.Drawing.Size(18, 0)
        Me.lblScroll.Name = "lblScroll"
        Me.lblScroll.Size = New System.Drawing.Size(18, 32)
        Me.lblScroll.TabIndex = 2
        '
        'lblFinMark
        '
        Me.lblFinMark.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblFinMark.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblFinMark.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFinMark.ForeColor = System.Drawing.Color.White
        Me.lblFinMark.Location = New System.Drawing.Point(314, 0)
        Me.lblFinMark.MaximumSize = New System.Drawing.Size(60, 0)
        Me.lblFinMark.MinimumSize = New System.Drawing.Size(60, 0)
        Me.lblFinMark.Name = "lblFinMark"
        Me.lblFinMark.Size = New System.Drawing.Size(60, 32)
        Me.lblFinMark.TabIndex = 1
        Me.lblFinMark.Text = "解答済み"
        Me.lblFinMark.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucResultQuestHeader
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.Controls.Add(Me.lblQuestName)
        Me.Controls.Add(Me.lblFinMark)
        Me.Controls.Add(Me.lblMark)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.lblAnswer)
        Me.Controls.Add(Me.lblStandard)
        Me.Controls.Add(Me.lblScroll)
        Me.Name = "ucResultQuestHeader"
        Me.Size = New System.Drawing.Size(643, 32)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblQuestName As System.Windows.Forms.Label
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblStandard As System.Windows.Forms.Label
    Friend WithEvents lblAnswer As System.Windows.Forms.Label
    Friend WithEvents lblMark As System.Windows.Forms.Label
    Friend WithEvents lblScroll As System.Windows.Forms.Label
    Friend WithEvents lblFinMark As System.Windows.Forms.Label

End Class
