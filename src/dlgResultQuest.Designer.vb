<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgResultQuest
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgResultQuest))
        Me.btnYes = New System.Windows.Forms.Button()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.picResult = New System.Windows.Forms.PictureBox()
        Me.lblQuestNumber = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.pnlFooter.SuspendLayout()
        Me.pnlBody.SuspendLayout()
        CType(Me.picResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnYes
        '
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnYes.Location = New System.Drawing.Point(141, 10)
        Me.btnYes.Margin = New System.Windows.Forms.Padding(10)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(85, 30)
        Me.btnYes.TabIndex = 1
        Me.btnYes.Text = "OK"
        Me.btnYes.UseVisualStyleBackColor = True
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.btnYes)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 119)
        Me.pnlFooter.MaximumSize = New System.Drawing.Size(0, 50)
        Me.pnlFooter.MinimumSize = New System.Drawing.Size(0, 50)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(367, 50)
        Me.pnlFooter.TabIndex = 4
        '
        'pnlBody
        '
        Me.pnlBody.BackColor = System.Drawing.SystemColors.Window
        Me.pnlBody.Controls.Add(Me.lblResult)
        Me.pnlBody.Controls.Add(Me.picResult)
        Me.pnlBody.Controls.Add(Me.lblQuestNumber)
        Me.pnlBody.Controls.Add(Me.lblName)
        Me.pnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBody.Location = New System.Drawing.Point(0, 0)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(367, 119)
        Me.pnlBody.TabIndex = 0
        '
        'lblResult
        '
        Me.lblResult.AutoSize = True
        Me.lblResult.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblResult.Location = New System.Drawing.Point(158, 78)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(52, 14)
        Me.lblResult.TabIndex = 79
        Me.lblResult.Text = "正　解"
        '
        'picResult
        '
        Me.picResult.BackColor = System.Drawing.Color.Transparent
        Me.picResult.Location = New System.Drawing.Point(167, 45)
        Me.picResult.Name = "picResult"
        Me.picResult.Size = New System.Drawing.Size(30, 30)
        Me.picResult.TabIndex = 78
        Me.picResult.TabStop = False
        '
        'lblQuestNumber
        '
        Me.lblQuestNumber.AutoSize = True
        Me.lblQuestNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblQuestNumber.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblQuestNumber.Location = New System.Drawing.Point(120, 25)
        Me.lblQuestNumber.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQuestNumber.MaximumSize = New System.Drawing.Size(35, 16)
        Me.lblQuestNumber.MinimumSize = New System.Drawing.Size(35, 16)
        Me.lblQuestNumber.Name = "lblQuestNumber"
        Me.lblQuestNumber.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblQuestNumber.Size = New System.Drawing.Size(35, 16)
        Me.lblQuestNumber.TabIndex = 77
        Me.lblQuestNumber.Text = "(00)"
        Me.lblQuestNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblName.Location = New System.Drawing.Point(158, 28)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(53, 12)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "採点結果"
        '
        'dlgResultQuest
        '
        Me.AcceptButton = Me.btnYes
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(367, 169)
        Me.Controls.Add(Me.pnlBody)
        Me.Controls.Add(Me.pnlFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgResultQuest"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "dlgInputName"
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        CType(Me.picResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnYes As System.Windows.Forms.Button
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents pnlBody As System.Windows.Forms.Panel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblQuestNumber As System.Windows.Forms.Label
    Friend WithEvents picResult As System.Windows.Forms.PictureBox
    Friend WithEvents lblResult As System.Windows.Forms.Label
End Class
