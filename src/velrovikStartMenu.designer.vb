<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velrovikStartMenu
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
        Me.components = New System.ComponentModel.Container()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbpAnswer = New MOS2019.ucPictureButtonPanel()
        Me.pbpHistory = New MOS2019.ucPictureButtonPanel()
        Me.pbpExit = New MOS2019.ucPictureButtonPanel()
        Me.ttpHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlExam = New System.Windows.Forms.Panel()
        Me.pcpExam06 = New MOS2019.ucPictureCheckboxPanel()
        Me.pcpExam01 = New MOS2019.ucPictureCheckboxPanel()
        Me.pcpExam03 = New MOS2019.ucPictureCheckboxPanel()
        Me.pcpExam04 = New MOS2019.ucPictureCheckboxPanel()
        Me.pcpExam02 = New MOS2019.ucPictureCheckboxPanel()
        Me.pcpExam05 = New MOS2019.ucPictureCheckboxPanel()
        Me.picExamHeader = New System.Windows.Forms.PictureBox()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.PctHeadRight = New System.Windows.Forms.PictureBox()
        Me.PctHeadLeft = New System.Windows.Forms.PictureBox()
        Me.picMenu = New System.Windows.Forms.PictureBox()
        Me.pnlExamOption = New System.Windows.Forms.Panel()
        Me.pnlOption3 = New System.Windows.Forms.Panel()
        Me.pbpUseAnswerCheckBox = New MOS2019.ucPictureCheckboxPanel()
        Me.chkUseAnswer = New System.Windows.Forms.CheckBox()
        Me.pbpUseAnswerHelp = New MOS2019.ucPictureButtonPanel()
        Me.pnlOption2 = New System.Windows.Forms.Panel()
        Me.pbpUseResultCheckBox = New MOS2019.ucPictureCheckboxPanel()
        Me.chkUseResult = New System.Windows.Forms.CheckBox()
        Me.pbpUseResultHelp = New MOS2019.ucPictureButtonPanel()
        Me.pnlOption = New System.Windows.Forms.Panel()
        Me.pbpUseTimeCountHelp = New MOS2019.ucPictureButtonPanel()
        Me.pbpUseTimeCountCheckBox = New MOS2019.ucPictureCheckboxPanel()
        Me.chkUseTimeCount = New System.Windows.Forms.CheckBox()
        Me.picExamOptionHeader = New System.Windows.Forms.PictureBox()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.pnlStart = New System.Windows.Forms.Panel()
        Me.pbpStart = New MOS2019.ucPictureButtonPanel()
        Me.pbpStartOff = New MOS2019.ucPictureButtonPanel()
        Me.picStartHeader = New System.Windows.Forms.PictureBox()
        Me.pnlFooter.SuspendLayout()
        Me.pnlExam.SuspendLayout()
        CType(Me.picExamHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMenu.SuspendLayout()
        CType(Me.PctHeadRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctHeadLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExamOption.SuspendLayout()
        Me.pnlOption3.SuspendLayout()
        Me.pnlOption2.SuspendLayout()
        Me.pnlOption.SuspendLayout()
        CType(Me.picExamOptionHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStart.SuspendLayout()
        CType(Me.picStartHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(1183, 9)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(50, 12)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "00-000"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.Label1)
        Me.pnlFooter.Controls.Add(Me.pbpAnswer)
        Me.pnlFooter.Controls.Add(Me.pbpHistory)
        Me.pnlFooter.Controls.Add(Me.pbpExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 651)
        Me.pnlFooter.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFooter.MaximumSize = New System.Drawing.Size(0, 38)
        Me.pnlFooter.MinimumSize = New System.Drawing.Size(0, 38)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1264, 38)
        Me.pnlFooter.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(47, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "© 2020 Sample Learning Co."
        '
        'pbpAnswer
        '
        Me.pbpAnswer.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpAnswer.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpAnswer.Location = New System.Drawing.Point(957, 7)
        Me.pbpAnswer.Name = "pbpAnswer"
        Me.pbpAnswer.Size = New System.Drawing.Size(88, 24)
        Me.pbpAnswer.TabIndex = 7
        '
        'pbpHistory
        '
        Me.pbpHistory.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpHistory.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpHistory.Location = New System.Drawing.Point(1051, 7)
        Me.pbpHistory.Name = "pbpHistory"
        Me.pbpHistory.Size = New System.Drawing.Size(88, 24)
        Me.pbpHistory.TabIndex = 6
        '
        'pbpExit
        '
        Me.pbpExit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpExit.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpExit.Location = New System.Drawing.Point(1145, 7)
        Me.pbpExit.Name = "pbpExit"
        Me.pbpExit.Size = New System.Drawing.Size(88, 24)
        Me.pbpExit.TabIndex = 5
        '
        'ttpHelp
        '
        Me.ttpHelp.AutomaticDelay = 0
        '
        'pnlExam
        '
        Me.pnlExam.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlExam.Controls.Add(Me.pcpExam06)
        Me.pnlExam.Controls.Add(Me.pcpExam01)
        Me.pnlExam.Controls.Add(Me.pcpExam03)
        Me.pnlExam.Controls.Add(Me.pcpExam04)
        Me.pnlExam.Controls.Add(Me.pcpExam02)
        Me.pnlExam.Controls.Add(Me.pcpExam05)
        Me.pnlExam.Location = New System.Drawing.Point(87, 249)
        Me.pnlExam.Name = "pnlExam"
        Me.pnlExam.Size = New System.Drawing.Size(504, 389)
        Me.pnlExam.TabIndex = 10
        '
        'pcpExam06
        '
        Me.pcpExam06.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pcpExam06.Checked = False
        Me.pcpExam06.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcpExam06.Location = New System.Drawing.Point(30, 326)
        Me.pcpExam06.Name = "pcpExam06"
        Me.pcpExam06.Size = New System.Drawing.Size(454, 50)
        Me.pcpExam06.TabIndex = 11
        '
        'pcpExam01
        '
        Me.pcpExam01.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pcpExam01.Checked = False
        Me.pcpExam01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcpExam01.Location = New System.Drawing.Point(30, 8)
        Me.pcpExam01.Name = "pcpExam01"
        Me.pcpExam01.Size = New System.Drawing.Size(454, 50)
        Me.pcpExam01.TabIndex = 3
        '
        'pcpExam03
        '
        Me.pcpExam03.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pcpExam03.Checked = False
        Me.pcpExam03.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcpExam03.Location = New System.Drawing.Point(30, 134)
        Me.pcpExam03.Name = "pcpExam03"
        Me.pcpExam03.Size = New System.Drawing.Size(454, 50)
        Me.pcpExam03.TabIndex = 3
        '
        'pcpExam04
        '
        Me.pcpExam04.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pcpExam04.Checked = False
        Me.pcpExam04.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcpExam04.Location = New System.Drawing.Point(30, 198)
        Me.pcpExam04.Name = "pcpExam04"
        Me.pcpExam04.Size = New System.Drawing.Size(454, 50)
        Me.pcpExam04.TabIndex = 3
        '
        'pcpExam02
        '
        Me.pcpExam02.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pcpExam02.Checked = False
        Me.pcpExam02.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcpExam02.Location = New System.Drawing.Point(30, 72)
        Me.pcpExam02.Name = "pcpExam02"
        Me.pcpExam02.Size = New System.Drawing.Size(454, 50)
        Me.pcpExam02.TabIndex = 3
        '
        'pcpExam05
        '
        Me.pcpExam05.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pcpExam05.Checked = False
        Me.pcpExam05.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcpExam05.Location = New System.Drawing.Point(30, 262)
        Me.pcpExam05.Name = "pcpExam05"
        Me.pcpExam05.Size = New System.Drawing.Size(454, 50)
        Me.pcpExam05.TabIndex = 3
        '
        'picExamHeader
        '
        Me.picExamHeader.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picExamHeader.Location = New System.Drawing.Point(117, 206)
        Me.picExamHeader.Name = "picExamHeader"
        Me.picExamHeader.Size = New System.Drawing.Size(454, 35)
        Me.picExamHeader.TabIndex = 10
        Me.picExamHeader.TabStop = False
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.PctHeadRight)
        Me.pnlMenu.Controls.Add(Me.PctHeadLeft)
        Me.pnlMenu.Controls.Add(Me.picExamHeader)
        Me.pnlMenu.Controls.Add(Me.lblVersion)
        Me.pnlMenu.Controls.Add(Me.picMenu)
        Me.pnlMenu.Controls.Add(Me.pnlExamOption)
        Me.pnlMenu.Controls.Add(Me.pnlTitle)
        Me.pnlMenu.Controls.Add(Me.pnlStart)
        Me.pnlMenu.Controls.Add(Me.pnlExam)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMenu.Location = New System.Drawing.Point(0, 0)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(1264, 651)
        Me.pnlMenu.TabIndex = 7
        '
        'PctHeadRight
        '
        Me.PctHeadRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PctHeadRight.BackColor = System.Drawing.Color.Transparent
        Me.PctHeadRight.Location = New System.Drawing.Point(694, 68)
        Me.PctHeadRight.Name = "PctHeadRight"
        Me.PctHeadRight.Size = New System.Drawing.Size(530, 105)
        Me.PctHeadRight.TabIndex = 17
        Me.PctHeadRight.TabStop = False
        '
        'PctHeadLeft
        '
        Me.PctHeadLeft.BackColor = System.Drawing.Color.Transparent
        Me.PctHeadLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PctHeadLeft.Location = New System.Drawing.Point(32, 26)
        Me.PctHeadLeft.Name = "PctHeadLeft"
        Me.PctHeadLeft.Size = New System.Drawing.Size(198, 142)
        Me.PctHeadLeft.TabIndex = 16
        Me.PctHeadLeft.TabStop = False
        '
        'picMenu
        '
        Me.picMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picMenu.Location = New System.Drawing.Point(0, 0)
        Me.picMenu.Name = "picMenu"
        Me.picMenu.Size = New System.Drawing.Size(1264, 185)
        Me.picMenu.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMenu.TabIndex = 14
        Me.picMenu.TabStop = False
        '
        'pnlExamOption
        '
        Me.pnlExamOption.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlExamOption.Controls.Add(Me.pnlOption3)
        Me.pnlExamOption.Controls.Add(Me.pnlOption2)
        Me.pnlExamOption.Controls.Add(Me.pnlOption)
        Me.pnlExamOption.Controls.Add(Me.picExamOptionHeader)
        Me.pnlExamOption.Location = New System.Drawing.Point(665, 206)
        Me.pnlExamOption.Name = "pnlExamOption"
        Me.pnlExamOption.Size = New System.Drawing.Size(503, 232)
        Me.pnlExamOption.TabIndex = 11
        '
        'pnlOption3
        '
        Me.pnlOption3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlOption3.Controls.Add(Me.pbpUseAnswerCheckBox)
        Me.pnlOption3.Controls.Add(Me.chkUseAnswer)
        Me.pnlOption3.Controls.Add(Me.pbpUseAnswerHelp)
        Me.pnlOption3.Location = New System.Drawing.Point(30, 129)
        Me.pnlOption3.Name = "pnlOption3"
        Me.pnlOption3.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlOption3.Size = New System.Drawing.Size(439, 42)
        Me.pnlOption3.TabIndex = 13
        '
        'pbpUseAnswerCheckBox
        '
        Me.pbpUseAnswerCheckBox.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpUseAnswerCheckBox.Checked = False
        Me.pbpUseAnswerCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbpUseAnswerCheckBox.Location = New System.Drawing.Point(26, 11)
        Me.pbpUseAnswerCheckBox.Name = "pbpUseAnswerCheckBox"
        Me.pbpUseAnswerCheckBox.Size = New System.Drawing.Size(21, 21)
        Me.pbpUseAnswerCheckBox.TabIndex = 12
        '
        'chkUseAnswer
        '
        Me.chkUseAnswer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkUseAnswer.BackColor = System.Drawing.Color.Transparent
        Me.chkUseAnswer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseAnswer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkUseAnswer.Location = New System.Drawing.Point(27, 11)
        Me.chkUseAnswer.Name = "chkUseAnswer"
        Me.chkUseAnswer.Size = New System.Drawing.Size(213, 21)
        Me.chkUseAnswer.TabIndex = 2
        Me.chkUseAnswer.UseVisualStyleBackColor = False
        '
        'pbpUseAnswerHelp
        '
        Me.pbpUseAnswerHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbpUseAnswerHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbpUseAnswerHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbpUseAnswerHelp.Location = New System.Drawing.Point(240, 12)
        Me.pbpUseAnswerHelp.Name = "pbpUseAnswerHelp"
        Me.pbpUseAnswerHelp.Size = New System.Drawing.Size(18, 18)
        Me.pbpUseAnswerHelp.TabIndex = 7
        '
        'pnlOption2
        '
        Me.pnlOption2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlOption2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlOption2.Controls.Add(Me.pbpUseResultCheckBox)
        Me.pnlOption2.Controls.Add(Me.chkUseResult)
        Me.pnlOption2.Controls.Add(Me.pbpUseResultHelp)
        Me.pnlOption2.Location = New System.Drawing.Point(30, 85)
        Me.pnlOption2.Name = "pnlOption2"
        Me.pnlOption2.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlOption2.Size = New System.Drawing.Size(439, 42)
        Me.pnlOption2.TabIndex = 12
        '
        'pbpUseResultCheckBox
        '
        Me.pbpUseResultCheckBox.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpUseResultCheckBox.Checked = False
        Me.pbpUseResultCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbpUseResultCheckBox.Location = New System.Drawing.Point(26, 11)
        Me.pbpUseResultCheckBox.Name = "pbpUseResultCheckBox"
        Me.pbpUseResultCheckBox.Size = New System.Drawing.Size(21, 21)
        Me.pbpUseResultCheckBox.TabIndex = 11
        '
        'chkUseResult
        '
        Me.chkUseResult.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkUseResult.BackColor = System.Drawing.Color.Transparent
        Me.chkUseResult.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseResult.ForeColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkUseResult.Location = New System.Drawing.Point(29, 11)
        Me.chkUseResult.Name = "chkUseResult"
        Me.chkUseResult.Size = New System.Drawing.Size(157, 21)
        Me.chkUseResult.TabIndex = 2
        Me.chkUseResult.UseVisualStyleBackColor = False
        '
        'pbpUseResultHelp
        '
        Me.pbpUseResultHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbpUseResultHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbpUseResultHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbpUseResultHelp.Location = New System.Drawing.Point(186, 12)
        Me.pbpUseResultHelp.Name = "pbpUseResultHelp"
        Me.pbpUseResultHelp.Size = New System.Drawing.Size(18, 18)
        Me.pbpUseResultHelp.TabIndex = 7
        '
        'pnlOption
        '
        Me.pnlOption.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlOption.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlOption.Controls.Add(Me.pbpUseTimeCountHelp)
        Me.pnlOption.Controls.Add(Me.pbpUseTimeCountCheckBox)
        Me.pnlOption.Controls.Add(Me.chkUseTimeCount)
        Me.pnlOption.Location = New System.Drawing.Point(30, 41)
        Me.pnlOption.Name = "pnlOption"
        Me.pnlOption.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlOption.Size = New System.Drawing.Size(439, 42)
        Me.pnlOption.TabIndex = 11
        '
        'pbpUseTimeCountHelp
        '
        Me.pbpUseTimeCountHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbpUseTimeCountHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbpUseTimeCountHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbpUseTimeCountHelp.Location = New System.Drawing.Point(234, 12)
        Me.pbpUseTimeCountHelp.Name = "pbpUseTimeCountHelp"
        Me.pbpUseTimeCountHelp.Size = New System.Drawing.Size(18, 18)
        Me.pbpUseTimeCountHelp.TabIndex = 7
        '
        'pbpUseTimeCountCheckBox
        '
        Me.pbpUseTimeCountCheckBox.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpUseTimeCountCheckBox.Checked = False
        Me.pbpUseTimeCountCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbpUseTimeCountCheckBox.Location = New System.Drawing.Point(26, 11)
        Me.pbpUseTimeCountCheckBox.Name = "pbpUseTimeCountCheckBox"
        Me.pbpUseTimeCountCheckBox.Size = New System.Drawing.Size(21, 21)
        Me.pbpUseTimeCountCheckBox.TabIndex = 10
        '
        'chkUseTimeCount
        '
        Me.chkUseTimeCount.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkUseTimeCount.BackColor = System.Drawing.Color.Transparent
        Me.chkUseTimeCount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseTimeCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkUseTimeCount.Location = New System.Drawing.Point(30, 11)
        Me.chkUseTimeCount.Name = "chkUseTimeCount"
        Me.chkUseTimeCount.Size = New System.Drawing.Size(209, 21)
        Me.chkUseTimeCount.TabIndex = 2
        Me.chkUseTimeCount.UseVisualStyleBackColor = False
        '
        'picExamOptionHeader
        '
        Me.picExamOptionHeader.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picExamOptionHeader.Location = New System.Drawing.Point(30, 0)
        Me.picExamOptionHeader.Name = "picExamOptionHeader"
        Me.picExamOptionHeader.Size = New System.Drawing.Size(438, 35)
        Me.picExamOptionHeader.TabIndex = 10
        Me.picExamOptionHeader.TabStop = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlTitle.Location = New System.Drawing.Point(96, 206)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(504, 34)
        Me.pnlTitle.TabIndex = 13
        '
        'pnlStart
        '
        Me.pnlStart.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlStart.Controls.Add(Me.pbpStart)
        Me.pnlStart.Controls.Add(Me.pbpStartOff)
        Me.pnlStart.Controls.Add(Me.picStartHeader)
        Me.pnlStart.Location = New System.Drawing.Point(665, 440)
        Me.pnlStart.Name = "pnlStart"
        Me.pnlStart.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlStart.Size = New System.Drawing.Size(503, 198)
        Me.pnlStart.TabIndex = 11
        '
        'pbpStart
        '
        Me.pbpStart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pbpStart.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbpStart.Location = New System.Drawing.Point(100, 62)
        Me.pbpStart.Name = "pbpStart"
        Me.pbpStart.Size = New System.Drawing.Size(300, 123)
        Me.pbpStart.TabIndex = 0
        '
        'pbpStartOff
        '
        Me.pbpStartOff.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pbpStartOff.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpStartOff.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbpStartOff.Location = New System.Drawing.Point(100, 62)
        Me.pbpStartOff.Name = "pbpStartOff"
        Me.pbpStartOff.Size = New System.Drawing.Size(300, 123)
        Me.pbpStartOff.TabIndex = 0
        '
        'picStartHeader
        '
        Me.picStartHeader.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picStartHeader.Location = New System.Drawing.Point(29, 12)
        Me.picStartHeader.Name = "picStartHeader"
        Me.picStartHeader.Size = New System.Drawing.Size(438, 35)
        Me.picStartHeader.TabIndex = 11
        Me.picStartHeader.TabStop = False
        '
        'velrovikStartMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(1256, 650)
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1264, 689)
        Me.Controls.Add(Me.pnlMenu)
        Me.Controls.Add(Me.pnlFooter)
        Me.Name = "velrovikStartMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "velrovikStartMenu"
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlFooter.PerformLayout()
        Me.pnlExam.ResumeLayout(False)
        CType(Me.picExamHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMenu.ResumeLayout(False)
        CType(Me.PctHeadRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PctHeadLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExamOption.ResumeLayout(False)
        Me.pnlOption3.ResumeLayout(False)
        Me.pnlOption2.ResumeLayout(False)
        Me.pnlOption.ResumeLayout(False)
        CType(Me.picExamOptionHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStart.ResumeLayout(False)
        CType(Me.picStartHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents pbpAnswer As ucPictureButtonPanel
    Friend WithEvents pbpHistory As ucPictureButtonPanel
    Friend WithEvents pbpExit As ucPictureButtonPanel
    Friend WithEvents ttpHelp As System.Windows.Forms.ToolTip
    Friend WithEvents pnlExam As System.Windows.Forms.Panel
    Friend WithEvents pcpExam03 As ucPictureCheckboxPanel
    Friend WithEvents pcpExam04 As ucPictureCheckboxPanel
    Friend WithEvents pcpExam02 As ucPictureCheckboxPanel
    Friend WithEvents pcpExam05 As ucPictureCheckboxPanel
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents picExamHeader As System.Windows.Forms.PictureBox
    Friend WithEvents pnlExamOption As System.Windows.Forms.Panel
    Friend WithEvents picExamOptionHeader As System.Windows.Forms.PictureBox
    Friend WithEvents pcpExam01 As ucPictureCheckboxPanel
    Friend WithEvents pnlStart As System.Windows.Forms.Panel
    Friend WithEvents picStartHeader As System.Windows.Forms.PictureBox
    Friend WithEvents pbpStart As ucPictureButtonPanel
    Friend WithEvents pbpStartOff As ucPictureButtonPanel
    Friend WithEvents pcpExam06 As ucPictureCheckboxPanel
    Friend WithEvents picMenu As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PctHeadLeft As System.Windows.Forms.PictureBox
    Friend WithEvents PctHeadRight As System.Windows.Forms.PictureBox
    Friend WithEvents pbpUseTimeCountCheckBox As ucPictureCheckboxPanel
    Friend WithEvents pbpUseResultCheckBox As ucPictureCheckboxPanel
    Friend WithEvents pbpUseAnswerCheckBox As ucPictureCheckboxPanel
    Friend WithEvents pbpUseAnswerHelp As ucPictureButtonPanel
    Friend WithEvents pbpUseResultHelp As ucPictureButtonPanel
    Friend WithEvents pbpUseTimeCountHelp As ucPictureButtonPanel
    Friend WithEvents chkUseTimeCount As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseResult As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseAnswer As System.Windows.Forms.CheckBox
    Friend WithEvents pnlOption3 As System.Windows.Forms.Panel
    Friend WithEvents pnlOption2 As System.Windows.Forms.Panel
    Friend WithEvents pnlOption As System.Windows.Forms.Panel
End Class
