<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velrovikPrintResult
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
        Me.pnlPrint = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblNameTitle = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblExam = New System.Windows.Forms.Label()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblExamTime = New System.Windows.Forms.Label()
        Me.lblReviewTime = New System.Windows.Forms.Label()
        Me.lblRate = New System.Windows.Forms.Label()
        Me.picRadar = New System.Windows.Forms.PictureBox()
        Me.pnlPrint.SuspendLayout()
        CType(Me.picRadar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrint
        '
        Me.pnlPrint.BackColor = System.Drawing.Color.White
        Me.pnlPrint.Controls.Add(Me.picRadar)
        Me.pnlPrint.Controls.Add(Me.lblRate)
        Me.pnlPrint.Controls.Add(Me.lblReviewTime)
        Me.pnlPrint.Controls.Add(Me.lblExamTime)
        Me.pnlPrint.Controls.Add(Me.lblStartDate)
        Me.pnlPrint.Controls.Add(Me.lblExam)
        Me.pnlPrint.Controls.Add(Me.lblName)
        Me.pnlPrint.Controls.Add(Me.lblNameTitle)
        Me.pnlPrint.Controls.Add(Me.lblTitle)
        Me.pnlPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrint.Location = New System.Drawing.Point(0, 0)
        Me.pnlPrint.Name = "pnlPrint"
        Me.pnlPrint.Size = New System.Drawing.Size(830, 1170)
        Me.pnlPrint.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(20, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(790, 30)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "模擬試験 結果"
        '
        'lblNameTitle
        '
        Me.lblNameTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNameTitle.Location = New System.Drawing.Point(20, 44)
        Me.lblNameTitle.Name = "lblNameTitle"
        Me.lblNameTitle.Size = New System.Drawing.Size(60, 20)
        Me.lblNameTitle.TabIndex = 1
        Me.lblNameTitle.Text = "氏名："
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblName.Location = New System.Drawing.Point(80, 44)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(380, 20)
        Me.lblName.TabIndex = 2
        '
        'lblExam
        '
        Me.lblExam.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExam.Location = New System.Drawing.Point(20, 70)
        Me.lblExam.Name = "lblExam"
        Me.lblExam.Size = New System.Drawing.Size(440, 20)
        Me.lblExam.TabIndex = 3
        '
        'lblStartDate
        '
        Me.lblStartDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStartDate.Location = New System.Drawing.Point(20, 96)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(440, 20)
        Me.lblStartDate.TabIndex = 4
        '
        'lblExamTime
        '
        Me.lblExamTime.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExamTime.Location = New System.Drawing.Point(20, 122)
        Me.lblExamTime.Name = "lblExamTime"
        Me.lblExamTime.Size = New System.Drawing.Size(440, 20)
        Me.lblExamTime.TabIndex = 5
        '
        'lblReviewTime
        '
        Me.lblReviewTime.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReviewTime.Location = New System.Drawing.Point(20, 148)
        Me.lblReviewTime.Name = "lblReviewTime"
        Me.lblReviewTime.Size = New System.Drawing.Size(440, 20)
        Me.lblReviewTime.TabIndex = 6
        '
        'lblRate
        '
        Me.lblRate.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRate.Location = New System.Drawing.Point(20, 174)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(440, 20)
        Me.lblRate.TabIndex = 7
        '
        'picRadar
        '
        Me.picRadar.Location = New System.Drawing.Point(480, 44)
        Me.picRadar.Name = "picRadar"
        Me.picRadar.Size = New System.Drawing.Size(330, 163)
        Me.picRadar.TabIndex = 8
        Me.picRadar.TabStop = False
        '
        'velrovikPrintResult
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(830, 1170)
        Me.Controls.Add(Me.pnlPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "velrovikPrintResult"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlPrint.ResumeLayout(False)
        CType(Me.picRadar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPrint As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblNameTitle As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblExam As System.Windows.Forms.Label
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblExamTime As System.Windows.Forms.Label
    Friend WithEvents lblReviewTime As System.Windows.Forms.Label
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents picRadar As System.Windows.Forms.PictureBox

End Class
