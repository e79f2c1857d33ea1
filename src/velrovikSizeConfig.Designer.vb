<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velrovikSizeConfig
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
        Me.trbSize = New System.Windows.Forms.TrackBar()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.btnPlus = New System.Windows.Forms.Button()
        CType(Me.trbSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trbSize
        '
        Me.trbSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.trbSize.LargeChange = 1
        Me.trbSize.Location = New System.Drawing.Point(36, 13)
        Me.trbSize.Margin = New System.Windows.Forms.Padding(0)
        Me.trbSize.Maximum = 5
        Me.trbSize.Minimum = 1
        Me.trbSize.Name = "trbSize"
        Me.trbSize.Size = New System.Drawing.Size(186, 45)
        Me.trbSize.TabIndex = 0
        Me.trbSize.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trbSize.Value = 1
        '
        'btnMinus
        '
        Me.btnMinus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnMinus.FlatAppearance.BorderSize = 0
        Me.btnMinus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinus.Location = New System.Drawing.Point(17, 12)
        Me.btnMinus.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(23, 23)
        Me.btnMinus.TabIndex = 2
        Me.btnMinus.Text = "－"
        Me.btnMinus.UseVisualStyleBackColor = True
        '
        'btnPlus
        '
        Me.btnPlus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPlus.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btnPlus.FlatAppearance.BorderSize = 0
        Me.btnPlus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlus.Location = New System.Drawing.Point(221, 12)
        Me.btnPlus.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(23, 23)
        Me.btnPlus.TabIndex = 3
        Me.btnPlus.Text = "＋"
        Me.btnPlus.UseMnemonic = False
        Me.btnPlus.UseVisualStyleBackColor = False
        '
        'velrovikSizeConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(260, 70)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnPlus)
        Me.Controls.Add(Me.btnMinus)
        Me.Controls.Add(Me.trbSize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "velrovikSizeConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "問題文の文字サイズ"
        CType(Me.trbSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents trbSize As System.Windows.Forms.TrackBar
    Friend WithEvents btnMinus As System.Windows.Forms.Button
    Friend WithEvents btnPlus As System.Windows.Forms.Button
End Class
