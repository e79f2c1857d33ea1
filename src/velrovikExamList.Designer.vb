<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velrovikExamList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.pnlTitle = New System.Windows.Forms.Panel
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlButtom = New System.Windows.Forms.Panel
        Me.pnlHead = New System.Windows.Forms.Panel
        Me.pnlHeadLabel3 = New System.Windows.Forms.Label
        Me.pnlHeadLabel2 = New System.Windows.Forms.Label
        Me.pnlHeadLabel1 = New System.Windows.Forms.Label
        Me.pnlExamList = New MOS2019.AppPanel
        Me.AppPanel1 = New MOS2019.AppPanel
        Me.AppPanel2 = New MOS2019.AppPanel
        Me.pbpExit = New MOS2019.ucPictureButtonPanel
        Me.pnlTitle.SuspendLayout()
        Me.pnlButtom.SuspendLayout()
        Me.pnlHead.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.White
        Me.pnlTitle.Controls.Add(Me.lblTime)
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(753, 80)
        Me.pnlTitle.TabIndex = 1
        '
        'lblTime
        '
        Me.lblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTime.AutoSize = True
        Me.lblTime.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTime.Location = New System.Drawing.Point(643, 29)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(88, 24)
        Me.lblTime.TabIndex = 1
        Me.lblTime.Text = "00:00:00"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 25)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(145, 28)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "レビューページ"
        '
        'pnlButtom
        '
        Me.pnlButtom.Controls.Add(Me.pbpExit)
        Me.pnlButtom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtom.Location = New System.Drawing.Point(0, 620)
        Me.pnlButtom.MaximumSize = New System.Drawing.Size(0, 38)
        Me.pnlButtom.MinimumSize = New System.Drawing.Size(0, 38)
        Me.pnlButtom.Name = "pnlButtom"
        Me.pnlButtom.Size = New System.Drawing.Size(753, 38)
        Me.pnlButtom.TabIndex = 8
        '
        'pnlHead
        '
        Me.pnlHead.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlHead.Controls.Add(Me.pnlHeadLabel3)
        Me.pnlHead.Controls.Add(Me.pnlHeadLabel2)
        Me.pnlHead.Controls.Add(Me.pnlHeadLabel1)
        Me.pnlHead.Location = New System.Drawing.Point(12, 96)
        Me.pnlHead.MaximumSize = New System.Drawing.Size(729, 33)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(729, 33)
        Me.pnlHead.TabIndex = 9
        '
        'pnlHeadLabel3
        '
        Me.pnlHeadLabel3.AutoSize = True
        Me.pnlHeadLabel3.Font = New System.Drawing.Font("メイリオ", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlHeadLabel3.ForeColor = System.Drawing.Color.White
        Me.pnlHeadLabel3.Location = New System.Drawing.Point(548, 7)
        Me.pnlHeadLabel3.Name = "pnlHeadLabel3"
        Me.pnlHeadLabel3.Size = New System.Drawing.Size(66, 21)
        Me.pnlHeadLabel3.TabIndex = 2
        Me.pnlHeadLabel3.Text = "解答済み"
        '
        'pnlHeadLabel2
        '
        Me.pnlHeadLabel2.AutoSize = True
        Me.pnlHeadLabel2.Font = New System.Drawing.Font("メイリオ", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlHeadLabel2.ForeColor = System.Drawing.Color.White
        Me.pnlHeadLabel2.Location = New System.Drawing.Point(658, 7)
        Me.pnlHeadLabel2.Name = "pnlHeadLabel2"
        Me.pnlHeadLabel2.Size = New System.Drawing.Size(38, 21)
        Me.pnlHeadLabel2.TabIndex = 1
        Me.pnlHeadLabel2.Text = "付箋"
        '
        'pnlHeadLabel1
        '
        Me.pnlHeadLabel1.AutoSize = True
        Me.pnlHeadLabel1.Font = New System.Drawing.Font("メイリオ", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlHeadLabel1.ForeColor = System.Drawing.Color.White
        Me.pnlHeadLabel1.Location = New System.Drawing.Point(55, 7)
        Me.pnlHeadLabel1.Name = "pnlHeadLabel1"
        Me.pnlHeadLabel1.Size = New System.Drawing.Size(38, 21)
        Me.pnlHeadLabel1.TabIndex = 0
        Me.pnlHeadLabel1.Text = "問題"
        '
        'pnlExamList
        '
        Me.pnlExamList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlExamList.AutoScroll = True
        Me.pnlExamList.ForeColor = System.Drawing.Color.White
        Me.pnlExamList.Location = New System.Drawing.Point(13, 128)
        Me.pnlExamList.MinimumSize = New System.Drawing.Size(400, 0)
        Me.pnlExamList.Name = "pnlExamList"
        Me.pnlExamList.Size = New System.Drawing.Size(729, 490)
        Me.pnlExamList.TabIndex = 0
        '
        'AppPanel1
        '
        Me.AppPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.AppPanel1.AutoScroll = True
        Me.AppPanel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.AppPanel1.ForeColor = System.Drawing.Color.White
        Me.AppPanel1.Location = New System.Drawing.Point(13, 129)
        Me.AppPanel1.MinimumSize = New System.Drawing.Size(400, 0)
        Me.AppPanel1.Name = "AppPanel1"
        Me.AppPanel1.Size = New System.Drawing.Size(728, 490)
        Me.AppPanel1.TabIndex = 99
        '
        'AppPanel2
        '
        Me.AppPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.AppPanel2.AutoScroll = True
        Me.AppPanel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.AppPanel2.ForeColor = System.Drawing.Color.White
        Me.AppPanel2.Location = New System.Drawing.Point(13, 129)
        Me.AppPanel2.MinimumSize = New System.Drawing.Size(400, 0)
        Me.AppPanel2.Name = "AppPanel2"
        Me.AppPanel2.Size = New System.Drawing.Size(729, 490)
        Me.AppPanel2.TabIndex = 99
        '
        'pbpExit
        '
        Me.pbpExit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpExit.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpExit.Location = New System.Drawing.Point(636, 7)
        Me.pbpExit.Name = "pbpExit"
        Me.pbpExit.Size = New System.Drawing.Size(95, 24)
        Me.pbpExit.TabIndex = 7
        '
        'velrovikExamList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(753, 658)
        Me.Controls.Add(Me.pnlExamList)
        Me.Controls.Add(Me.AppPanel1)
        Me.Controls.Add(Me.AppPanel2)
        Me.Controls.Add(Me.pnlHead)
        Me.Controls.Add(Me.pnlButtom)
        Me.Controls.Add(Me.pnlTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "velrovikExamList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "velrovikExamList"
        Me.TopMost = True
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnlButtom.ResumeLayout(False)
        Me.pnlHead.ResumeLayout(False)
        Me.pnlHead.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlExamList As MOS2019.AppPanel
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pbpExit As MOS2019.ucPictureButtonPanel
    Friend WithEvents pnlButtom As System.Windows.Forms.Panel
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents pnlHeadLabel3 As System.Windows.Forms.Label
    Friend WithEvents pnlHeadLabel2 As System.Windows.Forms.Label
    Friend WithEvents pnlHeadLabel1 As System.Windows.Forms.Label
    Friend WithEvents AppPanel1 As MOS2019.AppPanel
    Friend WithEvents AppPanel2 As MOS2019.AppPanel
End Class
