<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class velrovikResult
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
        Me.pnlStandardList = New System.Windows.Forms.Panel()
        Me.lblStandardListLeftLine = New System.Windows.Forms.Label()
        Me.lblStandardListRightLine = New System.Windows.Forms.Label()
        Me.lblStandardListFooterLine = New System.Windows.Forms.Label()
        Me.pnlStandardListHeader = New System.Windows.Forms.Panel()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.pbpReviewTag = New MOS2019.ucPictureButtonPanel()
        Me.pbpReviewProject = New MOS2019.ucPictureButtonPanel()
        Me.pbpReviewTask = New MOS2019.ucPictureButtonPanel()
        Me.pbpReviewMiss = New MOS2019.ucPictureButtonPanel()
        Me.pbpExit = New MOS2019.ucPictureButtonPanel()
        Me.pbpHistory = New MOS2019.ucPictureButtonPanel()
        Me.pbpPrint = New MOS2019.ucPictureButtonPanel()
        Me.pbpStartMenu = New MOS2019.ucPictureButtonPanel()
        Me.picRadar = New System.Windows.Forms.PictureBox()
        Me.picRate = New System.Windows.Forms.PictureBox()
        Me.pnlRate = New System.Windows.Forms.Panel()
        Me.lblRateLeftLine = New System.Windows.Forms.Label()
        Me.lblRateRightLine = New System.Windows.Forms.Label()
        Me.lblRateFooterLine = New System.Windows.Forms.Label()
        Me.picRateScale = New System.Windows.Forms.PictureBox()
        Me.pnlRateHeader = New System.Windows.Forms.Panel()
        Me.lblRateHeader = New System.Windows.Forms.Label()
        Me.lblRateHeaderFooterLine = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.pcpUseAnswer = New MOS2019.ucPictureCheckboxPanel()
        Me.pcpUseResult = New MOS2019.ucPictureCheckboxPanel()
        Me.pcpUseTimeCount = New MOS2019.ucPictureCheckboxPanel()
        Me.lblExamTime = New System.Windows.Forms.Label()
        Me.lblReviewTime = New System.Windows.Forms.Label()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblHeadLine = New System.Windows.Forms.Label()
        Me.picTitle = New System.Windows.Forms.PictureBox()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.lblQuestListRightLine = New System.Windows.Forms.Label()
        Me.UcResultQuestHeader1 = New MOS2019.ucResultQuestHeader()
        Me.pnlQuestListHeader = New MOS2019.AppPanel()
        Me.pnlQuestList = New MOS2019.AppPanel()
        Me.lblQuestListLine = New System.Windows.Forms.Label()
        Me.timRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.pnlStandardList.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        CType(Me.picRadar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRate.SuspendLayout()
        CType(Me.picRateScale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRateHeader.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBody.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlStandardList
        '
        Me.pnlStandardList.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlStandardList.Controls.Add(Me.lblStandardListLeftLine)
        Me.pnlStandardList.Controls.Add(Me.lblStandardListRightLine)
        Me.pnlStandardList.Controls.Add(Me.lblStandardListFooterLine)
        Me.pnlStandardList.Controls.Add(Me.pnlStandardListHeader)
        Me.pnlStandardList.Location = New System.Drawing.Point(430, 8)
        Me.pnlStandardList.Name = "pnlStandardList"
        Me.pnlStandardList.Size = New System.Drawing.Size(730, 241)
        Me.pnlStandardList.TabIndex = 9
        '
        'lblStandardListLeftLine
        '
        Me.lblStandardListLeftLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStandardListLeftLine.BackColor = System.Drawing.Color.Black
        Me.lblStandardListLeftLine.Location = New System.Drawing.Point(0, 27)
        Me.lblStandardListLeftLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblStandardListLeftLine.MinimumSize = New System.Drawing.Size(1, 15)
        Me.lblStandardListLeftLine.Name = "lblStandardListLeftLine"
        Me.lblStandardListLeftLine.Size = New System.Drawing.Size(1, 213)
        Me.lblStandardListLeftLine.TabIndex = 86
        '
        'lblStandardListRightLine
        '
        Me.lblStandardListRightLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStandardListRightLine.BackColor = System.Drawing.Color.Black
        Me.lblStandardListRightLine.Location = New System.Drawing.Point(729, 27)
        Me.lblStandardListRightLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblStandardListRightLine.MinimumSize = New System.Drawing.Size(1, 15)
        Me.lblStandardListRightLine.Name = "lblStandardListRightLine"
        Me.lblStandardListRightLine.Size = New System.Drawing.Size(1, 213)
        Me.lblStandardListRightLine.TabIndex = 85
        '
        'lblStandardListFooterLine
        '
        Me.lblStandardListFooterLine.BackColor = System.Drawing.Color.Black
        Me.lblStandardListFooterLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStandardListFooterLine.Location = New System.Drawing.Point(0, 240)
        Me.lblStandardListFooterLine.MaximumSize = New System.Drawing.Size(0, 1)
        Me.lblStandardListFooterLine.MinimumSize = New System.Drawing.Size(0, 1)
        Me.lblStandardListFooterLine.Name = "lblStandardListFooterLine"
        Me.lblStandardListFooterLine.Size = New System.Drawing.Size(730, 1)
        Me.lblStandardListFooterLine.TabIndex = 81
        '
        'pnlStandardListHeader
        '
        Me.pnlStandardListHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStandardListHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlStandardListHeader.MaximumSize = New System.Drawing.Size(0, 27)
        Me.pnlStandardListHeader.MinimumSize = New System.Drawing.Size(0, 27)
        Me.pnlStandardListHeader.Name = "pnlStandardListHeader"
        Me.pnlStandardListHeader.Size = New System.Drawing.Size(730, 27)
        Me.pnlStandardListHeader.TabIndex = 49
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.pbpReviewTag)
        Me.pnlFooter.Controls.Add(Me.pbpReviewProject)
        Me.pnlFooter.Controls.Add(Me.pbpReviewTask)
        Me.pnlFooter.Controls.Add(Me.pbpReviewMiss)
        Me.pnlFooter.Controls.Add(Me.pbpExit)
        Me.pnlFooter.Controls.Add(Me.pbpHistory)
        Me.pnlFooter.Controls.Add(Me.pbpPrint)
        Me.pnlFooter.Controls.Add(Me.pbpStartMenu)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 651)
        Me.pnlFooter.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFooter.MaximumSize = New System.Drawing.Size(0, 38)
        Me.pnlFooter.MinimumSize = New System.Drawing.Size(0, 38)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1264, 38)
        Me.pnlFooter.TabIndex = 44
        '
        'pbpReviewTag
        '
        Me.pbpReviewTag.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pbpReviewTag.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpReviewTag.Location = New System.Drawing.Point(336, 7)
        Me.pbpReviewTag.Name = "pbpReviewTag"
        Me.pbpReviewTag.Size = New System.Drawing.Size(160, 24)
        Me.pbpReviewTag.TabIndex = 8
        '
        'pbpReviewProject
        '
        Me.pbpReviewProject.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pbpReviewProject.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpReviewProject.Location = New System.Drawing.Point(6, 7)
        Me.pbpReviewProject.Name = "pbpReviewProject"
        Me.pbpReviewProject.Size = New System.Drawing.Size(160, 24)
        Me.pbpReviewProject.TabIndex = 2
        '
        'pbpReviewTask
        '
        Me.pbpReviewTask.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pbpReviewTask.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpReviewTask.Location = New System.Drawing.Point(171, 7)
        Me.pbpReviewTask.Name = "pbpReviewTask"
        Me.pbpReviewTask.Size = New System.Drawing.Size(160, 24)
        Me.pbpReviewTask.TabIndex = 1
        '
        'pbpReviewMiss
        '
        Me.pbpReviewMiss.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pbpReviewMiss.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpReviewMiss.Location = New System.Drawing.Point(501, 7)
        Me.pbpReviewMiss.Name = "pbpReviewMiss"
        Me.pbpReviewMiss.Size = New System.Drawing.Size(160, 24)
        Me.pbpReviewMiss.TabIndex = 0
        '
        'pbpExit
        '
        Me.pbpExit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpExit.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpExit.Location = New System.Drawing.Point(1168, 7)
        Me.pbpExit.Name = "pbpExit"
        Me.pbpExit.Size = New System.Drawing.Size(90, 25)
        Me.pbpExit.TabIndex = 7
        '
        'pbpHistory
        '
        Me.pbpHistory.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpHistory.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpHistory.Location = New System.Drawing.Point(1073, 7)
        Me.pbpHistory.Name = "pbpHistory"
        Me.pbpHistory.Size = New System.Drawing.Size(90, 25)
        Me.pbpHistory.TabIndex = 6
        '
        'pbpPrint
        '
        Me.pbpPrint.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpPrint.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpPrint.Location = New System.Drawing.Point(883, 7)
        Me.pbpPrint.Name = "pbpPrint"
        Me.pbpPrint.Size = New System.Drawing.Size(90, 25)
        Me.pbpPrint.TabIndex = 4
        '
        'pbpStartMenu
        '
        Me.pbpStartMenu.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pbpStartMenu.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pbpStartMenu.Location = New System.Drawing.Point(978, 7)
        Me.pbpStartMenu.Name = "pbpStartMenu"
        Me.pbpStartMenu.Size = New System.Drawing.Size(90, 25)
        Me.pbpStartMenu.TabIndex = 5
        '
        'picRadar
        '
        Me.picRadar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picRadar.Location = New System.Drawing.Point(1, 74)
        Me.picRadar.Name = "picRadar"
        Me.picRadar.Size = New System.Drawing.Size(330, 163)
        Me.picRadar.TabIndex = 46
        Me.picRadar.TabStop = False
        '
        'picRate
        '
        Me.picRate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picRate.Location = New System.Drawing.Point(10, 43)
        Me.picRate.Name = "picRate"
        Me.picRate.Size = New System.Drawing.Size(312, 30)
        Me.picRate.TabIndex = 47
        Me.picRate.TabStop = False
        '
        'pnlRate
        '
        Me.pnlRate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlRate.Controls.Add(Me.lblRateLeftLine)
        Me.pnlRate.Controls.Add(Me.lblRateRightLine)
        Me.pnlRate.Controls.Add(Me.lblRateFooterLine)
        Me.pnlRate.Controls.Add(Me.picRateScale)
        Me.pnlRate.Controls.Add(Me.picRate)
        Me.pnlRate.Controls.Add(Me.picRadar)
        Me.pnlRate.Controls.Add(Me.pnlRateHeader)
        Me.pnlRate.Location = New System.Drawing.Point(92, 8)
        Me.pnlRate.Name = "pnlRate"
        Me.pnlRate.Size = New System.Drawing.Size(332, 241)
        Me.pnlRate.TabIndex = 49
        '
        'lblRateLeftLine
        '
        Me.lblRateLeftLine.BackColor = System.Drawing.Color.Black
        Me.lblRateLeftLine.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRateLeftLine.Location = New System.Drawing.Point(0, 27)
        Me.lblRateLeftLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblRateLeftLine.MinimumSize = New System.Drawing.Size(1, 15)
        Me.lblRateLeftLine.Name = "lblRateLeftLine"
        Me.lblRateLeftLine.Size = New System.Drawing.Size(1, 213)
        Me.lblRateLeftLine.TabIndex = 85
        '
        'lblRateRightLine
        '
        Me.lblRateRightLine.BackColor = System.Drawing.Color.Black
        Me.lblRateRightLine.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblRateRightLine.Location = New System.Drawing.Point(331, 27)
        Me.lblRateRightLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblRateRightLine.MinimumSize = New System.Drawing.Size(1, 15)
        Me.lblRateRightLine.Name = "lblRateRightLine"
        Me.lblRateRightLine.Size = New System.Drawing.Size(1, 213)
        Me.lblRateRightLine.TabIndex = 84
        '
        'lblRateFooterLine
        '
        Me.lblRateFooterLine.BackColor = System.Drawing.Color.Black
        Me.lblRateFooterLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblRateFooterLine.Location = New System.Drawing.Point(0, 240)
        Me.lblRateFooterLine.MaximumSize = New System.Drawing.Size(0, 1)
        Me.lblRateFooterLine.MinimumSize = New System.Drawing.Size(0, 1)
        Me.lblRateFooterLine.Name = "lblRateFooterLine"
        Me.lblRateFooterLine.Size = New System.Drawing.Size(332, 1)
        Me.lblRateFooterLine.TabIndex = 82
        '
        'picRateScale
        '
        Me.picRateScale.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picRateScale.Location = New System.Drawing.Point(10, 27)
        Me.picRateScale.Name = "picRateScale"
        Me.picRateScale.Size = New System.Drawing.Size(312, 16)
        Me.picRateScale.TabIndex = 47
        Me.picRateScale.TabStop = False
        '
        'pnlRateHeader
        '
        Me.pnlRateHeader.Controls.Add(Me.lblRateHeader)
        Me.pnlRateHeader.Controls.Add(Me.lblRateHeaderFooterLine)
        Me.pnlRateHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRateHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlRateHeader.MaximumSize = New System.Drawing.Size(0, 27)
        Me.pnlRateHeader.MinimumSize = New System.Drawing.Size(0, 27)
        Me.pnlRateHeader.Name = "pnlRateHeader"
        Me.pnlRateHeader.Size = New System.Drawing.Size(332, 27)
        Me.pnlRateHeader.TabIndex = 48
        '
        'lblRateHeader
        '
        Me.lblRateHeader.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblRateHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRateHeader.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRateHeader.ForeColor = System.Drawing.Color.White
        Me.lblRateHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblRateHeader.Name = "lblRateHeader"
        Me.lblRateHeader.Padding = New System.Windows.Forms.Padding(12, 0, 12, 0)
        Me.lblRateHeader.Size = New System.Drawing.Size(332, 26)
        Me.lblRateHeader.TabIndex = 4
        Me.lblRateHeader.Text = "正答率"
        Me.lblRateHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRateHeaderFooterLine
        '
        Me.lblRateHeaderFooterLine.BackColor = System.Drawing.Color.Black
        Me.lblRateHeaderFooterLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblRateHeaderFooterLine.Location = New System.Drawing.Point(0, 26)
        Me.lblRateHeaderFooterLine.MaximumSize = New System.Drawing.Size(0, 1)
        Me.lblRateHeaderFooterLine.MinimumSize = New System.Drawing.Size(0, 1)
        Me.lblRateHeaderFooterLine.Name = "lblRateHeaderFooterLine"
        Me.lblRateHeaderFooterLine.Size = New System.Drawing.Size(332, 1)
        Me.lblRateHeaderFooterLine.TabIndex = 81
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.pnlStatus)
        Me.pnlHeader.Controls.Add(Me.lblHeadLine)
        Me.pnlHeader.Controls.Add(Me.picTitle)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.MaximumSize = New System.Drawing.Size(0, 72)
        Me.pnlHeader.MinimumSize = New System.Drawing.Size(0, 72)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(1264, 72)
        Me.pnlHeader.TabIndex = 50
        '
        'pnlStatus
        '
        Me.pnlStatus.Controls.Add(Me.pcpUseAnswer)
        Me.pnlStatus.Controls.Add(Me.pcpUseResult)
        Me.pnlStatus.Controls.Add(Me.pcpUseTimeCount)
        Me.pnlStatus.Controls.Add(Me.lblExamTime)
        Me.pnlStatus.Controls.Add(Me.lblReviewTime)
        Me.pnlStatus.Controls.Add(Me.lblStartDate)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlStatus.Location = New System.Drawing.Point(864, 0)
        Me.pnlStatus.MaximumSize = New System.Drawing.Size(400, 71)
        Me.pnlStatus.MinimumSize = New System.Drawing.Size(400, 71)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(400, 71)
        Me.pnlStatus.TabIndex = 1
        '
        'pcpUseAnswer
        '
        Me.pcpUseAnswer.Checked = False
        Me.pcpUseAnswer.Enabled = False
        Me.pcpUseAnswer.Location = New System.Drawing.Point(196, 49)
        Me.pcpUseAnswer.Name = "pcpUseAnswer"
        Me.pcpUseAnswer.Size = New System.Drawing.Size(14, 14)
        Me.pcpUseAnswer.TabIndex = 29
        '
        'pcpUseResult
        '
        Me.pcpUseResult.Checked = False
        Me.pcpUseResult.Enabled = False
        Me.pcpUseResult.Location = New System.Drawing.Point(196, 30)
        Me.pcpUseResult.Name = "pcpUseResult"
        Me.pcpUseResult.Size = New System.Drawing.Size(14, 14)
        Me.pcpUseResult.TabIndex = 29
        '
        'pcpUseTimeCount
        '
        Me.pcpUseTimeCount.Checked = False
        Me.pcpUseTimeCount.Enabled = False
        Me.pcpUseTimeCount.Location = New System.Drawing.Point(196, 11)
        Me.pcpUseTimeCount.Name = "pcpUseTimeCount"
        Me.pcpUseTimeCount.Size = New System.Drawing.Size(14, 14)
        Me.pcpUseTimeCount.TabIndex = 29
        '
        'lblExamTime
        '
        Me.lblExamTime.BackColor = System.Drawing.Color.White
        Me.lblExamTime.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.lblExamTime.ForeColor = System.Drawing.Color.Black
        Me.lblExamTime.Location = New System.Drawing.Point(80, 32)
        Me.lblExamTime.Name = "lblExamTime"
        Me.lblExamTime.Size = New System.Drawing.Size(100, 12)
        Me.lblExamTime.TabIndex = 4
        Me.lblExamTime.Text = "00:00:00"
        '
        'lblReviewTime
        '
        Me.lblReviewTime.BackColor = System.Drawing.Color.White
        Me.lblReviewTime.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.lblReviewTime.ForeColor = System.Drawing.Color.Black
        Me.lblReviewTime.Location = New System.Drawing.Point(80, 51)
        Me.lblReviewTime.Name = "lblReviewTime"
        Me.lblReviewTime.Size = New System.Drawing.Size(100, 12)
        Me.lblReviewTime.TabIndex = 5
        Me.lblReviewTime.Text = "00:00:00"
        '
        'lblStartDate
        '
        Me.lblStartDate.BackColor = System.Drawing.Color.White
        Me.lblStartDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(128, Byte))
        Me.lblStartDate.ForeColor = System.Drawing.Color.Black
        Me.lblStartDate.Location = New System.Drawing.Point(80, 13)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(100, 12)
        Me.lblStartDate.TabIndex = 3
        Me.lblStartDate.Text = "2010.01.01"
        '
        'lblHeadLine
        '
        Me.lblHeadLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHeadLine.Location = New System.Drawing.Point(0, 71)
        Me.lblHeadLine.MaximumSize = New System.Drawing.Size(0, 1)
        Me.lblHeadLine.MinimumSize = New System.Drawing.Size(0, 1)
        Me.lblHeadLine.Name = "lblHeadLine"
        Me.lblHeadLine.Size = New System.Drawing.Size(1264, 1)
        Me.lblHeadLine.TabIndex = 51
        '
        'picTitle
        '
        Me.picTitle.Location = New System.Drawing.Point(0, 0)
        Me.picTitle.MaximumSize = New System.Drawing.Size(170, 71)
        Me.picTitle.MinimumSize = New System.Drawing.Size(170, 71)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(170, 71)
        Me.picTitle.TabIndex = 0
        Me.picTitle.TabStop = False
        '
        'pnlBody
        '
        Me.pnlBody.Controls.Add(Me.lblQuestListRightLine)
        Me.pnlBody.Controls.Add(Me.UcResultQuestHeader1)
        Me.pnlBody.Controls.Add(Me.pnlQuestListHeader)
        Me.pnlBody.Controls.Add(Me.pnlRate)
        Me.pnlBody.Controls.Add(Me.pnlQuestList)
        Me.pnlBody.Controls.Add(Me.pnlStandardList)
        Me.pnlBody.Controls.Add(Me.lblQuestListLine)
        Me.pnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBody.Location = New System.Drawing.Point(0, 72)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(1264, 579)
        Me.pnlBody.TabIndex = 51
        '
        'lblQuestListRightLine
        '
        Me.lblQuestListRightLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblQuestListRightLine.BackColor = System.Drawing.Color.Black
        Me.lblQuestListRightLine.Location = New System.Drawing.Point(1159, 324)
        Me.lblQuestListRightLine.MaximumSize = New System.Drawing.Size(1, 0)
        Me.lblQuestListRightLine.MinimumSize = New System.Drawing.Size(1, 15)
        Me.lblQuestListRightLine.Name = "lblQuestListRightLine"
        Me.lblQuestListRightLine.Size = New System.Drawing.Size(1, 245)
        Me.lblQuestListRightLine.TabIndex = 89
        '
        'UcResultQuestHeader1
        '
        Me.UcResultQuestHeader1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.UcResultQuestHeader1.AutoSize = True
        Me.UcResultQuestHeader1.Location = New System.Drawing.Point(92, 262)
        Me.UcResultQuestHeader1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.UcResultQuestHeader1.Name = "UcResultQuestHeader1"
        Me.UcResultQuestHeader1.Size = New System.Drawing.Size(1068, 30)
        Me.UcResultQuestHeader1.TabIndex = 88
        '
        'pnlQuestListHeader
        '
        Me.pnlQuestListHeader.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlQuestListHeader.Location = New System.Drawing.Point(92, 292)
        Me.pnlQuestListHeader.Name = "pnlQuestListHeader"
        Me.pnlQuestListHeader.Size = New System.Drawing.Size(1068, 32)
        Me.pnlQuestListHeader.TabIndex = 51
        '
        'pnlQuestList
        '
        Me.pnlQuestList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlQuestList.AutoScroll = True
        Me.pnlQuestList.Location = New System.Drawing.Point(91, 324)
        Me.pnlQuestList.Name = "pnlQuestList"
        Me.pnlQuestList.Size = New System.Drawing.Size(1068, 245)
        Me.pnlQuestList.TabIndex = 10
        '
        'lblQuestListLine
        '
        Me.lblQuestListLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblQuestListLine.BackColor = System.Drawing.Color.Black
        Me.lblQuestListLine.Location = New System.Drawing.Point(92, 324)
        Me.lblQuestListLine.Name = "lblQuestListLine"
        Me.lblQuestListLine.Size = New System.Drawing.Size(1068, 246)
        Me.lblQuestListLine.TabIndex = 87
        '
        'timRefresh
        '
        '
        'velrovikResult
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(1256, 650)
        Me.ClientSize = New System.Drawing.Size(1264, 689)
        Me.Controls.Add(Me.pnlBody)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlHeader)
        Me.Name = "velrovikResult"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "velrovikResult"
        Me.pnlStandardList.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        CType(Me.picRadar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRate.ResumeLayout(False)
        CType(Me.picRateScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRateHeader.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlStatus.ResumeLayout(False)
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlStandardList As System.Windows.Forms.Panel
    Friend WithEvents pbpStartMenu As MOS2019.ucPictureButtonPanel
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents pbpReviewMiss As MOS2019.ucPictureButtonPanel
    Friend WithEvents pbpHistory As MOS2019.ucPictureButtonPanel
    Friend WithEvents pbpPrint As MOS2019.ucPictureButtonPanel
    Friend WithEvents pbpReviewProject As MOS2019.ucPictureButtonPanel
    Friend WithEvents pbpReviewTask As MOS2019.ucPictureButtonPanel
    Friend WithEvents pbpReviewTag As MOS2019.ucPictureButtonPanel
    Friend WithEvents pbpExit As MOS2019.ucPictureButtonPanel
    Friend WithEvents picRadar As System.Windows.Forms.PictureBox
    Friend WithEvents picRate As System.Windows.Forms.PictureBox
    Friend WithEvents pnlRate As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblReviewTime As System.Windows.Forms.Label
    Friend WithEvents lblExamTime As System.Windows.Forms.Label
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents picTitle As System.Windows.Forms.PictureBox
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents pnlBody As System.Windows.Forms.Panel
    Friend WithEvents pnlRateHeader As System.Windows.Forms.Panel
    Friend WithEvents lblRateHeader As System.Windows.Forms.Label
    Friend WithEvents pnlStandardListHeader As System.Windows.Forms.Panel
    Friend WithEvents lblRateHeaderFooterLine As System.Windows.Forms.Label
    Friend WithEvents lblStandardListFooterLine As System.Windows.Forms.Label
    Friend WithEvents lblRateFooterLine As System.Windows.Forms.Label
    Friend WithEvents lblRateLeftLine As System.Windows.Forms.Label
    Friend WithEvents lblRateRightLine As System.Windows.Forms.Label
    Friend WithEvents picRateScale As System.Windows.Forms.PictureBox
    Friend WithEvents lblStandardListLeftLine As System.Windows.Forms.Label
    Friend WithEvents lblStandardListRightLine As System.Windows.Forms.Label
    Friend WithEvents timRefresh As System.Windows.Forms.Timer
    Friend WithEvents lblHeadLine As System.Windows.Forms.Label
    Friend WithEvents pcpUseTimeCount As MOS2019.ucPictureCheckboxPanel
    Friend WithEvents pcpUseAnswer As MOS2019.ucPictureCheckboxPanel
    Friend WithEvents pcpUseResult As MOS2019.ucPictureCheckboxPanel
    Friend WithEvents pnlQuestListHeader As MOS2019.AppPanel
    Friend WithEvents lblQuestListLine As System.Windows.Forms.Label
    Private WithEvents pnlQuestList As MOS2019.AppPanel
    Friend WithEvents UcResultQuestHeader1 As MOS2019.ucResultQuestHeader
    Friend WithEvents lblQuestListRightLine As System.Windows.Forms.Label
End Class
