' Serves as the program's start menu and owns its process-wide setup and teardown. Load runs a
' fixed gate: a single-instance mutex, a screen-size check, checks for other running applications,
' the serial key and opening the study folder; any failed gate ends the process with End. Shown
' offers to restore a saved session. After that the user picks one of six exam buttons and options
' before opening the exam, answer, history or log-export paths. ChangeForm is the hub for
' switching between this form and the default instances of the exam, result and history forms,
' carrying window bounds and state across. FormClosing and FormClosed close the study folder,
' clear backups and release the mutex.
Imports log4net

Imports System.Threading

Public Class velrovikStartMenu
    ''' <summary>
    ''' Replaced by a new clsExam on Start and on Answer, and set from the backup XML on restore;
    ''' cleared to Nothing before each replacement.
    ''' </summary>
    Public Exam As clsExam
    ''' <summary>
    ''' Opened in Load, where a failed Open ends the process, and closed in FormClosing, where a
    ''' failed Close cancels the close.
    ''' </summary>
    Public StudyFolder As New clsMosBase.clsStudyFolder
    Public IsAnswerAutoPlay As Boolean = True
    Public IsAnswerSoundOn As Boolean = True

    ''' <summary>
    ''' Order matters: index i holds the button for exam number i + 1, and the last entry stands for
    ''' the random exam.
    ''' </summary>
    Dim _ExamButtonList As New List(Of ucPictureCheckboxPanel)
    ''' <summary>
    ''' 0 means no exam is chosen; otherwise 1 to 5, or clsMosBase.ExamRandomNo for the last button.
    ''' </summary>
    Dim _ExamNo As Short
    Dim MenuLeftDefaultSize As Size

    Dim _InitMenuHeight As Integer
    Dim _InitTitleHeight As Integer
    Dim _InitExamHeight As Integer
    Dim _InitExamOptionHeight As Integer
    Dim _InitStartHeight As Integer

    ''' <summary>
    ''' Window state handed between forms by ChangeForm and _OpenForm, so a maximized window stays
    ''' maximized across screens.
    ''' </summary>
    Dim _tmpWindowState As FormWindowState

    ''' <summary>
    ''' Kept in a field so the named mutex stays held for the life of the process; it is released in
    ''' FormClosed.
    ''' </summary>
    Dim _Mutex As Mutex = Nothing

    Private logger As ILog = LogManager.GetLogger("LF01")

    ''' <summary>
    ''' Loads every skin image by file name after InitializeComponent, so the designer's controls
    ''' exist before they are styled.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Me.Icon = clsMosBase.GetMainIcon()

        Me.Text = clsMos.AppConstName


        lblVersion.Text = clsMos.VersionCode

        picMenu.Image = clsCommon.GetImageFromFile("bg_start_head.png")
        ' Reparenting onto picMenu with a transparent BackColor lets these images draw over
        ' picMenu's image rather than over the form.
        PctHeadLeft.Parent = picMenu
        PctHeadLeft.Image = clsCommon.GetImageFromFile("bg_start_head_left.png")
        PctHeadLeft.BackColor = Color.Transparent
        PctHeadRight.Parent = picMenu
        PctHeadRight.Image = clsCommon.GetImageFromFile("bg_start_head_right.png")
        PctHeadRight.BackColor = Color.Transparent
        pnlFooter.BackgroundImage = clsCommon.GetImageFromFile("bg_footer.png")

        picExamHeader.Image = clsCommon.GetImageFromFile("bg_start_menu_exam_header.png")
        picExamOptionHeader.Image = clsCommon.GetImageFromFile("bg_start_menu_option_header.png")
        picStartHeader.Image = clsCommon.GetImageFromFile("bg_start_menu_header.png")

        pnlOption.BackgroundImage = clsCommon.GetImageFromFile("bg_start_menu_option_1.png")
        pnlOption.BackColor = Color.FromArgb(&HFFF0F0F0)
        pnlOption2.BackgroundImage = clsCommon.GetImageFromFile("bg_start_menu_option_2.png")
        pnlOption2.BackColor = Color.FromArgb(&HFFF0F0F0)
        pnlOption3.BackgroundImage = clsCommon.GetImageFromFile("bg_start_menu_option_3.png")
        pnlOption3.BackColor = Color.FromArgb(&HFFF0F0F0)
        pbpUseTimeCountCheckBox.SetImageFiles("bg_start_menu_option_checkbox.png", "bg_start_menu_option_checkbox_on.png")
        pbpUseResultCheckBox.SetImageFiles("bg_start_menu_option_checkbox.png", "bg_start_menu_option_checkbox_on.png")
        pbpUseAnswerCheckBox.SetImageFiles("bg_start_menu_option_checkbox.png", "bg_start_menu_option_checkbox_on.png")

        ' The list below relies on these six buttons; adding a seventh means updating both places.
        pcpExam01.SetImageFiles("btn_to_exam01.png", "btn_to_exam01_on.png", True)
        pcpExam02.SetImageFiles("btn_to_exam02.png", "btn_to_exam02_on.png", True)
        pcpExam03.SetImageFiles("btn_to_exam03.png", "btn_to_exam03_on.png", True)
        pcpExam04.SetImageFiles("btn_to_exam04.png", "btn_to_exam04_on.png", True)
        pcpExam05.SetImageFiles("btn_to_exam05.png", "btn_to_exam05_on.png", True)
        pcpExam06.SetImageFiles("btn_to_exam06.png", "btn_to_exam06_on.png", True)

        pbpUseTimeCountHelp.SetImageFiles("btn_help.png", "btn_help_on.png", False)
        pbpUseResultHelp.SetImageFiles("btn_help.png", "btn_help_on.png", False)
        pbpUseAnswerHelp.SetImageFiles("btn_help.png", "btn_help_on.png", False)

        pbpStart.SetImageFiles("btn_to_exam.png", True)
        pbpStartOff.SetImageFiles("btn_to_exam_dis.png", True)
        pbpAnswer.SetImageFiles("btn_to_answer.png", "btn_to_answer_on.png", "btn_to_answer_on.png", "btn_to_answer_on.png", False)
        pbpHistory.SetImageFiles("btn_start_rireki.png", "btn_start_rireki_on.png", "btn_start_rireki_on.png", "btn_start_rireki_on.png", False)
        pbpExit.SetImageFiles("btn_start_end.png", "btn_start_end_on.png", "btn_start_end_on.png", "btn_start_end_on.png", False)

        _ExamButtonList.Clear()
        _ExamButtonList.Add(pcpExam01)
        _ExamButtonList.Add(pcpExam02)
        _ExamButtonList.Add(pcpExam03)
        _ExamButtonList.Add(pcpExam04)
        _ExamButtonList.Add(pcpExam05)
        _ExamButtonList.Add(pcpExam06)

        _InitMenuHeight = pnlMenu.Height
        _InitTitleHeight = pnlTitle.Height
        _InitExamHeight = pnlExam.Height
        _InitExamOptionHeight = pnlExamOption.Height
        _InitStartHeight = pnlStart.Height

        ' Same reparenting as the head images, so the version text sits on the header picture.
        lblVersion.Parent = picMenu
    End Sub

    ''' <summary>
    ''' Each failed check below ends with End, which terminates the process at once, so later checks
    ''' only run when every earlier one passed.
    ''' </summary>
    Private Sub velrovikStartMenu_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        logger.Info("F01E01")
        clsCommon.LogRotate()
        clsCommon.putLogBaseInfo()
        clsInstallCheck.instatllCheck()

        Dim dpi As clsCommon.Dpi
        Dim dpiRate As Double

        ' windowsデザイン設定対応
        clsCommon.AdjustFont(Me, Nothing)

        dpi = clsCommon.GetDpi()
        ' Example: at 144 dpi the rate is 1.5, so a 12 pt footer font becomes Int(12 / 1.5) = 8
        ' pt; Int truncates, so 13 pt would also give 8 pt.
        dpiRate = dpi.x / 96
        dlgMessage.pnlFooter.Font = New System.Drawing.Font("MS UI Gothic", Int(dlgMessage.pnlFooter.Font.Size / dpiRate), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        dlgMessage.ElementHost1.Font = New System.Drawing.Font("MS UI Gothic", Int(dlgMessage.ElementHost1.Font.Size / dpiRate), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))

        '2重起動チェック
        If _IsDuplicateRun() Then
            ' Reached when _IsDuplicateRun finds the mutex already taken. End skips FormClosing
            ' and FormClosed, so none of their cleanup runs on this path.
            dlgMessage.ShowDialog("模擬試験プログラムは、すでに起動しています。" & vbCrLf & _
                "模擬試験プログラムが起動していないか、" & vbCrLf & _
                "または別のユーザーがサインインして模擬試験プログラムを" & vbCrLf & _
                "起動していないかを確認してください。", _
                            MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End
        End If

        '画面解像度のチェック
        Dim bounds As Rectangle
        bounds = Screen.PrimaryScreen.Bounds
        ' Or checks both sides, so a screen that is too small in either width or height alone is
        ' refused.
        If bounds.Width < clsMosBase.MinScreenWidth Or _
            bounds.Height < clsMosBase.MinScreenHeight Then
            dlgMessage.ShowDialog("ディスプレイの解像度が動作保障環境（1280×768px）より" & vbCrLf & _
                    "小さいためプログラムを起動できません。" & vbCrLf & _
                    "ディスプレイの解像度を変更してから模擬試験プログラムを" & vbCrLf & _
                    "起動してください。", _
                                MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End
        End If

        'Office、PDF、XPS起動チェック
        If NativeMethods.FindWindow("XLMAIN", Nothing) <> Nothing Then
            ' Each application check looks for a top-level window by its registered window class
            ' name, not by process.
            dlgMessage.ShowDialog("Excelが起動している場合、模擬試験を起動できません。" & vbCrLf & _
                            "Excelを終了してから模擬試験プログラムを起動してください。", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
        ' This check needs both a window of this class and a running process of that name before
        ' it refuses to start.
        If NativeMethods.FindWindow("OpusApp", Nothing) <> Nothing Then
            Dim processes() As System.Diagnostics.Process
            processes = System.Diagnostics.Process.GetProcessesByName("WINWORD")
            If processes.Length > 0 Then
                dlgMessage.ShowDialog("Wordが起動している場合、模擬試験を起動できません。" & vbCrLf & _
                                "Wordを終了してから模擬試験プログラムを起動してください。", _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If

        End If

        If NativeMethods.FindWindow("PPTFrameClass", Nothing) <> Nothing Then
            dlgMessage.ShowDialog("PowerPointが起動している場合、模擬試験を起動でき" & vbCrLf & _
                        "ません。" & vbCrLf & _
                        "PowerPointを終了してから模擬試験プログラムを起動して" & vbCrLf & _
                        "ください。", _
                     MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        'Access
        If NativeMethods.FindWindow("OMAIN", Nothing) <> Nothing Then
            dlgMessage.ShowDialog("Accessが起動している場合、模擬試験を起動できません。" & vbCrLf & _
                           "Accessを終了してから模擬試験プログラムを起動してくだ" & vbCrLf & _
                           "さい。", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        If NativeMethods.FindWindow("AdobeAcrobat", Nothing) <> Nothing Or _
            NativeMethods.FindWindow("AcrobatSDIWindow", Nothing) <> Nothing Then
            dlgMessage.ShowDialog("Adobe Readerが起動している場合、模擬試験を起動でき" & vbCrLf & _
                         "ません。" & vbCrLf & _
                         "Adobe Readerを終了してから模擬試験プログラムを起動" & vbCrLf & _
                         "してください。", _
                 MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        If NativeMethods.FindWindow("MUSHYBAR", Nothing) <> Nothing Or _
            NativeMethods.FindWindow("AcrobatSDIWindow", Nothing) <> Nothing Then
            dlgMessage.ShowDialog("XPSビューアーが起動している場合、模擬試験を起動でき" & vbCrLf & _
             "ません。" & vbCrLf & _
             "XPSビューアーを終了してから模擬試験プログラムを起動して" & vbCrLf & _
             "ください。", _
      MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        'ECISKutilプロセス起動
        If NativeMethods.FindWindow("rctrl_renwnd32", Nothing) <> Nothing Then
            ' Only the first matching branch of this ElseIf chain warns. Answering Yes continues
            ' startup, and any other answer ends the process.
            If dlgMessage.ShowDialog("他のアプリケーションソフトが起動しています。" & vbCrLf & _
            "模擬試験プログラムを起動できますが、正常に動作しない" & vbCrLf & _
            "可能性があります。" & vbCrLf & _
            "このまま処理を続けますか？", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                End
            End If

        ElseIf NativeMethods.FindWindow("IEFrame", Nothing) <> Nothing Then
            If dlgMessage.ShowDialog("他のアプリケーションソフトが起動しています。" & vbCrLf & _
            "模擬試験プログラムを起動できますが、正常に動作しない" & vbCrLf & _
            "可能性があります。" & vbCrLf & _
            "このまま処理を続けますか？", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                End
            End If

        ElseIf NativeMethods.FindWindow("Microsoft Edge", Nothing) <> Nothing Then
            If dlgMessage.ShowDialog("他のアプリケーションソフトが起動しています。" & vbCrLf & _
            "模擬試験プログラムを起動できますが、正常に動作しない" & vbCrLf & _
            "可能性があります。" & vbCrLf & _
            "このまま処理を続けますか？", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                End
            End If

        ElseIf NativeMethods.ECISKUtilIsOtherAppRun() = 0 Then
            ' A return value of 0 from ECISKUtilIsOtherAppRun triggers the same warning as the
            ' window checks above.
            If dlgMessage.ShowDialog("他のアプリケーションソフトが起動しています。" & vbCrLf & _
            "模擬試験プログラムを起動できますが、正常に動作しない" & vbCrLf & _
            "可能性があります。" & vbCrLf & _
            "このまま処理を続けますか？", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                End
            End If

        End If

        'シリアルキーチェック
        Dim dlgInputSerialKey As New dlgInputSerialKey
        Dim sKey As String = ""

        ' A stored key that passes IsSerialKeyTwice skips the dialog; otherwise the dialog must
        ' return Yes or the process ends.
        sKey = dlgInputSerialKey.getSerialKey()
        If dlgInputSerialKey.IsSerialKeyTwice(sKey) = False Then
            'キー未入力
            dlgInputSerialKey.ShowDialog()
            If dlgInputSerialKey.DialogResult <> Windows.Forms.DialogResult.Yes Then
                logger.Info("F01E03")
                End
            End If
        End If

        If clsCommon.IsOneDrivePath() Then
            ' OneDriveと同期している場合、警告表示
            dlgMessage.ShowDialog("OneDriveと同期していると、模擬試験プログラムが正常に動作しない可能性があります。" _
                                     & vbCrLf & "OneDriveの同期を一時停止してから模擬試験プログラムを起動してください。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


        ' Opening the study folder is the last hard gate; Close in FormClosing is its counterpart.
        If StudyFolder.Open() = False Then
            End
        End If

        Dim mos As clsOfficeWindow
        ' Activator returns Object, and the assignment converts it to clsOfficeWindow; the same
        ' call is repeated in FormClosed.
        mos = Activator.CreateInstance(clsMos.GetOfficeType())
        mos.ZombiBuster()

        ' Records the starting state so ChangeForm and _OpenForm have a value before any form
        ' switch.
        _tmpWindowState = WindowState
        ' The start button stays hidden until an exam button is checked in pcpExam_MouseUp.
        pbpStart.Visible = False

    End Sub
    ''' <summary>
    ''' Runs once the form is visible, so the restore prompt appears over the menu; it then shrinks
    ''' the form to fit the primary screen's working area.
    ''' </summary>
    Private Sub velrovikStartMenu_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Dim backup As clsBackup

        ' A leftover backup means an earlier session ended without clearing it; the user chooses
        ' to resume or discard it.
        If clsBackup.IsExist = True Then


            If dlgRestore.ShowDialog(System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                backup = New clsBackup()
                Exam = Nothing
                Exam = backup.ReadBackupXml()
                ' A backup that fails to load, or a missing study folder, is treated as a failed
                ' restore, and the backup XML is deleted so the prompt does not return.
                If IsNothing(Exam) = True Or System.IO.Directory.Exists(StudyFolder.Path) = False Then
                    dlgMessage.ShowDialog("復元ファイルの読み込みに失敗しました。", _
                               MessageBoxButtons.OK, MessageBoxIcon.Error)
                    clsBackup.DeleteBackupXml()
                    ' Only when the study folder was missing is it recreated and the reviewbackup
                    ' folder under the history path removed.
                    If System.IO.Directory.Exists(StudyFolder.Path) = False Then
                        System.IO.Directory.CreateDirectory(StudyFolder.Path)
                        Dim folder As String
                        folder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "reviewbackup")
                        If System.IO.Directory.Exists(folder) Then
                            System.IO.Directory.Delete(folder, True)
                        End If

                    End If
                Else
                    ' A successful restore hides the menu and opens the exam form directly,
                    ' bypassing exam selection.
                    Me.Visible = False
                    velrovikExam.Show()
                End If

            Else
                ' Declining discards both the backup XML and the reviewbackup folder.
                Exam = Nothing
                clsBackup.DeleteBackupXml()
                Dim folder As String
                folder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "reviewbackup")
                If System.IO.Directory.Exists(folder) Then
                    System.IO.Directory.Delete(folder, True)
                End If
            End If

        End If
        ' Example: on a 1080 px high working area, a 1200 px form is cut to 1080; the width is
        ' clamped the same way.
        If Me.Height > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height Then
            Me.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        End If
        If Me.Width > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
        End If
    End Sub
    ''' <summary>
    ''' Callers pass the form being left and the type of the form to show; the target is chosen by
    ''' comparing type names and uses the VB default form instances.
    ''' </summary>
    Public Sub ChangeForm(ByVal fromForm As Form, ByVal toFormType As Type)
        Dim toFormName As String

        Cursor.Current = Cursors.WaitCursor

        ' Keeps the source form on top while the target is shown, so the switch does not reveal
        ' windows behind it.
        fromForm.TopMost = True

        ' Bounds and state are taken from any source except the exam form, so leaving the exam
        ' keeps the menu's earlier size and state.
        If fromForm.GetType().Name <> GetType(velrovikExam).Name Then
            If fromForm.WindowState = FormWindowState.Normal Then
                Me.Left = fromForm.Left
                Me.Top = fromForm.Top
                Me.Width = fromForm.Width
                Me.Height = fromForm.Height
            End If
            _tmpWindowState = fromForm.WindowState
        End If

        ' Any type other than exam, result or history, in practice this form, resets the selection
        ' and shows the menu again.
        toFormName = toFormType.Name

        If toFormName = GetType(velrovikExam).Name Then

            velrovikExam.Show()
        ElseIf toFormName = GetType(velrovikResult).Name Then
            _OpenForm(velrovikResult)
        ElseIf toFormName = GetType(velrovikHistory).Name Then
            _OpenForm(velrovikHistory)
        Else
            ' Unchecking every button and setting _ExamNo to 0 matches the hidden start button, so
            ' no stale exam can be started.
            For Each pcp As ucPictureCheckboxPanel In _ExamButtonList
                pcp.Checked = False
            Next
            _ExamNo = 0
            pbpStart.Visible = False
            Me.Show()
            Me.WindowState = _tmpWindowState
        End If

        ' Other forms are closed. The menu is only hidden, which avoids its FormClosing prompt and
        ' the study-folder close that runs there.
        If fromForm.GetType().Name <> GetType(velrovikStartMenu).Name Then
            fromForm.Visible = False
            fromForm.Close()
        Else
            ' TopMost is reset only here because this form is kept for reuse; closed forms do not
            ' need it.
            fromForm.Hide()
            fromForm.TopMost = False

            If toFormName = GetType(velrovikExam).Name Then
                velrovikExam.Activate()
            ElseIf toFormName = GetType(velrovikResult).Name Then
                velrovikResult.Activate()
            ElseIf toFormName = GetType(velrovikHistory).Name Then
                velrovikHistory.Activate()
            End If

        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns True when another instance holds the mutex, and also when creating it throws, so an
    ''' error blocks startup.
    ''' </summary>
    Private Function _IsDuplicateRun() As Boolean
        Dim mosAppMutex As String
        Dim ret As Boolean
        Try

            ' The Global\ prefix places the mutex in the machine-wide namespace, so instances in
            ' other user sessions are detected too.
            mosAppMutex = "Global\" & clsMos.AppConstName

            ' ret receives whether this call created the mutex; only the first instance gets True
            ' and ownership.
            _Mutex = New Mutex(True, mosAppMutex, ret)


        Catch ex As Exception
            ret = False
        End Try

        ' Example: a second instance gets ret = False, so the function returns True.
        Return Not ret
    End Function

    ''' <summary>
    ''' Shows the target invisibly, moves it onto this form's bounds, then makes it visible, so it
    ''' never appears at its old place.
    ''' </summary>
    Private Sub _OpenForm(ByVal targetForm As Form)
        targetForm.Opacity = 0

        targetForm.Show()
        If Me.WindowState = FormWindowState.Normal Then
            targetForm.Left = Me.Left
            targetForm.Top = Me.Top
            targetForm.Width = Me.Width
            targetForm.Height = Me.Height
        End If

        ' Applied after the bounds so that a Normal window first takes the menu's size and
        ' position.
        targetForm.WindowState = _tmpWindowState

        targetForm.Opacity = 100
    End Sub

    Private Sub _ViewHelp(ByVal message As String)
        ' Places the tip 24 px below the mouse, using coordinates relative to this form, and keeps
        ' it up for 60000 ms (60 s) unless MouseLeave hides it.
        ttpHelp.Show(message, Me, MousePosition.X - Me.Left, MousePosition.Y - Me.Top + 24, 60000)

    End Sub

    ''' <summary>
    ''' Makes the six buttons act as a radio group that can also be fully unchecked; it reads the
    ''' clicked button's Checked value as it is when MouseUp fires.
    ''' </summary>
    Private Sub pcpExam_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pcpExam01.MouseUp, pcpExam02.MouseUp, pcpExam03.MouseUp, pcpExam04.MouseUp, pcpExam05.MouseUp, pcpExam06.MouseUp
        Dim ExamCount As Integer
        ' ExamCount is the last index, 5 for six buttons.
        ExamCount = _ExamButtonList.Count - 1
        For i As Integer = 0 To ExamCount
            If _ExamButtonList(i).Equals(sender) = False Then
                _ExamButtonList(i).Checked = False
            ElseIf _ExamButtonList(i).Checked = True Then
                _ExamNo = i + 1
                ' Only the last index passes this test. Example: pcpExam03 gives i = 2 and _ExamNo
                ' = 3, while pcpExam06 gives i = 5 > 4, so ExamRandomNo is used.
                If i > ExamCount - 1 Then
                    _ExamNo = clsMosBase.ExamRandomNo
                End If
                pbpStart.Visible = True
            Else
                ' Clicking the already checked button leaves it unchecked, which clears the choice
                ' and hides Start.
                _ExamNo = 0
                pbpStart.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a fresh exam from the chosen number and the three option checkboxes, then switches to
    ''' the exam form in normal, non-review mode.
    ''' </summary>
    Private Sub pbpStart_Click(sender As Object, e As System.EventArgs) Handles pbpStart.Click
        logger.Info("F01E04")

        ' The disabled image is shown while ChangeForm runs and is put back once the switch
        ' returns.
        pbpStart.SetImageFiles("btn_to_exam_dis.png", True)

        Exam = Nothing
        Exam = New clsExam()

        Exam.SetQuest(_ExamNo)
        ' When checked, the timer is not used, as the help text for this option explains.
        Exam.NoUseTimeCount = pbpUseTimeCountCheckBox.Checked

        Exam.UseResult = pbpUseResultCheckBox.Checked
        Exam.UseAnswer = pbpUseAnswerCheckBox.Checked

        ' Set on the default instance before ChangeForm shows it.
        velrovikExam.ReviewMode = velrovikExam.ReviewModes.None
        Me.ChangeForm(Me, GetType(velrovikExam))


        pbpStart.SetImageFiles("btn_to_exam.png", True)

    End Sub

    ''' <summary>
    ''' Handles clicks on the disabled Start image, which stands in while no exam is chosen, by
    ''' asking the user to pick one.
    ''' </summary>
    Private Sub pbpStartOff_Click(sender As System.Object, e As System.EventArgs) Handles pbpStartOff.Click
        dlgMessage.ShowDialog("試験回を選択してください。", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Plays the answer animation for a chosen exam number through dlgAnswer; the random choice is
    ''' refused because it has no single exam.
    ''' </summary>
    Private Sub pbpAnswer_Click(sender As Object, e As System.EventArgs) Handles pbpAnswer.Click
        logger.Info("F01E06")

        ' And evaluates both tests, which is harmless here because both are plain comparisons.
        If _ExamNo <> 0 And _ExamNo <> clsMosBase.ExamRandomNo Then

            Exam = Nothing
            Exam = New clsExam()
            Exam.SetQuest(_ExamNo)

            ' Using disposes the dialog after it closes, so each click builds a new one.
            Using dlgAnswer = New dlgAnswer(False)
                dlgAnswer.ShowDialog()
            End Using
        Else
            dlgMessage.ShowDialog("解答アニメを再生する試験回を選択してください。", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub pbpHistory_Click(sender As Object, e As System.EventArgs) Handles pbpHistory.Click
        logger.Info("F01E05")

        ChangeForm(Me, GetType(velrovikHistory))
    End Sub

    Private Sub pbpExit_Click(sender As Object, e As System.EventArgs) Handles pbpExit.Click
        logger.Info("F01E07")

        Me.Close()
    End Sub

    ''' <summary>
    ''' The order is: confirm on a user close, then close the study folder; either step can cancel.
    ''' </summary>
    Private Sub velrovikStartMenu_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Close() from the Exit button also reports UserClosing, so Exit asks the same question.
        If e.CloseReason = CloseReason.UserClosing Then

            If dlgMessage.ShowDialog("模擬試験プログラムを終了します。", _
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Return
            End If
        End If

        ' If the study folder cannot be closed, the form stays open even after the user confirmed.
        If StudyFolder.Close() = False Then

            e.Cancel = True
        End If

        logger.Info("F01E02")

    End Sub

    ''' <summary>
    ''' Runs only after a close that was not canceled, and never after End; it cleans up and
    ''' releases the single-instance mutex last.
    ''' </summary>
    Private Sub velrovikStartMenu_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim mos As clsOfficeWindow

        mos = Activator.CreateInstance(clsMos.GetOfficeType())
        mos.ZombiBuster()

        ' Removes the history backup folder so the next start does not find leftovers from this
        ' session.
        _clearBackupDirectory()

        ' _Mutex stays Nothing if its creation threw; this instance owns it only because startup
        ' reached this point past the duplicate check.
        If Not IsNothing(_Mutex) Then
            _Mutex.ReleaseMutex()
            _Mutex.Close()
        End If


    End Sub

    ''' <summary>
    ''' Deletes each file under backup in every subfolder, then removes the folder tree; it does
    ''' nothing if the folder is absent.
    ''' </summary>
    Private Sub _clearBackupDirectory()
        Dim folderPathList() As String
        Dim backupFolder As String

        backupFolder = System.IO.Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")
        If System.IO.Directory.Exists(backupFolder) Then

            folderPathList = System.IO.Directory.GetFiles(backupFolder, "*", System.IO.SearchOption.AllDirectories)
            For Each filePath As String In folderPathList
                System.IO.File.Delete(filePath)
            Next
            System.IO.Directory.Delete(backupFolder, True)
        End If
    End Sub

    Private Sub pbpUseTimeCountHelp_MouseHover(sender As System.Object, e As System.EventArgs) Handles pbpUseTimeCountHelp.MouseHover
        _ViewHelp("オンにすると、試験実施画面でタイマーが表示されません。" & vbCrLf & _
                  "試験時間をカウントしないので、時間を気にせずじっくり学習できます。")
    End Sub
    Private Sub pbpUseResultHelp_MouseHover(sender As System.Object, e As System.EventArgs) Handles pbpUseResultHelp.MouseHover
        _ViewHelp("オンにすると、試験実施画面で採点ボタンが表示されます。" & vbCrLf & _
                  "ボタンを使うと、試験中に問題ごとの正誤を確認できます。")
    End Sub
    Private Sub pbpUseAnswerHelp_MouseHover(sender As System.Object, e As System.EventArgs) Handles pbpUseAnswerHelp.MouseHover
        _ViewHelp("オンにすると、試験実施画面に解答アニメを見るボタンが表示されます。" & vbCrLf & _
                  "ボタンを使うと、試験中に標準解答のアニメーションとナレーションを確認できます。")
    End Sub

    ''' <summary>
    ''' One handler hides the tooltip for all three help icons.
    ''' </summary>
    Private Sub pbpHelp_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbpUseTimeCountHelp.MouseLeave, pbpUseResultHelp.MouseLeave, pbpUseAnswerHelp.MouseLeave
        ttpHelp.Hide(Me)
    End Sub

    Private Sub velrovikStartMenu_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize

    End Sub


    ''' <summary>
    ''' These Click handlers flip the picture checkbox, whose Checked value pbpStart_Click reads
    ''' into the exam options.
    ''' </summary>
    Private Sub chkUseTimeCount_Click(sender As Object, e As System.EventArgs) Handles chkUseTimeCount.Click
        pbpUseTimeCountCheckBox.Checked = Not pbpUseTimeCountCheckBox.Checked
    End Sub

    Private Sub pbpUseTimeCountCheckBox_mouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbpUseTimeCountCheckBox.MouseUp
    End Sub


    Private Sub chkUseResult_Click(sender As Object, e As System.EventArgs) Handles chkUseResult.Click
        pbpUseResultCheckBox.Checked = Not pbpUseResultCheckBox.Checked
    End Sub

    Private Sub pbpUseResultCheckBox_mouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbpUseResultCheckBox.MouseUp
    End Sub


    Private Sub chkUseAnswer_Click(sender As Object, e As System.EventArgs) Handles chkUseAnswer.Click
        pbpUseAnswerCheckBox.Checked = Not pbpUseAnswerCheckBox.Checked
    End Sub

    Private Sub pbpUseAnswerCheckBox_mouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbpUseAnswerCheckBox.MouseUp
    End Sub


    ''' <summary>
    ''' Provides a log export: a single left click with Shift held copies the current log file to a
    ''' path the user chooses.
    ''' </summary>
    Private Sub Label1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown

        ' Logged on every mouse down, before the button and Shift checks.
        logger.Info("F01E08")

        If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.Clicks = 1 Then
            If My.Computer.Keyboard.ShiftKeyDown Then
                Try
                    Dim dlg As New SaveFileDialog
                    Dim logfile As String

                    dlg.AddExtension = True
                    dlg.DefaultExt = ".log"
                    dlg.CheckPathExists = True
                    dlg.RestoreDirectory = True
                    dlg.Filter = "ログファイル(*.log)|*.log|すべてのファイル(*.*)|*.*"

                    ' The suggested name is today's date in yyyyMMdd form with a .log extension.
                    dlg.FileName = Date.Today.ToString("yyyyMMdd") & ".log"
                    If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                        logfile = clsCommon.getLogFilePath()
                        ' An empty path from getLogFilePath counts as a failure and is logged
                        ' before the warning is shown.
                        If String.IsNullOrEmpty(logfile) = False Then
                            ' The final True overwrites an existing file of that name.
                            FileIO.FileSystem.CopyFile(logfile, dlg.FileName, True)
                            dlgMessage.ShowDialog("ログファイルを保存しました。", _
                                                                 MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            logger.Error("F01E09")
                            dlgMessage.ShowDialog("ログファイルの保存に失敗しました。", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                    End If

                Catch ex As Exception
                    ' Any error, from the dialog or the copy, is logged in full and reported with
                    ' the same warning as the empty-path case.
                    logger.Error(ex.ToString())
                    dlgMessage.ShowDialog("ログファイルの保存に失敗しました。", _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
            End If

        End If
    End Sub

End Class
