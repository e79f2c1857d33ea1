<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAnswerExamQuest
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
        Me.pnlMark = New System.Windows.Forms.Panel()
        Me.mark = New System.Windows.Forms.PictureBox()
        Me.pnlFinish = New System.Windows.Forms.Panel()
        Me.finmark = New System.Windows.Forms.PictureBox()
        Me.lblQuestBase = New System.Windows.Forms.Label()
        Me.pnlMark.SuspendLayout()
        CType(Me.mark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFinish.SuspendLayout()
        CType(Me.finmark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMark
        '
        Me.pnlMark.BackColor = System.Drawing.Color.Transparent
        Me.pnlMark.Controls.Add(Me.mark)
        Me.pnlMark.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlMark.Location = New System.Drawing.Point(535, 0)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(88, 28)
        Me.pnlMark.TabIndex = 5
        '
        'mark
        '
        Me.mark.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mark.BackColor = System.Drawing.Color.Green
        Me.mark.Location = New System.Drawing.Point(13, 4)
        Me.mark.Name = "mark"
        Me.mark.Size = New System.Drawing.Size(20, 20)
        Me.mark.TabIndex = 3
        Me.mark.TabStop = False
        '
        'pnlFinish
        '
        Me.pnlFinish.BackColor = System.Drawing.Color.Transparent
        Me.pnlFinish.Controls.Add(Me.finmark)
        Me.pnlFinish.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFinish.Location = New System.Drawing.Point(623, 0)
        Me.pnlFinish.Name = "pnlFinish"
        Me.pnlFinish.Size = New System.Drawing.Size(85, 28)
        Me.pnlFinish.TabIndex = 4
        '
        'finmark
        '
        Me.finmark.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.finmark.BackColor = System.Drawing.Color.Black
        Me.finmark.Location = New System.Drawing.Point(17, 4)
        Me.finmark.Name = "finmark"
        Me.finmark.Size = New System.Drawing.Size(20, 20)
        Me.finmark.TabIndex = 4
        Me.finmark.TabStop = False
        '
        'lblQuestBase
        '
        Me.lblQuestBase.AutoSize = True
        Me.lblQuestBase.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblQuestBase.Location = New System.Drawing.Point(8, 0)
        Me.lblQuestBase.MaximumSize = New System.Drawing.Size(1500, 0)
        Me.lblQuestBase.MinimumSize = New System.Drawing.Size(0, 22)
        Me.lblQuestBase.Name = "lblQuestBase"
        Me.lblQuestBase.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.lblQuestBase.Size = New System.Drawing.Size(62, 26)
        Me.lblQuestBase.TabIndex = 83
        Me.lblQuestBase.Text = "問題文"
        Me.lblQuestBase.UseMnemonic = False
        '
        'ucAnswerExamQuest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblQuestBase)
        Me.Controls.Add(Me.pnlMark)
        Me.Controls.Add(Me.pnlFinish)
        Me.Name = "ucAnswerExamQuest"
        Me.Size = New System.Drawing.Size(708, 28)
        Me.pnlMark.ResumeLayout(False)
        CType(Me.mark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFinish.ResumeLayout(False)
        CType(Me.finmark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlMark As System.Windows.Forms.Panel
    Friend WithEvents mark As System.Windows.Forms.PictureBox
    Friend WithEvents pnlFinish As System.Windows.Forms.Panel
    Friend WithEvents finmark As System.Windows.Forms.PictureBox
    Friend WithEvents lblQuestBase As System.Windows.Forms.Label

End Class
