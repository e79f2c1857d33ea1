<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAnswerQuest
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
        Me.pcpCase1 = New MOS2019.ucPictureCheckboxPanel()
        Me.lblQuestNo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'pcpCase1
        '
        Me.pcpCase1.Location = New System.Drawing.Point(2, 1)
        Me.pcpCase1.Name = "pcpCase1"
        Me.pcpCase1.Size = New System.Drawing.Size(14, 14)
        Me.pcpCase1.TabIndex = 0
        '
        'lblQuestNo
        '
        Me.lblQuestNo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblQuestNo.Location = New System.Drawing.Point(17, 0)
        Me.lblQuestNo.Name = "lblQuestNo"
        Me.lblQuestNo.Size = New System.Drawing.Size(20, 16)
        Me.lblQuestNo.TabIndex = 1
        Me.lblQuestNo.Text = "0"
        Me.lblQuestNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucAnswerQuest
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblQuestNo)
        Me.Controls.Add(Me.pcpCase1)
        Me.Name = "ucAnswerQuest"
        Me.Size = New System.Drawing.Size(38, 16)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcpCase1 As MOS2019.ucPictureCheckboxPanel
    Friend WithEvents lblQuestNo As System.Windows.Forms.Label
End Class
