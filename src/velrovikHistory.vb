' Builds a scrolling list of past exam attempts read from the history XML, with one ucResultExam
' row per attempt and a title header panel for each exam group. The constructor applies skin
' images and colours, and both Load and the delete-click handler call _MakeResult, which throws
' away every row and rebuilds the list from a fresh clsHistory. _Data is the shared state:
' clicking a row uses the row's XmlIndex against the _Data built in the same pass to load that
' exam into the start menu. It then switches to the result form and restores the settings backup
' for that attempt's start date.
Imports log4net

Public Class velrovikHistory
    ''' <summary>
    ''' Each user action writes its own F06E0x code through this logger, so the codes can be traced
    ''' in the log.
    ''' </summary>
    Dim logger As ILog = log4net.LogManager.GetLogger("LF06")


    Private _StartMenu As velrovikStartMenu
    ''' <summary>
    ''' Replaced on every _MakeResult call, so row indexes and this object always come from the same
    ''' read of the history XML.
    ''' </summary>
    Private _Data As MOS2019.clsHistory
    '*************************************************************************************
    ' 機能：開始処理
    ' 引数：NON
    ' 戻値：NON
    '*************************************************************************************
    Public Sub New()


        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' The title and icon come from shared base classes, so this form matches the other
        ' screens.
        Me.Icon = clsMosBase.GetMainIcon()
        Me.Text = clsMos.AppConstName

        ' The VB default instance of velrovikStartMenu, which is shared with the rest of the app.
        _StartMenu = velrovikStartMenu

        ' The header label and list share the same pale-blue palette; changing one colour here
        ' without the others breaks the look of the list frame.
        Me.pnlHeader.BackColor = Color.White
        Me.lblHeadLine.BackColor = Color.FromArgb(&HFF90B2E2)
        picTitle.Image = clsCommon.GetImageFromFile("bg_history_title.png")
        pnlResultListHeader.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblExamNo.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblCount.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblStartDate.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblRate.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        pnlResultList.BackColor = Color.FromArgb(&HFFDCE6F5)
        Me.BackColor = Color.FromArgb(&HFFDCE6F5)
        pnlFooter.BackgroundImage = clsCommon.GetImageFromFile("bg_footer.png")

        ' Both the hover and the pressed states use the "_on" image.
        pbpStartMenu.SetImageFiles(
                            "btn_to_start_menu.png",
                            "btn_to_start_menu_on.png",
                            "btn_to_start_menu_on.png",
                            "btn_to_start_menu_on.png",
                            False)

        pbpExit.SetImageFiles(
                            "btn_exit.png",
                            "btn_exit_on.png",
                            "btn_exit_on.png",
                            "btn_exit_on.png",
                            False)

        pnlResultList.SyncMouseWheel(True)

    End Sub
    '*************************************************************************************
    ' 機能：フォームロードイベント
    ' 引数：
    ' 戻値：
    '       
    '*************************************************************************************
    Private Sub velrovikHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Builds the list once the form has loaded, so the DPI and scrollbar state checked inside
        ' _MakeResult are those of the real window.
        _MakeResult()
    End Sub

    Private Sub velrovikHistory_sizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        ' The width only changes when a vertical scrollbar is present, so this handler and the end
        ' of _MakeResult must use the same 1098/1097 pair.
        If pnlResultList.VerticalScroll.Visible = True Then
            Me.appPanel1.Visible = True
            Me.pnlResultListHeader.Size = New Size(1098, 30)
        Else
            Me.appPanel1.Visible = False
            Me.pnlResultListHeader.Size = New Size(1097, 30)
        End If
    End Sub


    '*************************************************************************************
    ' 機能：リザルト一覧作成 
    ' 引数：
    ' 戻値：
    '       
    '*************************************************************************************
    Private Sub _MakeResult()
        Dim ucM As ucResultExam
        Dim dpi As clsCommon.Dpi
        Dim dbl As Double
        Dim no As Integer = 1

        ' A new clsHistory is read on every rebuild, so deletions made elsewhere show up when the
        ' list is made again.
        _Data = New clsHistory
        _Data.ReadListXml()

        ' Disposing a child removes it from pnlResultList.Controls, so index 0 always holds the
        ' next control and the loop ends when the panel is empty.
        Do While Me.pnlResultList.Controls.Count > 0
            Me.pnlResultList.Controls(0).Dispose()
        Loop

        dpi = clsCommon.GetDpi
        ' The scale factor against 96 DPI. At 144 DPI it is 1.5, so the 11.25pt title font becomes
        ' Floor(7.5)=7 and the 9pt fonts become 6; at 96 DPI they stay 11 and 9.
        dbl = dpi.x / 96

        For Each strExamNo As String In _Data.ExamList.Items.Keys
            ' count starts at the number of attempts for this exam and is decremented per row, so
            ' the rows are labelled from the highest attempt number down to 1.
            Dim count As Integer = _Data.ExamList.Items(strExamNo).Count
            For Each strCount As String In _Data.ExamList.Items(strExamNo).Keys

                Dim pnl_Regist_Delete As New System.Windows.Forms.Panel
                ucM = New ucResultExam

                ' A width of 0 leaves the width free, so Dock Top can stretch each row across the
                ' panel while its height stays at the designed value.
                ucM.MinimumSize = New Size(0, ucM.Height)
                ucM.MaximumSize = New Size(0, ucM.Height)
                ucM.TabStop = False
                ucM.Dock = DockStyle.Top
                ' no runs across all exams rather than per exam, so every row in the whole list
                ' gets a distinct sequence number.
                ucM.SetData(no, _Data.ExamList.Items(strExamNo).Item(strCount))

                ' Only the last attempt in each group (count 1) gets the header panel and keeps
                ' lblExamNo visible. For 3 attempts, the rows read 3回目, 2回目 and 1回目, and only the
                ' third builds a header.
                If count <= 1 Then
                    pnl_Regist_Delete.BackgroundImage = clsCommon.GetImageFromFile("bg_history_exam_header_title.png")
                    pnl_Regist_Delete.Width = pnl_Regist_Delete.BackgroundImage.Width
                    pnl_Regist_Delete.Height = pnl_Regist_Delete.BackgroundImage.Height
                    pnl_Regist_Delete.TabStop = False
                    pnl_Regist_Delete.MinimumSize = New Size(0, pnl_Regist_Delete.Height)
                    pnl_Regist_Delete.MaximumSize = New Size(0, pnl_Regist_Delete.Height)
                    pnl_Regist_Delete.Dock = DockStyle.Top
                    pnl_Regist_Delete.TabIndex = 0

                    '左枠
                    Dim lblLeft As New System.Windows.Forms.Label
                    With lblLeft
                        .Location = New Point(0, 0)
                        .Size = New Size(1, 34)
                        .Anchor = AnchorStyles.Left
                        .BackColor = Color.FromArgb(&HFF90B2F2)
                        .Visible = True
                    End With
                    'ヘッダ左枠
                    pnl_Regist_Delete.Controls.Add(lblLeft)

                    '右枠
                    Dim lblRight As New System.Windows.Forms.Label
                    With lblRight
                        ' The right border copies the position of the row's own lblRight, so the
                        ' header frame lines up with the row frame below it.
                        .Location = ucM.lblRight.Location
                        .Size = New Size(1, 34)
                        .Anchor = AnchorStyles.Right
                        .BackColor = Color.FromArgb(&HFF90B2F2)
                        .BringToFront()
                        .Visible = True
                    End With
                    'ヘッダ右枠
                    pnl_Regist_Delete.Controls.Add(lblRight)

                    '下枠
                    Dim lblBottom As New System.Windows.Forms.Label
                    With lblBottom
                        .BackColor = Color.FromArgb(&HFF90B2F2)
                        .Dock = DockStyle.Bottom
                        .ForeColor = System.Drawing.SystemColors.ControlText
                        .Location = New Point(0, 25)
                        .Margin = New System.Windows.Forms.Padding(0)
                        .MaximumSize = New Size(0, 1)
                        .MinimumSize = New Size(0, 1)
                        .Size = New System.Drawing.Size(1097, 1)
                    End With
                    'ヘッダ下枠
                    pnl_Regist_Delete.Controls.Add(lblBottom)


                    'ヘッダタイトル
                    Dim lblTitle As New Label
                    With lblTitle
                        .Location = New Point(42, 9)
                        .Size = New Size(136, 14)
                        ' CInt throws on a key that is not numeric. The key equal to ExamRandomNo
                        ' gets the random-exam title instead of the numbered one.
                        If CInt(strExamNo) <> clsMosBase.ExamRandomNo Then
                            .Text = String.Format("第{0}回模擬試験", CInt(strExamNo))
                        Else
                            .Text = String.Format("ランダム試験", CInt(strExamNo))
                        End If
                        ' The font is divided by the DPI factor, with the same flooring as the row
                        ' labels below.
                        .Font = New Font("ＭＳ ゴシック", CSng(Math.Floor(11.25 / dbl)), FontStyle.Bold)
                        .BackColor = Color.White
                        .Visible = True
                    End With
                    pnl_Regist_Delete.Controls.Add(lblTitle)
                Else
                    ucM.lblExamNo.Visible = False
                End If

                ucM.lblCount.Text = String.Format("{0}回目", CStr(count))
                ' TabIndex follows no, offset by one so that the header panel's TabIndex of 0
                ' comes first.
                ucM.TabIndex = no + 1
                AddHandler ucM.UserResultClick, AddressOf ucResultExam_MouseUp
                AddHandler ucM.UserDeleteClick, AddressOf ucDeleteExam_MouseUp
                Me.pnlResultList.Controls.Add(ucM)
                ' The header is added right after the last row of its group, so each group's title
                ' docks next to that group's rows.
                If count <= 1 Then
                    Me.pnlResultList.Controls.Add(pnl_Regist_Delete)
                End If
                count -= 1
                no += 1

                'サイズ調整
                ucM.lblCount.Font = New Font("ＭＳ ゴシック", CSng(Math.Floor(9.0 / dbl)), FontStyle.Bold)
                ucM.lblStartDate.Font = New Font("ＭＳ ゴシック", CSng(Math.Floor(9.0 / dbl)), FontStyle.Bold)

            Next
        Next strExamNo
        ' After a rebuild, the list always starts scrolled to the top.
        pnlResultList.VerticalScroll.Value = pnlResultList.VerticalScroll.Minimum

        ' While the list scrolls, the 1098-wide appPanel1 behind it is shown and the header is
        ' widened by 1px. Keep this in step with velrovikHistory_sizeChanged.
        If pnlResultList.VerticalScroll.Visible = True Then
            Me.appPanel1.Visible = True
            Me.pnlResultListHeader.Size = New Size(1098, 30)
        Else
            Me.appPanel1.Visible = False
            Me.pnlResultListHeader.Size = New Size(1097, 30)
        End If

        'サイズ調整
        lblCount.Font = New Font("ＭＳ ゴシック", CSng(Math.Floor(9.0 / dbl)), FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        lblStartDate.Font = New Font("ＭＳ ゴシック", CSng(Math.Floor(9.0 / dbl)), FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        lblRate.Font = New Font("ＭＳ ゴシック", CSng(Math.Floor(9.0 / dbl)), FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        lblExamNo.Font = New Font("ＭＳ ゴシック", CSng(Math.Floor(9.0 / dbl)), FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
    End Sub
    '*************************************************************************************
    ' 機能：リザルト詳細参照クリック
    ' 引数：
    ' 戻値：
    '       
    '*************************************************************************************
    Sub ucResultExam_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs)

        logger.Info("F06E01")
        ' The sender must be a ucResultExam. Its XmlIndex refers to the _Data that was current
        ' when the row was built.
        Dim ucM As ucResultExam = CType(sender, ucResultExam)
        Dim dir As String
        Dim backupdataDir As String
        Dim startDateStr As String

        ' Clearing first means a failed read leaves Exam as Nothing, which is what the check below
        ' tests.
        _StartMenu.Exam = Nothing

        _StartMenu.Exam = _Data.ReadExamXml(ucM.XmlIndex)

        ' The "backup" folder is emptied whether the read succeeded or not.
        _clearBackupDirectory()

        If Not IsNothing(_StartMenu.Exam) Then

            ' The form is switched before the settings restore runs, so the restore below happens
            ' after velrovikResult has been shown.
            velrovikStartMenu.ChangeForm(Me, velrovikResult.GetType)

            startDateStr = _StartMenu.Exam.StartDateStr
            dir = IO.Path.Combine(clsMosBase.GetHistoyFolderPath, "settingBackup")

            '一時データ（バックアップ中のファイル）リストア
            If Not IsNothing(startDateStr) Then
                backupdataDir = IO.Path.Combine(dir, startDateStr)

                Dim di As New IO.DirectoryInfo(backupdataDir)
                '設定保存中のファイルを削除
                For Each backupedFile As IO.FileInfo In di.EnumerateFiles("*", IO.SearchOption.AllDirectories)
                    ' Every file whose full path does not end in "_bk" is treated as a working
                    ' copy and deleted, which leaves only the backups.
                    If Not backupedFile.FullName.Substring(backupedFile.FullName.Length - 3, 3) = "_bk" Then
                        IO.File.Delete(backupedFile.FullName)
                    End If
                Next

                'バックアップから復元
                For Each backupFile As IO.FileInfo In di.EnumerateFiles("*_bk", IO.SearchOption.AllDirectories)
                    ' File.Copy without overwrite throws if the target exists, so the name without
                    ' the "_bk" suffix is deleted first. For example, "a.xml_bk" is copied back to
                    ' "a.xml".
                    If IO.File.Exists(backupFile.FullName.Substring(0, backupFile.FullName.Length - 3)) Then
                        IO.File.Delete(backupFile.FullName.Substring(0, backupFile.FullName.Length - 3))
                    End If
                    IO.File.Copy(backupFile.FullName, backupFile.FullName.Substring(0, backupFile.FullName.Length - 3))

                Next

            End If

        Else
            '読み込み失敗ならエラー表示

            dlgMessage.ShowDialog("ファイルの読み込みに失敗しました。", _
                                  MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub

    Private Sub _clearBackupDirectory()
        ' Removes the history "backup" folder with everything in it; if the folder is absent,
        ' nothing happens.
        Dim removeDir As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath, "backup")

        If IO.Directory.Exists(removeDir) Then
            Dim files() As String
            files = IO.Directory.GetFiles(removeDir, "*", IO.SearchOption.AllDirectories)
            For Each file As String In files
                IO.File.Delete(file)
            Next
            ' The recursive delete also removes the subdirectories emptied by the loop above.
            IO.Directory.Delete(removeDir, True)
        End If


    End Sub

    '*************************************************************************************
    ' 機能：リザルト履歴削除クリック
    ' 引数：
    ' 戻値：
    '       
    '*************************************************************************************
    Sub ucDeleteExam_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This handler deletes nothing itself. It rereads the history and rebuilds the list after
        ' the row raised its delete event.
        logger.Info("F06E02")
        Cursor = Cursors.WaitCursor

        ' The panel is hidden during the rebuild, so the removed and added rows are not drawn one
        ' at a time.
        pnlResultList.Visible = False

        _MakeResult()

        pnlResultList.Visible = True
        Cursor = Cursors.Default
    End Sub
    '*************************************************************************************
    ' 機能：Startメニュークリック
    ' 引数：
    ' 戻値：
    '       
    '*************************************************************************************
    Private Sub pbpStartMenu_Click(sender As Object, e As EventArgs) Handles pbpStartMenu.Click
        logger.Info("F06E03")
        ' Navigation goes through the shared start-menu instance rather than closing this form.
        _StartMenu.ChangeForm(Me, GetType(velrovikStartMenu))
    End Sub
    '*************************************************************************************
    ' 機能：終了クリック
    ' 引数：
    ' 戻値：
    '       
    '*************************************************************************************
    Private Sub pbpExit_Click(sender As Object, e As EventArgs) Handles pbpExit.Click
        logger.Info("F06E04")
        ' This Close is turned into closing the start menu by the FormClosing handler below.
        Me.Close()
    End Sub

    Private Sub velrovikHistory_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' While this form is visible, the close is cancelled and the start menu is closed instead.
        ' A close arriving while the form is hidden goes through normally.
        If Me.Visible Then
            _StartMenu.Close()
            e.Cancel = True
        End If
    End Sub

End Class
