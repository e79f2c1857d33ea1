<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPrintResultStandard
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
        Me.lblRate = New System.Windows.Forms.Label()
        Me.picStandardNo = New System.Windows.Forms.PictureBox()
        CType(Me.picStandardNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(30, 6)
        Me.lblTitle.MaximumSize = New System.Drawing.Size(370, 54)
        Me.lblTitle.MinimumSize = New System.Drawing.Size(360, 18)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(360, 18)
        Me.lblTitle.TabIndex = 37
        Me.lblTitle.Text = "セルやワークシートの書式設定"
        '
        'lblRate
        '
        Me.lblRate.BackColor = System.Drawing.Color.Transparent
        Me.lblRate.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRate.ForeColor = System.Drawing.Color.Black
        Me.lblRate.Location = New System.Drawing.Point(390, 6)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(60, 18)
        Me.lblRate.TabIndex = 37
        Me.lblRate.Text = "100%"
        Me.lblRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picStandardNo
        '
        Me.picStandardNo.Location = New System.Drawing.Point(0, 9)
        Me.picStandardNo.Name = "picStandardNo"
        Me.picStandardNo.Size = New System.Drawing.Size(13, 13)
        Me.picStandardNo.TabIndex = 43
        Me.picStandardNo.TabStop = False
        '
        'ucPrintResultStandard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblRate)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.picStandardNo)
        Me.Name = "ucPrintResultStandard"
        Me.Size = New System.Drawing.Size(575, 30)
        CType(Me.picStandardNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents picStandardNo As System.Windows.Forms.PictureBox

End Class
