<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAnswer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAnswer))
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.pcpAuto = New MOS2019.ucPictureCheckboxPanel
        Me.pcpSound = New MOS2019.ucPictureCheckboxPanel
        Me.pbpNext = New MOS2019.ucPictureButtonPanel
        Me.pbpPrev = New MOS2019.ucPictureButtonPanel
        Me.pbpClose = New MOS2019.ucPictureButtonPanel
        Me.pnlQuest = New System.Windows.Forms.Panel
        Me.pnlForm = New System.Windows.Forms.Panel
        Me.pnlExam = New MOS2019.AppPanel
        Me.pnlQuestList = New MOS2019.AppPanel
        Me.lblQuestHeaderLine = New System.Windows.Forms.Label
        Me.ucAnswer = New MOS2019.ucAnswer
        Me.pnlFooter.SuspendLayout()
        Me.pnlQuest.SuspendLayout()
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.pcpAuto)
        Me.pnlFooter.Controls.Add(Me.pcpSound)
        Me.pnlFooter.Controls.Add(Me.pbpNext)
        Me.pnlFooter.Controls.Add(Me.pbpPrev)
        Me.pnlFooter.Controls.Add(Me.pbpClose)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 657)
        Me.pnlFooter.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFooter.MaximumSize = New System.Drawing.Size(0, 39)
        Me.pnlFooter.MinimumSize = New System.Drawing.Size(0, 38)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1280, 38)
        Me.pnlFooter.TabIndex = 44
        '
        'pcpAuto
        '
        Me.pcpAuto.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pcpAuto.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pcpAuto.Checked = True
        Me.pcpAuto.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pcpAuto.Location = New System.Drawing.Point(144, 7)
        Me.pcpAuto.Name = "pcpAuto"
        Me.pcpAuto.Size = New System.Drawing.Size(110, 24)
        Me.pcpAuto.TabIndex = 1
        '
        'pcpSound
        '
        Me.pcpSound.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pcpSound.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pcpSound.Checked = True
        Me.pcpSound.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pcpSound.Location = New System.Drawing.Point(23, 7)
        Me.pcpSound.Name = "pcpSound"
        Me.pcpSound.Size = New System.Drawing.Size(110, 24)
        Me.pcpSound.TabIndex = 1
        '
        'pbpNext
        '
        Me.pbpNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbpNext.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpNext.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbpNext.Location = New System.Drawing.Point(663, 7)
        Me.pbpNext.Name = "pbpNext"
        Me.pbpNext.Size = New System.Drawing.Size(110, 24)
        Me.pbpNext.TabIndex = 0
        '
        'pbpPrev
        '
        Me.pbpPrev.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbpPrev.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpPrev.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbpPrev.Location = New System.Drawing.Point(545, 7)
        Me.pbpPrev.Name = "pbpPrev"
        Me.pbpPrev.Size = New System.Drawing.Size(110, 24)
        Me.pbpPrev.TabIndex = 0
        '
        'pbpClose
        '
        Me.pbpClose.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpClose.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpClose.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pbpClose.Location = New System.Drawing.Point(1184, 7)
        Me.pbpClose.Name = "pbpClose"
        Me.pbpClose.Size = New System.Drawing.Size(74, 24)
        Me.pbpClose.TabIndex = 0
        '
        'pnlQuest
        '
        Me.pnlQuest.BackColor = System.Drawing.Color.White
        Me.pnlQuest.Controls.Add(Me.pnlForm)
        Me.pnlQuest.Controls.Add(Me.pnlQuestList)
        Me.pnlQuest.Controls.Add(Me.lblQuestHeaderLine)
        Me.pnlQuest.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlQuest.Location = New System.Drawing.Point(0, 613)
        Me.pnlQuest.MaximumSize = New System.Drawing.Size(0, 44)
        Me.pnlQuest.MinimumSize = New System.Drawing.Size(0, 44)
        Me.pnlQuest.Name = "pnlQuest"
        Me.pnlQuest.Size = New System.Drawing.Size(1280, 44)
        Me.pnlQuest.TabIndex = 47
        '
        'pnlForm
        '
        Me.pnlForm.AutoScroll = True
        Me.pnlForm.Controls.Add(Me.pnlExam)
        Me.pnlForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlForm.Location = New System.Drawing.Point(0, 1)
        Me.pnlForm.Name = "pnlForm"
        Me.pnlForm.Size = New System.Drawing.Size(848, 43)
        Me.pnlForm.TabIndex = 83
        '
        'pnlExam
        '
        Me.pnlExam.AutoScroll = True
        Me.pnlExam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExam.Location = New System.Drawing.Point(0, 0)
        Me.pnlExam.Name = "pnlExam"
        Me.pnlExam.Size = New System.Drawing.Size(848, 43)
        Me.pnlExam.TabIndex = 2
        '
        'pnlQuestList
        '
        Me.pnlQuestList.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlQuestList.Location = New System.Drawing.Point(848, 1)
        Me.pnlQuestList.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlQuestList.MaximumSize = New System.Drawing.Size(432, 44)
        Me.pnlQuestList.MinimumSize = New System.Drawing.Size(432, 44)
        Me.pnlQuestList.Name = "pnlQuestList"
        Me.pnlQuestList.Size = New System.Drawing.Size(432, 44)
        Me.pnlQuestList.TabIndex = 10
        '
        'lblQuestHeaderLine
        '
        Me.lblQuestHeaderLine.BackColor = System.Drawing.Color.Black
        Me.lblQuestHeaderLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblQuestHeaderLine.Location = New System.Drawing.Point(0, 0)
        Me.lblQuestHeaderLine.MaximumSize = New System.Drawing.Size(0, 1)
        Me.lblQuestHeaderLine.MinimumSize = New System.Drawing.Size(0, 1)
        Me.lblQuestHeaderLine.Name = "lblQuestHeaderLine"
        Me.lblQuestHeaderLine.Size = New System.Drawing.Size(1280, 1)
        Me.lblQuestHeaderLine.TabIndex = 82
        '
        'ucAnswer
        '
        Me.ucAnswer.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ucAnswer.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ucAnswer.Location = New System.Drawing.Point(0, 0)
        Me.ucAnswer.Margin = New System.Windows.Forms.Padding(0)
        Me.ucAnswer.Name = "ucAnswer"
        Me.ucAnswer.Size = New System.Drawing.Size(1280, 615)
        Me.ucAnswer.TabIndex = 45
        '
        'dlgAnswer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1280, 695)
        Me.Controls.Add(Me.pnlQuest)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.ucAnswer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAnswer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "dlgAnswer"
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlQuest.ResumeLayout(False)
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbpClose As MOS2019.ucPictureButtonPanel
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents ucAnswer As MOS2019.ucAnswer
    Friend WithEvents pbpNext As MOS2019.ucPictureButtonPanel
    Friend WithEvents pbpPrev As MOS2019.ucPictureButtonPanel
    Friend WithEvents pnlQuest As System.Windows.Forms.Panel
    Friend WithEvents pcpAuto As MOS2019.ucPictureCheckboxPanel
    Friend WithEvents pcpSound As MOS2019.ucPictureCheckboxPanel
    Friend WithEvents lblQuestHeaderLine As System.Windows.Forms.Label
    Friend WithEvents pnlForm As System.Windows.Forms.Panel
    Friend WithEvents pnlExam As MOS2019.AppPanel
    Friend WithEvents pnlQuestList As MOS2019.AppPanel
End Class
