' Shows an exam's quests as a clickable grid and plays the answer animation for the selected one.
' The constructor applies DPI sizing, images and the saved sound and auto-play settings. On Load,
' _MakeQuest builds one ucAnswerQuest per exam quest in pnlQuestList, hooks their case clicks and
' selects the starting quest. A quest is selected by a click, by _SetActiveCase or by the
' Prev/Next buttons, and each of these runs _questCaseMouseUp, which updates _ActiveQuestIndex,
' rebuilds pnlExam and starts ucAnswer's animation. Prev and Next first step within the animation
' and move to a neighbouring quest only when no step is left; keys and auto-play finish reuse the
' same button handlers.
Imports log4net

Public Class dlgAnswer
    ' 変数定義
    Private _StartMenu As velrovikStartMenu
    ''' <summary>
    ''' When True the quest list is hidden and Prev/Next never leave the current quest; they only
    ''' step within its animation.
    ''' </summary>
    Protected _IsOneQuest As Boolean = False
    ''' <summary>
    ''' One ucAnswerQuest per entry of Exam.QuestList, at the same index, so one quest index
    ''' addresses both arrays.
    ''' </summary>
    Protected _QuestList() As ucAnswerQuest 'クエスト一覧
    ''' <summary>
    ''' Index of the selected quest; set by the constructor and by _questCaseMouseUp, and read by
    ''' the Prev/Next logic and the list scrolling.
    ''' </summary>
    Private _ActiveQuestIndex As Integer = 0 'アクティブクエストインデックス
    ''' <summary>
    ''' Keyed by quest index; IsQueskCheckExist and QuestCecked read it, and a missing key counts as
    ''' unchecked.
    ''' </summary>
    Private _QuestCheckList As New Dictionary(Of Integer, ucPictureCheckboxPanel) 'ケース一覧
    Private logger As ILog = LogManager.GetLogger("LD02")
    Private ucEQT As ucAnswerExamTitle = Nothing
    Private ucEQH As ucAnswerExamHeader = Nothing
    ''' <summary>
    ''' Exam-quest control currently shown in pnlExam; replaced each time _MakeQuestPanel runs.
    ''' </summary>
    Private ucEQ As ucAnswerExamQuest = Nothing

#Region "★ここから"
    ''' <summary>
    ''' Starts at the first quest (index 0) by chaining to the main constructor, then disables the
    ''' window's close button.
    ''' </summary>
    Sub New(Optional ByVal isOneQuest As Boolean = False)
        Me.New(0, isOneQuest)
        clsCommon.DisableCloseButton(Me.Handle)
    End Sub

    ''' <summary>
    ''' Only prepares appearance and settings; the quest controls are built later in the Load
    ''' handler, so questIndex must be a valid index into Exam.QuestList by then.
    ''' </summary>
    Sub New(ByVal questIndex As Integer, Optional ByVal isOneQuest As Boolean = False)

        InitializeComponent()
        Me._ActiveQuestIndex = questIndex
        Me._IsOneQuest = isOneQuest

        Me._StartMenu = My.Forms.velrovikStartMenu

        Me.Text = clsMos.AppConstName

        ' Scale is the horizontal DPI relative to 96: at 120 DPI it is 1.25, and the footer
        ' becomes 1.25 × 38 = 47.5, stored as 48 in the integer Height.
        Dim scale = clsCommon.GetDpi.x / 96
        If scale <> 1 Then
            Me.pnlFooter.Height = clsCommon.GetDpi.x / 96 * 38
        End If

        Me.pnlFooter.BackgroundImage = clsCommon.GetImageFromFile("bg_footer.png")
        Me.pnlQuestList.BackgroundImage = clsCommon.GetImageFromFile("bg_answer_exam.png")

        pcpSound.SetImageFiles("btn_anim_sound.png", "btn_anim_sound_none.png", "btn_anim_sound_on.png", "btn_anim_sound_none_on.png")
        pcpAuto.SetImageFiles("btn_anim_auto.png", "btn_anim_auto_none.png", "btn_anim_auto_on.png", "btn_anim_auto_none_on.png")
        pbpPrev.SetImageFiles("btn_anim_prev.png", "btn_anim_prev_on.png", "btn_anim_prev_on.png", "btn_anim_prev_on.png", False)
        pbpNext.SetImageFiles("btn_anim_next.png", "btn_anim_next_on.png", "btn_anim_next_on.png", "btn_anim_next_on.png", False)
        pbpClose.SetImageFiles("btn_close.png", "btn_close_on.png", "btn_close_on.png", "btn_close_on.png", False)

        ' Checkbox states start from the values kept on the start menu; in this file ucAnswer is
        ' told about changes only in the MouseUp handlers below.
        Me.pcpAuto.Checked = Me._StartMenu.IsAnswerAutoPlay
        Me.pcpSound.Checked = Me._StartMenu.IsAnswerSoundOn
        If Me._IsOneQuest Then
            Me.pnlQuestList.Visible = False
        End If

        pnlQuestList.AnimeMouseWheel(True)
    End Sub

    ''' <summary>
    ''' Builds the quest grid and selects the starting quest, which also starts its animation.
    ''' </summary>
    Private Sub dlgAnswer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        _MakeQuest()
        clsCommon.DisableCloseButton(Me.Handle)
    End Sub

    Function IsQueskCheckExist(ByVal questIndex As Integer) As Boolean

        Return Me._QuestCheckList.ContainsKey(questIndex)

    End Function

    Function QuestCecked(ByVal questIndex As Integer) As Boolean

        Return Me._QuestCheckList.ContainsKey(questIndex) AndAlso Me._QuestCheckList(questIndex).Checked

    End Function

    Private Sub _MakeQuest()


        'Create a height
        Dim DpiScale = clsCommon.GetDpi.x / 96


        'Create quest panels
        ReDim Me._QuestList(Me._StartMenu.Exam.QuestList.Count - 1)
        ' Layout cursor: X moves right along a row and Y moves down one row per task group,
        ' starting at 6 and 2 pixels from the panel's edge.
        Dim presentaitonX As Integer = 6
        Dim presentaitonY As Integer = 2
        Dim questionCount As Integer = 1
        Dim maxQuestIndex As Integer = Me._QuestList.Length - 1
        Dim questionColorCheck As Boolean = True
        ' Top of the next row background; it grows by the same height + 1 step as presentaitonY,
        ' so backgrounds line up with their rows.
        Dim questionHeight As Integer = 2

        Dim pnlQuestBack As New Windows.Forms.Panel
        Dim Task As Short
        Dim headPanel As ucAnswerHeader
        For i As Integer = 0 To maxQuestIndex
            Task = Me._StartMenu.Exam.QuestList(i).Task
            Me._QuestList(i) = New ucAnswerQuest
            'タスクの始まりにヘッダーをつける
            If (Task = 1) Then
                ' A quest with Task 1 opens a new row: tasks 1,2,3,1,2 give two rows, the first
                ' holding a header and three quests, the second a header and two.
                pnlQuestBack = New Windows.Forms.Panel
                headPanel = New ucAnswerHeader
                pnlQuestBack.Size = New Size(Me.pnlQuestList.Width - 17, Me._QuestList(i).Height + 1)
                pnlQuestBack.Location = New Point(0, questionHeight)
                questionHeight += Me._QuestList(i).Height + 1
                ' Row backgrounds alternate between two blues, starting with the darker
                ' (153,183,227) on the first row.
                If (questionColorCheck) Then
                    pnlQuestBack.BackColor = Color.FromArgb(153, 183, 227)
                    headPanel.BackColor = Color.FromArgb(153, 183, 227)
                    questionColorCheck = False
                Else
                    pnlQuestBack.BackColor = Color.FromArgb(201, 219, 241)
                    headPanel.BackColor = Color.FromArgb(201, 219, 241)
                    questionColorCheck = True
                End If
                Me.pnlQuestList.Controls.Add(pnlQuestBack)
                'アンサー画面のヘッダー作製
                headPanel.TabStop = False
                headPanel.setData(questionCount)    '行数
                questionCount += 1
                ' The first row stays at Y = 2; each later row moves down by one quest height plus
                ' 1.
                If i <> 0 Then
                    presentaitonY += Me._QuestList(i).Height + 1
                End If
                presentaitonX = 6
                headPanel.Height = Me._QuestList(i).Height + 1
                ' Header width is divided by the DPI scale, so at 1.25 a width of 100 becomes 80.
                headPanel.Width = headPanel.Width / DpiScale
                headPanel.Location = New Point(presentaitonX, presentaitonY)
                Me.pnlQuestList.Controls.Add(headPanel)
                presentaitonX += headPanel.Width + 5
            End If
            Me._QuestList(i).Location = New Point(presentaitonX, presentaitonY)
            Me._QuestList(i).SetData(i, Me._StartMenu.Exam.QuestList(i))
            ' Each quest sits to the right of the previous one with a 5-pixel gap.
            presentaitonX += Me._QuestList(i).Width + 5
            Me._QuestList(i).TabStop = False
            Me.pnlQuestList.Controls.Add(Me._QuestList(i))
            ' Sending the row background to the back after each add keeps the header and quests
            ' drawn on top of it.
            pnlQuestBack.SendToBack()
            ' A case click in any quest goes to ucQuestCase_MouseUp, the same path that
            ' programmatic selection uses.
            AddHandler Me._QuestList(i).UserCaseMouseUp, AddressOf ucQuestCase_MouseUp
        Next

        If DpiScale <> 1 Then
            pnlQuestList.HorizontalScroll.Maximum = 0
            pnlQuestList.AutoScroll = False
            pnlQuestList.VerticalScroll.Visible = False
            pnlQuestList.AutoScroll = True
        Else
            pnlQuestList.AutoScroll = True
        End If
        ' Scrolls the list to the starting quest's row: project number 3 gives Y = (3 − 1) × 17 =
        ' 34; random exams use ProjectIndex instead of ProjectNo.
        If Not Me._StartMenu.Exam.IsRandom Then
            pnlQuestList.AutoScrollPosition = New Point(0, (Me._StartMenu.Exam.QuestList(Me._ActiveQuestIndex).ProjectNo - 1) * 17)
        Else
            pnlQuestList.AutoScrollPosition = New Point(0, (Me._StartMenu.Exam.QuestList(Me._ActiveQuestIndex).ProjectIndex - 1) * 17)
        End If

        ' Only an exact 1.25 scale shrinks the form, by 12 pixels when the start menu is visible
        ' and by 8 otherwise.
        If DpiScale = 1.25 Then
            If My.Forms.velrovikStartMenu.Visible = True Then
                Me.Height = Me.Height - 12
            Else
                Me.Height = Me.Height - 8
            End If
        End If
        ' Selection must come after the loop because it reads _QuestList, which the loop fills.
        Me._SetActiveCase(Me._ActiveQuestIndex, True)

    End Sub

    ''' <summary>
    ''' Replaces whatever pnlExam shows with a fresh ucAnswerExamQuest for one quest.
    ''' </summary>
    Private Sub _MakeQuestPanel(ByVal examPanel As Panel, ByVal questIndex As Integer)

        Dim quest As clsExamQuest = Me._StartMenu.Exam.QuestList(questIndex)

        Dim count As Integer = examPanel.Controls.Count

        ' Disposing a child removes it from Controls, so the loop runs backwards to keep the
        ' remaining indices valid; Clear then empties anything left.
        For i As Integer = count - 1 To 0 Step -1
            examPanel.Controls(i).Dispose()
        Next

        examPanel.Controls.Clear()

        ucEQ = New ucAnswerExamQuest
        ' AutoSize stays off while the base size and data are set and is turned on afterwards, so
        ' the control grows to its content from the given width.
        ucEQ.AutoSize = False
        ucEQ.TabStop = False
        ucEQ.Dock = System.Windows.Forms.DockStyle.Top

        ucEQ.SetQuestBaseSize(pnlQuestList, Me.Width)
        ucEQ.SetData(0, questIndex, quest, False, False, Nothing)
        ucEQ.AutoSize = True
        examPanel.Controls.Add(ucEQ)
        AddHandler ucEQ.Resize, AddressOf ucEQ_Resize

        Me.Refresh()

    End Sub

#Region "アクティブなクエスト、ケースを取得"
    Private Function _GetActiveQuest() As ucAnswerQuest    'アクティブなクエストを取得する
        Return _GetActiveQuest(Me._ActiveQuestIndex)
    End Function

    Private Function _GetActiveQuest(ByVal questIndex As Integer) As ucAnswerQuest
        ' Out-of-range indices, such as −1 from Prev on the first quest, return Nothing instead of
        ' throwing.
        If questIndex >= 0 And questIndex < Me._QuestList.Length Then
            Return Me._QuestList(questIndex)
        End If
        Return Nothing
    End Function

    Private Function _GetActiveCase() As ucPictureCheckboxPanel  'アクティブなケースを取得する
        Return _GetActiveCase(Me._ActiveQuestIndex)
    End Function

    Private Function _GetActiveCase(ByVal questIndex As Integer) As ucPictureCheckboxPanel  'アクティブなケースを取得する
        Dim quest As ucAnswerQuest = Me._GetActiveQuest(questIndex)
        If Not IsNothing(quest) Then
            ' Each quest's selectable case is its pcpCase1.
            Return quest.pcpCase1
        End If
        Return Nothing
    End Function

#End Region

#Region "選択されているクエスト、ケースを設定(ProjectNoの値)"
    ''' <summary>
    ''' Programmatic selection: checks the quest and its case, then reuses the click path, passing
    ''' isTop through to PlayAnimation; an index with no quest does nothing.
    ''' </summary>
    Private Sub _SetActiveCase(ByVal questIndex As Integer, ByVal isTop As Boolean)

        Dim case1 As ucPictureCheckboxPanel = Me._GetActiveCase(questIndex)
        If Not IsNothing(case1) Then
            Dim quest As ucAnswerQuest = case1.Parent
            quest.QuestNoChecked = True
            case1.Checked = True
            Me._questCaseMouseUp(case1, isTop)
        End If

    End Sub
#End Region

    Private Sub _RefreshButton()
        If Not Me._IsOneQuest Then
            ' Prev shows while an earlier quest exists or the animation can step back, and Next
            ' likewise for a later quest or step; in one-quest mode only the animation steps
            ' count.
            Me.pbpPrev.Visible = Me._ActiveQuestIndex > 0 Or Me.ucAnswer.CanPrev
            Me.pbpNext.Visible = Me._ActiveQuestIndex < Me._StartMenu.Exam.QuestList.Count - 1 Or Me.ucAnswer.CanNext
        Else
            Me.pbpPrev.Visible = Me.ucAnswer.CanPrev
            Me.pbpNext.Visible = Me.ucAnswer.CanNext
        End If

    End Sub

    Public Sub ucAnswer_ChangeStep(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucAnswer.ChangeStep

        Me._RefreshButton()

    End Sub

    Public Sub ucAnswer_PlayFinish(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucAnswer.PlayFinish

        ' When playback finishes, acts like pressing Next, then scrolls the list to the quest that
        ' is now active.
        Me.pbpNext_Click(Me.pbpNext, EventArgs.Empty)
        If Not Me._StartMenu.Exam.IsRandom Then
            pnlQuestList.AutoScrollPosition = New Point(0, (Me._StartMenu.Exam.QuestList(Me._ActiveQuestIndex).ProjectNo - 1) * 17)
            ' AutoScrollPosition reads back as negative, so negating it stores the positive offset
            ' in StaticVScrollDelta2.
            pnlQuestList.StaticVScrollDelta2 = 0 - pnlQuestList.AutoScrollPosition.Y
        Else
            pnlQuestList.AutoScrollPosition = New Point(0, (Me._StartMenu.Exam.QuestList(Me._ActiveQuestIndex).ProjectIndex - 1) * 17)
            Me.pnlQuestList.StaticVScrollDelta2 = 0 - pnlQuestList.AutoScrollPosition.Y
        End If

    End Sub

#Region "クエスト一覧のケース選択"
    Public Sub ucQuestCase_MouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me._questCaseMouseUp(sender, True)

    End Sub

    Private Sub _questCaseMouseUp(ByVal sender As System.Object, ByVal isTop As Boolean)
        ' The sender must be a ucPictureCheckboxPanel whose Parent is a ucAnswerQuest, otherwise
        ' the casts throw.
        Dim case1 As ucPictureCheckboxPanel = CType(sender, ucPictureCheckboxPanel)
        Dim quest As ucAnswerQuest = CType(case1.Parent, ucAnswerQuest)

        ' Read before _ActiveQuestIndex changes, so these are the previously selected quest and
        ' case.
        Dim activeQuest As ucAnswerQuest = Me._GetActiveQuest
        Dim activeCase As ucPictureCheckboxPanel = Me._GetActiveCase

        'アクティブケースチェックボックスの設定
        If Not IsNothing(activeCase) Then
            ' Unchecks the old selection when another case was clicked; clicking the same one
            ' keeps it checked.
            If Not case1.Equals(activeCase) Then
                activeCase.Checked = False
            Else
                activeCase.Checked = True
            End If
        End If
        'アクティブクエストチェックボックスの設定
        If Not IsNothing(activeQuest) Then
            If Not quest.Equals(activeQuest) Then
                activeQuest.QuestNoChecked = False
            Else
                activeQuest.QuestNoChecked = True
            End If
        End If

        ' The index must be updated before _RefreshButton, which decides Prev/Next visibility from
        ' it.
        Me._ActiveQuestIndex = quest.QuestIndex
        _MakeQuestPanel(pnlExam, quest.QuestIndex)

        'クエストリストの解答アニメーションを実行
        Dim categoryList As New clsExamQuestCategoryList
        ' The category number is looked up from the exam's category list by QuestNo and passed to
        ' the animation with the exam, quest and task.
        categoryList.SetCategoryList(Me._StartMenu.Exam.QuestList(quest.QuestIndex).ExamNo)
        Dim categoryNo As Short = categoryList.GetCategory(Me._StartMenu.Exam.QuestList(quest.QuestIndex).QuestNo, False).CategoryNo
        Me.ucAnswer.PlayAnimation(Me._StartMenu.Exam.QuestList(quest.QuestIndex).ExamNo,
                              Me._StartMenu.Exam.QuestList(quest.QuestIndex).QuestNo,
                              categoryNo,
                              Me._StartMenu.Exam.QuestList(quest.QuestIndex).Task,
                              isTop)

        Me._RefreshButton()

    End Sub
#End Region

    Private Sub pcpSound_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcpSound.MouseUp
        ' Each state is logged with its own code before ucAnswer receives the new setting.
        If pcpSound.Checked Then
            logger.Info("D02E01")
        Else
            logger.Info("D02E02")
        End If
        Me.ucAnswer.SetIsSound(pcpSound.Checked)
    End Sub

    Private Sub pcpAuto_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcpAuto.MouseUp
        If pcpAuto.Checked Then
            logger.Info("D02E03")
        Else
            logger.Info("D02E04")
        End If
        Me.ucAnswer.SetIsAutoPlay(pcpAuto.Checked)
    End Sub

    Private Sub pbpPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbpPrev.Click
        logger.Info("D02E05")

        ' When PrevStep returns False in list mode, the previous quest is selected with isTop
        ' False; on the first quest this targets −1, which _SetActiveCase ignores.
        If Not Me.ucAnswer.PrevStep Then

            Dim preQuestChanged As Boolean = False
            Dim prevQuestIndex As Integer = Me._ActiveQuestIndex

            If Not Me._IsOneQuest Then

                prevQuestIndex -= 1
                preQuestChanged = True

            End If

            If preQuestChanged Then

                Me._SetActiveCase(prevQuestIndex, False)

            End If

        End If

        Me._RefreshButton()

    End Sub

    Private Sub pbpNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbpNext.Click
        logger.Info("D02E06")

        ' When NextStep returns False, the following quest is selected with isTop True, unless
        ' this is the last quest or one-quest mode is on.
        If Not Me.ucAnswer.NextStep Then

            Dim nextQuestChanged As Boolean = False
            Dim nextQuestIndex As Integer = Me._ActiveQuestIndex

            If nextQuestIndex < Me._StartMenu.Exam.QuestList.Count - 1 And Not Me._IsOneQuest Then

                nextQuestIndex += 1
                nextQuestChanged = True

            End If

            If nextQuestChanged Then

                Me._SetActiveCase(nextQuestIndex, True)

            End If

        End If

        Me._RefreshButton()

    End Sub

    Private Sub pbpClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbpClose.Click
        logger.Info("D02E07")
        Me.Close()
    End Sub

    Private Sub rtbQuest_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Moves focus onto the footer panel whenever this handler runs.
        Me.pnlFooter.Focus()
    End Sub

#Region "閉じるときに、確認をかまさず、即閉じる"
    Private Sub dlgAnswer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Closing stops the animation's sound.
        Me.ucAnswer.CloseSound()

    End Sub
#End Region
#End Region

    Private Sub dlgAnswer_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress

        ' Backspace and Enter act as Prev and Next only while the matching button is visible, so
        ' keys keep the limits set by _RefreshButton.
        If e.KeyChar = Chr(Keys.Back) Then
            If Me.pbpPrev.Visible Then
                Me.pbpPrev_Click(Me.pbpPrev, EventArgs.Empty)
            End If
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            If Me.pbpNext.Visible Then
                Me.pbpNext_Click(Me.pbpNext, EventArgs.Empty)
            End If
        End If

    End Sub

    Private Sub dlgAnswer_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        ' The Left and Right arrows do the same on key release.
        If e.KeyCode = Keys.Left Then
            If Me.pbpPrev.Visible Then
                Me.pbpPrev_Click(Me.pbpPrev, EventArgs.Empty)
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If Me.pbpNext.Visible Then
                Me.pbpNext_Click(Me.pbpNext, EventArgs.Empty)
            End If
        End If
    End Sub

    Private Sub ucEQ_Resize(sender As Object, e As EventArgs)
    End Sub

End Class
