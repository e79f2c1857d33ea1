<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucResultQuestCategoryHeader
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
        Me.pnlReview = New System.Windows.Forms.Panel()
        Me.pcpReview = New MOS2019.ucPictureCheckboxPanel()
        Me.pnlAnswer = New System.Windows.Forms.Panel()
        Me.pbpAnswer = New MOS2019.ucPictureButtonPanel()
        Me.pnlStandard = New System.Windows.Forms.Panel()
        Me.lblBottomLine = New System.Windows.Forms.Label()
        Me.lblLeftLine = New System.Windows.Forms.Label()
        Me.lblRightLine = New System.Windows.Forms.Label()
        Me.pnlReview.SuspendLayout()
        Me.pnlAnswer.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblText.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblText.ForeColor = System.Drawing.Color.Black
        Me.lblText.Location = New System.Drawing.Point(76, 0)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(783, 25)
        Me.lblText.TabIndex = 0
        Me.lblText.Text = "プロジェクト0"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblText.UseMnemonic = False
        '
        'pnlReview
        '
        Me.pnlReview.Controls.Add(Me.pcpReview)
        Me.pnlReview.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlReview.Location = New System.Drawing.Point(1, 0)
        Me.pnlReview.MaximumSize = New System.Drawing.Size(75, 0)
        Me.pnlReview.MinimumSize = New System.Drawing.Size(75, 0)
        Me.pnlReview.Name = "pnlReview"
        Me.pnlReview.Size = New System.Drawing.Size(75, 25)
        Me.pnlReview.TabIndex = 1
        '
        'pcpReview
        '
        Me.pcpReview.Location = New System.Drawing.Point(59, 4)
        Me.pcpReview.Name = "pcpReview"
        Me.pcpReview.Size = New System.Drawing.Size(16, 16)
        Me.pcpReview.TabIndex = 0
        '
        'pnlAnswer
        '
        Me.pnlAnswer.Controls.Add(Me.pbpAnswer)
        Me.pnlAnswer.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAnswer.Location = New System.Drawing.Point(859, 0)
        Me.pnlAnswer.MaximumSize = New System.Drawing.Size(70, 0)
        Me.pnlAnswer.MinimumSize = New System.Drawing.Size(70, 0)
        Me.pnlAnswer.Name = "pnlAnswer"
        Me.pnlAnswer.Size = New System.Drawing.Size(70, 25)
        Me.pnlAnswer.TabIndex = 2
        '
        'pbpAnswer
        '
        Me.pbpAnswer.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpAnswer.Location = New System.Drawing.Point(10, 3)
        Me.pbpAnswer.Name = "pbpAnswer"
        Me.pbpAnswer.Size = New System.Drawing.Size(50, 19)
        Me.pbpAnswer.TabIndex = 0
        '
        'pnlStandard
        '
        Me.pnlStandard.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlStandard.Location = New System.Drawing.Point(929, 0)
        Me.pnlStandard.MaximumSize = New System.Drawing.Size(60, 0)
        Me.pnlStandard.MinimumSize = New System.Drawing.Size(60, 0)
        Me.pnlStandard.Name = "pnlStandard"
        Me.pnlStandard.Size = New System.Drawing.Size(60, 25)
        Me.pnlStandard.TabIndex = 3
        '
        'lblBottomLine
        '
        Me.lblBottomLine.BackColor = System.Drawing.Color.Black
        Me.lblBottomLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBottomLine.Location = New System.Drawing.Point(1, 25)
        Me.lblBottomLine.MaximumSize = New System.Drawing.Size(0, 1)
        Me.lblBottomLine.MinimumSize = New System.Drawing.Size(0, 1)
        Me.lblBottomLine.Name = "lblBottomLine"
        Me.lblBottomLine.Size = New System.Drawing.Size(988, 1)
        Me.lblBottomLine.TabIndex = 4
        '
        'lblLeftLine
        '
        Me.lblLeftLine.BackColor = System.Drawing.Color.Black
        Me.lblLeftLine.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLeftLine.Location = New System.Drawing.Point(0, 0)
        Me.lblLeftLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblLeftLine.MinimumSize = New System.Drawing.Size(1, 0)
        Me.lblLeftLine.Name = "lblLeftLine"
        Me.lblLeftLine.Size = New System.Drawing.Size(1, 26)
        Me.lblLeftLine.TabIndex = 5
        '
        'lblRightLine
        '
        Me.lblRightLine.BackColor = System.Drawing.Color.Black
        Me.lblRightLine.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblRightLine.Location = New System.Drawing.Point(989, 0)
        Me.lblRightLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblRightLine.MinimumSize = New System.Drawing.Size(1, 0)
        Me.lblRightLine.Name = "lblRightLine"
        Me.lblRightLine.Size = New System.Drawing.Size(1, 26)
        Me.lblRightLine.TabIndex = 6
        '
        'ucResultQuestCategoryHeader
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.pnlReview)
        Me.Controls.Add(Me.pnlAnswer)
        Me.Controls.Add(Me.pnlStandard)
        Me.Controls.Add(Me.lblBottomLine)
        Me.Controls.Add(Me.lblLeftLine)
        Me.Controls.Add(Me.lblRightLine)
        Me.Name = "ucResultQuestCategoryHeader"
        Me.Size = New System.Drawing.Size(990, 26)
        Me.pnlReview.ResumeLayout(False)
        Me.pnlAnswer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents pnlReview As System.Windows.Forms.Panel
    Friend WithEvents pcpReview As MOS2019.ucPictureCheckboxPanel
    Friend WithEvents pnlAnswer As System.Windows.Forms.Panel
    Friend WithEvents pbpAnswer As MOS2019.ucPictureButtonPanel
    Friend WithEvents pnlStandard As System.Windows.Forms.Panel
    Friend WithEvents lblBottomLine As System.Windows.Forms.Label
    Friend WithEvents lblLeftLine As System.Windows.Forms.Label
    Friend WithEvents lblRightLine As System.Windows.Forms.Label
End Class
