<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucResultStandard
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
		Me.lblTitle = New System.Windows.Forms.Label()
		Me.lblResult = New System.Windows.Forms.Label()
		Me.picRate = New System.Windows.Forms.PictureBox()
		Me.picStandardNo = New System.Windows.Forms.PictureBox()
		Me.lblLeftLine = New System.Windows.Forms.Label()
		Me.lblRightLine = New System.Windows.Forms.Label()
		CType(Me.picRate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picStandardNo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblTitle
		'
		Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblTitle.AutoSize = True
		Me.lblTitle.BackColor = System.Drawing.Color.White
		Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
		Me.lblTitle.ForeColor = System.Drawing.Color.Black
		Me.lblTitle.Location = New System.Drawing.Point(27, 8)
		Me.lblTitle.MaximumSize = New System.Drawing.Size(230, 36)
		Me.lblTitle.MinimumSize = New System.Drawing.Size(230, 12)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(230, 13)
		Me.lblTitle.TabIndex = 37
		Me.lblTitle.Text = "カテゴリ"
		'
		'lblResult
		'
		Me.lblResult.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.lblResult.BackColor = System.Drawing.Color.White
		Me.lblResult.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
		Me.lblResult.ForeColor = System.Drawing.Color.Black
		Me.lblResult.Location = New System.Drawing.Point(490, 8)
		Me.lblResult.Name = "lblResult"
		Me.lblResult.Size = New System.Drawing.Size(146, 12)
		Me.lblResult.TabIndex = 37
		Me.lblResult.Text = "２５タスク中２５タスク正答"
		Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'picRate
		'
		Me.picRate.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.picRate.Location = New System.Drawing.Point(255, 1)
		Me.picRate.Name = "picRate"
		Me.picRate.Size = New System.Drawing.Size(247, 25)
		Me.picRate.TabIndex = 42
		Me.picRate.TabStop = False
		'
		'picStandardNo
		'
		Me.picStandardNo.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.picStandardNo.Location = New System.Drawing.Point(12, 7)
		Me.picStandardNo.Name = "picStandardNo"
		Me.picStandardNo.Size = New System.Drawing.Size(13, 13)
		Me.picStandardNo.TabIndex = 43
		Me.picStandardNo.TabStop = False
		'
		'lblLeftLine
		'
		Me.lblLeftLine.BackColor = System.Drawing.Color.Black
		Me.lblLeftLine.Dock = System.Windows.Forms.DockStyle.Left
		Me.lblLeftLine.Location = New System.Drawing.Point(0, 0)
		Me.lblLeftLine.MaximumSize = New System.Drawing.Size(1, 0)
		Me.lblLeftLine.MinimumSize = New System.Drawing.Size(1, 27)
		Me.lblLeftLine.Name = "lblLeftLine"
		Me.lblLeftLine.Size = New System.Drawing.Size(1, 27)
		Me.lblLeftLine.TabIndex = 81
		'
		'lblRightLine
		'
		Me.lblRightLine.BackColor = System.Drawing.Color.Black
		Me.lblRightLine.Dock = System.Windows.Forms.DockStyle.Right
		Me.lblRightLine.Location = New System.Drawing.Point(649, 0)
		Me.lblRightLine.MaximumSize = New System.Drawing.Size(1, 0)
		Me.lblRightLine.MinimumSize = New System.Drawing.Size(1, 27)
		Me.lblRightLine.Name = "lblRightLine"
		Me.lblRightLine.Size = New System.Drawing.Size(1, 27)
		Me.lblRightLine.TabIndex = 82
		'
		'ucResultStandard
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.picStandardNo)
		Me.Controls.Add(Me.lblRightLine)
		Me.Controls.Add(Me.lblLeftLine)
		Me.Controls.Add(Me.picRate)
		Me.Controls.Add(Me.lblResult)
		Me.Controls.Add(Me.lblTitle)
		Me.Name = "ucResultStandard"
		Me.Size = New System.Drawing.Size(650, 27)
		CType(Me.picRate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picStandardNo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents lblResult As System.Windows.Forms.Label
	Friend WithEvents picRate As System.Windows.Forms.PictureBox
	Friend WithEvents picStandardNo As System.Windows.Forms.PictureBox
	Friend WithEvents lblLeftLine As System.Windows.Forms.Label
	Friend WithEvents lblRightLine As System.Windows.Forms.Label

End Class
