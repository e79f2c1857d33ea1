<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucExamQuest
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
        Me.pcpCheck = New MOS2019.ucPictureCheckboxPanel()
        Me.pnlAnswer = New System.Windows.Forms.Panel()
        Me.pbpAnswer = New MOS2019.ucPictureButtonPanel()
        Me.pnlAnswer.SuspendLayout()
        Me.SuspendLayout()
        '
        'pcpCheck
        '
        Me.pcpCheck.Location = New System.Drawing.Point(4, 4)
        Me.pcpCheck.Name = "pcpCheck"
        Me.pcpCheck.Size = New System.Drawing.Size(16, 16)
        Me.pcpCheck.TabIndex = 0
        '
        'pnlAnswer
        '
        Me.pnlAnswer.Controls.Add(Me.pbpAnswer)
        Me.pnlAnswer.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAnswer.Location = New System.Drawing.Point(130, 0)
        Me.pnlAnswer.Name = "pnlAnswer"
        Me.pnlAnswer.Size = New System.Drawing.Size(70, 24)
        Me.pnlAnswer.TabIndex = 1
        '
        'pbpAnswer
        '
        Me.pbpAnswer.Location = New System.Drawing.Point(10, 2)
        Me.pbpAnswer.Name = "pbpAnswer"
        Me.pbpAnswer.Size = New System.Drawing.Size(50, 19)
        Me.pbpAnswer.TabIndex = 0
        '
        'ucExamQuest
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlAnswer)
        Me.Controls.Add(Me.pcpCheck)
        Me.Name = "ucExamQuest"
        Me.Size = New System.Drawing.Size(200, 24)
        Me.pnlAnswer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcpCheck As MOS2019.ucPictureCheckboxPanel
    Friend WithEvents pnlAnswer As System.Windows.Forms.Panel
    Friend WithEvents pbpAnswer As MOS2019.ucPictureButtonPanel
End Class
