<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucResultQuestExamHeader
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
        Me.lblText = New System.Windows.Forms.Label()
        Me.pnlResult = New System.Windows.Forms.Panel()
        Me.pnlStandard = New System.Windows.Forms.Panel()
        Me.pnlReview = New System.Windows.Forms.Panel()
        Me.pnlAnswer = New System.Windows.Forms.Panel()
        Me.pbpAnswer = New MOS2019.ucPictureButtonPanel()
        Me.lblLeftLine = New System.Windows.Forms.Label()
        Me.lblRightLine = New System.Windows.Forms.Label()
        Me.pnlAnswer.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblText.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblText.ForeColor = System.Drawing.Color.Black
        Me.lblText.Location = New System.Drawing.Point(26, 0)
        Me.lblText.Name = "lblText"
        Me.lblText.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblText.Size = New System.Drawing.Size(740, 32)
        Me.lblText.TabIndex = 23
        Me.lblText.Text = "第0回模擬試験"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlResult
        '
        Me.pnlResult.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlResult.Location = New System.Drawing.Point(781, 0)
        Me.pnlResult.MaximumSize = New System.Drawing.Size(70, 0)
        Me.pnlResult.MinimumSize = New System.Drawing.Size(70, 0)
        Me.pnlResult.Name = "pnlResult"
        Me.pnlResult.Size = New System.Drawing.Size(70, 32)
        Me.pnlResult.TabIndex = 75
        '
        'pnlStandard
        '
        Me.pnlStandard.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlStandard.Location = New System.Drawing.Point(921, 0)
        Me.pnlStandard.MaximumSize = New System.Drawing.Size(70, 0)
        Me.pnlStandard.MinimumSize = New System.Drawing.Size(60, 0)
        Me.pnlStandard.Name = "pnlStandard"
        Me.pnlStandard.Size = New System.Drawing.Size(69, 32)
        Me.pnlStandard.TabIndex = 76
        '
        'pnlReview
        '
        Me.pnlReview.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlReview.Location = New System.Drawing.Point(1, 0)
        Me.pnlReview.MaximumSize = New System.Drawing.Size(25, 0)
        Me.pnlReview.MinimumSize = New System.Drawing.Size(25, 0)
        Me.pnlReview.Name = "pnlReview"
        Me.pnlReview.Size = New System.Drawing.Size(25, 32)
        Me.pnlReview.TabIndex = 77
        '
        'pnlAnswer
        '
        Me.pnlAnswer.Controls.Add(Me.pbpAnswer)
        Me.pnlAnswer.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAnswer.Location = New System.Drawing.Point(851, 0)
        Me.pnlAnswer.MaximumSize = New System.Drawing.Size(70, 0)
        Me.pnlAnswer.MinimumSize = New System.Drawing.Size(70, 0)
        Me.pnlAnswer.Name = "pnlAnswer"
        Me.pnlAnswer.Size = New System.Drawing.Size(70, 32)
        Me.pnlAnswer.TabIndex = 78
        '
        'pbpAnswer
        '
        Me.pbpAnswer.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpAnswer.Location = New System.Drawing.Point(0, 7)
        Me.pbpAnswer.Name = "pbpAnswer"
        Me.pbpAnswer.Size = New System.Drawing.Size(50, 19)
        Me.pbpAnswer.TabIndex = 76
        '
        'lblLeftLine
        '
        Me.lblLeftLine.BackColor = System.Drawing.Color.Black
        Me.lblLeftLine.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLeftLine.Location = New System.Drawing.Point(0, 0)
        Me.lblLeftLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblLeftLine.MinimumSize = New System.Drawing.Size(1, 0)
        Me.lblLeftLine.Name = "lblLeftLine"
        Me.lblLeftLine.Size = New System.Drawing.Size(1, 32)
        Me.lblLeftLine.TabIndex = 27
        '
        'lblRightLine
        '
        Me.lblRightLine.BackColor = System.Drawing.Color.Black
        Me.lblRightLine.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblRightLine.Location = New System.Drawing.Point(990, 0)
        Me.lblRightLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblRightLine.MinimumSize = New System.Drawing.Size(1, 0)
        Me.lblRightLine.Name = "lblRightLine"
        Me.lblRightLine.Size = New System.Drawing.Size(1, 32)
        Me.lblRightLine.TabIndex = 28
        '
        'ucResultQuestExamHeader
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.pnlResult)
        Me.Controls.Add(Me.pnlAnswer)
        Me.Controls.Add(Me.pnlReview)
        Me.Controls.Add(Me.pnlStandard)
        Me.Controls.Add(Me.lblLeftLine)
        Me.Controls.Add(Me.lblRightLine)
        Me.Name = "ucResultQuestExamHeader"
        Me.Size = New System.Drawing.Size(991, 32)
        Me.pnlAnswer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents pnlResult As System.Windows.Forms.Panel
    Friend WithEvents pnlStandard As System.Windows.Forms.Panel
    Friend WithEvents pnlReview As System.Windows.Forms.Panel
    Friend WithEvents pnlAnswer As System.Windows.Forms.Panel
    Friend WithEvents lblLeftLine As System.Windows.Forms.Label
    Friend WithEvents lblRightLine As System.Windows.Forms.Label
    Friend WithEvents pbpAnswer As MOS2019.ucPictureButtonPanel
End Class
