' Switches the exam question shown in lblExam when one of the picture tabs upt2 to upt7 is
' clicked, and gives those tabs hover colouring. Outside review, a click picks the entry at a
' fixed offset from _QuestStartNum. In review, it searches _QuestContainerList for the entry whose
' Task equals the tab's number and whose ProjectNo and ExamNo match _NowQuest. The review path
' does nothing when ReviewMode is Pertask, Mark or Miss. Selecting a tab sets _QuestCurrentNum,
' calls allActiveOff, paints the tab orange, bolds its label and then calls RefreshNextPriv.
' MouseEnter and MouseLeave change only tabs whose Active flag is False, so the selected tab keeps
' its look under the pointer.
Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Selects the second tab. Outside review the index is purely positional: with _QuestStartNum =
    ''' 10 the shown question is _QuestContainerList(11), whatever its Task or exam numbers. In
    ''' review the index comes from a search instead, so the same tab can land on a different list
    ''' position.
    ''' </summary>
    Private Sub upt2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt2.ucPictureTabPanel_Click
        If (IsReview = False) Then
            ' Tab k maps to _QuestStartNum + (k - 1). No count check guards the lookup below, so
            ' the list must already hold index _QuestStartNum + 1 when this runs.
            _QuestCurrentNum = _QuestStartNum + 1
            ' allActiveOff runs before this tab is styled, so nothing it resets can overwrite the
            ' Active flag and colours applied just below.
            allActiveOff()
            Dim quest As clsExamQuestContainer = _QuestContainerList(_QuestCurrentNum)

            Me.lblExam.Text = quest.ExamQuest.Text
            ' Active = True is the flag the MouseEnter and MouseLeave handlers test. Once it is
            ' set, hovering over this tab no longer changes its colours.
            upt2.Active = True
            ' Selected look: orange background with white text, including the Saiten label, which
            ' is red on an idle tab.
            upt2.BackColor = Color.FromArgb(204, 120, 0)
            upt2.ForeColor = Color.White
            upt2.Saiten.ForeColor = Color.White

            ' The tab's bottom panel is hidden once the tab is selected; nothing in this file
            ' makes it visible again.
            upt2.pnlButtom.Visible = False
            ' RefreshNextPriv is handed the index only after _QuestCurrentNum has been updated, so
            ' it works from the newly selected question.
            RefreshNextPriv(_QuestCurrentNum)
            ' Both overview picture buttons are hidden after RefreshNextPriv returns, so they end
            ' hidden whatever that call did to them.
            Me.pbpPreOverview.Visible = False
            Me.pbpNextOverview.Visible = False

            ' A bold copy is built from the label's current font. b1 is disposed only after the
            ' label holds the new one, so the label never refers to a disposed font.
            Dim b1 As Font = upt2.Label.Font
            Dim f1 As New Font(b1, FontStyle.Bold)
            upt2.Label.Font = f1
            b1.Dispose()
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' flg starts True and only these three modes clear it. In Pertask, Mark or Miss review
            ' the click therefore changes nothing: no index, colour or font.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                ' Scans every entry rather than using an offset, because in review the tab must
                ' resolve to the Task 2 question of the exam held in _NowQuest, wherever it sits
                ' in the list.
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    If _QuestContainerList(i).ExamQuest.Task = 2 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        ' An entry from another project or exam is skipped even when its Task
                        ' matches, so only the current exam's task-2 question qualifies.
                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If


                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' Reached when Count is below _QuestStartNum - Task + 2. That
                            ' threshold does not involve i, so it passes or rejects every matching
                            ' entry alike. Example: _QuestStartNum = 10 and Task = 2 give 10, so a
                            ' list of 12 entries passes.
                            Continue For
                        End If

                        ' allActiveOff runs only for an entry that passed both filters. A click
                        ' that finds no match leaves the current highlight and _QuestCurrentNum as
                        ' they were.
                        allActiveOff()
                        ' _QuestCurrentNum takes the list position i itself, not an offset. The
                        ' loop has no Exit For, so if several entries pass, each is selected in
                        ' turn and the last one in list order stays current.
                        _QuestCurrentNum = i

                        Me.lblExam.Text = quest.ExamQuest.Text
                        upt2.Active = True
                        upt2.BackColor = Color.FromArgb(204, 120, 0)
                        upt2.ForeColor = Color.White
                        upt2.Saiten.ForeColor = Color.White

                        upt2.pnlButtom.Visible = False
                        ' The call again follows the assignment of _QuestCurrentNum, so it sees
                        ' the entry found by the search.
                        RefreshNextPriv(_QuestCurrentNum)
                        Me.pbpPreOverview.Visible = False
                        Me.pbpNextOverview.Visible = False

                        ' If more than one entry matches, the label is re-bolded on each pass.
                        ' Disposing the replaced font each time keeps only the latest one alive.
                        Dim b1 As Font = upt2.Label.Font
                        Dim f1 As New Font(b1, FontStyle.Bold)
                        upt2.Label.Font = f1
                        b1.Dispose()

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover tint for the second tab; it never touches a tab that is already Active.
    ''' </summary>
    Private Sub upt2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt2.ucPictureTabPanel_MouseEnter
        If (IsReview = False) Then
            ' The pale tint 244,208,149 marks hover on an idle tab; an active tab keeps its orange
            ' background.
            If upt2.Active = False Then upt2.BackColor = Color.FromArgb(244, 208, 149)
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' The same three review modes disable hover feedback here as they disable clicking.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                ' In review, the loop only decides whether hovering should tint the tab. If no
                ' task-2 entry of the current exam passes the filters, the tab gets no hover
                ' colour at all.
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    If _QuestContainerList(i).ExamQuest.Task = 2 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            ' Same exam filter as the click handler, so hover feedback appears
                            ' exactly when a click would select something.
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' Same count threshold as the click path; with _QuestStartNum = 10 and
                            ' Task = 2 a list shorter than 10 entries gets no tint.
                            Continue For
                        End If

                        ' The empty Then branch leaves an active tab alone. Repeated matches
                        ' reapply the same colour, so several matches end the same as one.
                        If upt2.Active = True Then
                        Else
                            upt2.BackColor = Color.FromArgb(244, 208, 149)
                        End If

                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Restores the idle look of the second tab when the pointer leaves, unless it is the selected
    ''' tab.
    ''' </summary>
    Private Sub upt2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt2.ucPictureTabPanel_MouseLeave
        If (IsReview = False) Then
            If upt2.Active = False Then
                ' Idle colours are a white background with black text and a red Saiten label, the
                ' reverse of the selected style set on click.
                upt2.BackColor = Color.White
                upt2.ForeColor = Color.Black

                upt2.Saiten.ForeColor = Color.Red

            End If
        Else

            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' In Pertask, Mark or Miss review nothing is restored. That matches MouseEnter, which
            ' applied no tint in those modes either.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                ' The same search as MouseEnter gates the reset, so a tab tinted on enter is reset
                ' on leave under the same conditions.
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    If _QuestContainerList(i).ExamQuest.Task = 2 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' Skips when the list is too short, using the same threshold as the
                            ' click and hover paths for Task 2.
                            Continue For
                        End If

                        ' Only an inactive tab is reset, so moving off the selected tab leaves its
                        ' orange look in place.
                        If upt2.Active = False Then
                            upt2.BackColor = Color.White
                            upt2.ForeColor = Color.Black

                            upt2.Saiten.ForeColor = Color.Red

                        End If

                    End If
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Selects the third tab. Outside review, with _QuestStartNum = 10, this shows index 12. In
    ''' review it searches for the current exam's Task 3 entry.
    ''' </summary>
    Private Sub upt3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt3.ucPictureTabPanel_Click
        If (IsReview = False) Then
            ' Offset 2 for the third tab; index _QuestStartNum + 2 must exist in the list.
            _QuestCurrentNum = _QuestStartNum + 2
            ' As in the other tabs, the reset runs before this tab's Active flag and colours are
            ' set so it cannot undo them.
            allActiveOff()
            Dim quest As clsExamQuestContainer = _QuestContainerList(_QuestCurrentNum)

            Me.lblExam.Text = quest.ExamQuest.Text
            upt3.Active = True
            upt3.BackColor = Color.FromArgb(204, 120, 0)
            upt3.ForeColor = Color.White
            upt3.Saiten.ForeColor = Color.White

            upt3.pnlButtom.Visible = False
            ' RefreshNextPriv follows the index update and precedes hiding the overview buttons.
            RefreshNextPriv(_QuestCurrentNum)
            Me.pbpPreOverview.Visible = False
            Me.pbpNextOverview.Visible = False

            ' Bold swap: build the bold font from the current one, assign it, then dispose the old
            ' font.
            Dim b1 As Font = upt3.Label.Font
            Dim f1 As New Font(b1, FontStyle.Bold)
            upt3.Label.Font = f1
            b1.Dispose()
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' Review clicks are ignored in Pertask, Mark and Miss modes.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' The third tab matches entries whose Task is 3.
                    If _QuestContainerList(i).ExamQuest.Task = 3 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        ' Entries outside the exam in _NowQuest are skipped.
                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' The threshold for Task 3 is _QuestStartNum - 1. With _QuestStartNum
                            ' = 10 the list needs at least 9 entries.
                            Continue For
                        End If

                        allActiveOff()
                        ' Takes the matching entry's own list position. A later match overrides an
                        ' earlier one because the loop keeps running.
                        _QuestCurrentNum = i

                        Me.lblExam.Text = quest.ExamQuest.Text
                        upt3.Active = True
                        upt3.BackColor = Color.FromArgb(204, 120, 0)
                        upt3.ForeColor = Color.White
                        upt3.Saiten.ForeColor = Color.White

                        upt3.pnlButtom.Visible = False
                        ' Runs once per accepted match, each time with that match's index.
                        RefreshNextPriv(_QuestCurrentNum)
                        Me.pbpPreOverview.Visible = False
                        Me.pbpNextOverview.Visible = False

                        Dim b1 As Font = upt3.Label.Font
                        Dim f1 As New Font(b1, FontStyle.Bold)
                        upt3.Label.Font = f1
                        b1.Dispose()

                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hover tint for the third tab; active tabs are left as they are.
    ''' </summary>
    Private Sub upt3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt3.ucPictureTabPanel_MouseEnter

        If (IsReview = False) Then
            If upt3.Active = False Then upt3.BackColor = Color.FromArgb(244, 208, 149)
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' The same mode gate as the click handler.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then

                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' Hover in review follows the same Task 3 search, so the tint shows only when
                    ' a click would select something.
                    If _QuestContainerList(i).ExamQuest.Task = 3 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                        _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            Continue For
                        End If

                        ' Leaves an active tab unchanged; reapplying the tint on several matches
                        ' gives the same result as applying it once.
                        If upt3.Active = True Then
                        Else
                            upt3.BackColor = Color.FromArgb(244, 208, 149)
                        End If
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Restores idle colours on the third tab when the pointer leaves and the tab is not selected.
    ''' </summary>
    Private Sub upt3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt3.ucPictureTabPanel_MouseLeave
        If (IsReview = False) Then
            If upt3.Active = False Then
                upt3.BackColor = Color.White
                upt3.ForeColor = Color.Black

                ' Red Saiten text is the idle state; the click handler turns it white while the
                ' tab is selected.
                upt3.Saiten.ForeColor = Color.Red


            End If
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' Nothing is reset in the three excluded review modes.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    If _QuestContainerList(i).ExamQuest.Task = 3 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' Skips when the list is below the Task 3 threshold of _QuestStartNum
                            ' - 1.
                            Continue For
                        End If

                        ' Only an inactive tab is reset to white, black and red.
                        If upt3.Active = False Then
                            upt3.BackColor = Color.White
                            upt3.ForeColor = Color.Black

                            upt3.Saiten.ForeColor = Color.Red
                        End If

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the fourth tab. With _QuestStartNum = 10, a click outside review shows index 13; in
    ''' review it shows the current exam's Task 4 entry.
    ''' </summary>
    Private Sub upt4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt4.ucPictureTabPanel_Click
        If (IsReview = False) Then
            ' Offset 3; the lookup that follows relies on index _QuestStartNum + 3 being present.
            _QuestCurrentNum = _QuestStartNum + 3
            allActiveOff()
            Dim quest As clsExamQuestContainer = _QuestContainerList(_QuestCurrentNum)

            Me.lblExam.Text = quest.ExamQuest.Text
            upt4.Active = True
            upt4.BackColor = Color.FromArgb(204, 120, 0)
            upt4.ForeColor = Color.White
            upt4.Saiten.ForeColor = Color.White

            upt4.pnlButtom.Visible = False
            ' Called with the updated index so its work matches the shown question.
            RefreshNextPriv(_QuestCurrentNum)
            Me.pbpPreOverview.Visible = False
            Me.pbpNextOverview.Visible = False

            Dim b1 As Font = upt4.Label.Font
            Dim f1 As New Font(b1, FontStyle.Bold)
            upt4.Label.Font = f1
            b1.Dispose()
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' Review selection is disabled for Pertask, Mark and Miss.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' The fourth tab matches Task 4.
                    If _QuestContainerList(i).ExamQuest.Task = 4 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' The Task 4 threshold is _QuestStartNum - 2. With _QuestStartNum = 10
                            ' any list of 8 or more entries passes.
                            Continue For
                        End If

                        allActiveOff()
                        ' The last accepted match in list order becomes current.
                        _QuestCurrentNum = i

                        Me.lblExam.Text = quest.ExamQuest.Text
                        upt4.Active = True
                        upt4.BackColor = Color.FromArgb(204, 120, 0)
                        upt4.ForeColor = Color.White
                        upt4.Saiten.ForeColor = Color.White

                        upt4.pnlButtom.Visible = False
                        RefreshNextPriv(_QuestCurrentNum)
                        Me.pbpPreOverview.Visible = False
                        Me.pbpNextOverview.Visible = False

                        ' The label's font is replaced by a bold copy, and the previous font
                        ' object is released afterwards.
                        Dim b1 As Font = upt4.Label.Font
                        Dim f1 As New Font(b1, FontStyle.Bold)
                        upt4.Label.Font = f1
                        b1.Dispose()

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover tint for the fourth tab, applied only to an idle tab.
    ''' </summary>
    Private Sub upt4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt4.ucPictureTabPanel_MouseEnter

        If (IsReview = False) Then
            If upt4.Active = False Then upt4.BackColor = Color.FromArgb(244, 208, 149)
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' In review the tint depends on finding the current exam's Task 4 entry.
                    If _QuestContainerList(i).ExamQuest.Task = 4 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            Continue For
                        End If

                        ' An active tab keeps its orange background while hovered.
                        If upt4.Active = True Then
                        Else
                            upt4.BackColor = Color.FromArgb(244, 208, 149)
                        End If
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Resets the fourth tab to idle colours on leave when it is not selected.
    ''' </summary>
    Private Sub upt4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt4.ucPictureTabPanel_MouseLeave

        If (IsReview = False) Then
            If upt4.Active = False Then
                upt4.BackColor = Color.White
                upt4.ForeColor = Color.Black

                upt4.Saiten.ForeColor = Color.Red


            End If
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' No reset happens in Pertask, Mark or Miss review, mirroring the hover handler.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    If _QuestContainerList(i).ExamQuest.Task = 4 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' Uses the Task 4 threshold of _QuestStartNum - 2.
                            Continue For
                        End If

                        ' The reset applies only when the tab is not Active.
                        If upt4.Active = False Then
                            upt4.BackColor = Color.White
                            upt4.ForeColor = Color.Black

                            upt4.Saiten.ForeColor = Color.Red
                        End If

                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects the fifth tab. Outside review it shows index _QuestStartNum + 4, for example 14 when
    ''' _QuestStartNum is 10. In review it shows the current exam's Task 5 entry.
    ''' </summary>
    Private Sub upt5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt5.ucPictureTabPanel_Click

        If (IsReview = False) Then
            ' Offset 4, with no bounds check before the lookup.
            _QuestCurrentNum = _QuestStartNum + 4
            allActiveOff()
            Dim quest As clsExamQuestContainer = _QuestContainerList(_QuestCurrentNum)

            Me.lblExam.Text = quest.ExamQuest.Text
            upt5.Active = True
            upt5.BackColor = Color.FromArgb(204, 120, 0)
            upt5.ForeColor = Color.White
            upt5.Saiten.ForeColor = Color.White

            upt5.pnlButtom.Visible = False
            ' The next/previous refresh gets the new index before the overview buttons are hidden.
            RefreshNextPriv(_QuestCurrentNum)
            Me.pbpPreOverview.Visible = False
            Me.pbpNextOverview.Visible = False

            Dim b1 As Font = upt5.Label.Font
            Dim f1 As New Font(b1, FontStyle.Bold)
            upt5.Label.Font = f1
            b1.Dispose()
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' Review clicks have no effect in the three excluded modes.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' The fifth tab matches Task 5.
                    If _QuestContainerList(i).ExamQuest.Task = 5 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If


                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' The Task 5 threshold is _QuestStartNum - 3. With _QuestStartNum = 10
                            ' a list of 7 or more entries passes.
                            Continue For
                        End If

                        allActiveOff()
                        ' The matched list position becomes current; a later match replaces it.
                        _QuestCurrentNum = i

                        Me.lblExam.Text = quest.ExamQuest.Text
                        upt5.Active = True
                        upt5.BackColor = Color.FromArgb(204, 120, 0)
                        upt5.ForeColor = Color.White
                        upt5.Saiten.ForeColor = Color.White

                        upt5.pnlButtom.Visible = False
                        RefreshNextPriv(_QuestCurrentNum)
                        Me.pbpPreOverview.Visible = False
                        Me.pbpNextOverview.Visible = False

                        Dim b1 As Font = upt5.Label.Font
                        Dim f1 As New Font(b1, FontStyle.Bold)
                        upt5.Label.Font = f1
                        b1.Dispose()

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover tint for the fifth tab; it leaves the active tab untouched.
    ''' </summary>
    Private Sub upt5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt5.ucPictureTabPanel_MouseEnter

        If (IsReview = False) Then
            If upt5.Active = False Then upt5.BackColor = Color.FromArgb(244, 208, 149)
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' In review the tint is gated on a Task 5 entry of the current exam.
                    If _QuestContainerList(i).ExamQuest.Task = 5 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            Continue For
                        End If

                        ' A repeated match reapplies the same tint, so the outcome does not depend
                        ' on how many entries pass.
                        If upt5.Active = True Then
                        Else
                            upt5.BackColor = Color.FromArgb(244, 208, 149)
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Idle-colour reset for the fifth tab when the pointer leaves.
    ''' </summary>
    Private Sub upt5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt5.ucPictureTabPanel_MouseLeave

        If (IsReview = False) Then
            If upt5.Active = False Then
                upt5.BackColor = Color.White
                upt5.ForeColor = Color.Black

                ' The Saiten label goes back to red, its colour on an unselected tab.
                upt5.Saiten.ForeColor = Color.Red
            End If
        Else

            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' In the excluded review modes the leave handler does nothing.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    If _QuestContainerList(i).ExamQuest.Task = 5 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' Skips below the Task 5 threshold of _QuestStartNum - 3.
                            Continue For
                        End If


                        ' Only an inactive tab is reset.
                        If upt5.Active = False Then
                            upt5.BackColor = Color.White
                            upt5.ForeColor = Color.Black

                            upt5.Saiten.ForeColor = Color.Red
                        End If


                    End If
                Next
            End If
        End If


    End Sub

    ''' <summary>
    ''' Selects the sixth tab. Outside review it shows index _QuestStartNum + 5, 15 for a start of
    ''' 10. In review it shows the current exam's Task 6 entry.
    ''' </summary>
    Private Sub upt6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt6.ucPictureTabPanel_Click
        If (IsReview = False) Then
            ' Offset 5; the list must already contain this index.
            _QuestCurrentNum = _QuestStartNum + 5
            allActiveOff()
            Dim quest As clsExamQuestContainer = _QuestContainerList(_QuestCurrentNum)

            Me.lblExam.Text = quest.ExamQuest.Text
            upt6.Active = True
            upt6.BackColor = Color.FromArgb(204, 120, 0)
            upt6.ForeColor = Color.White
            upt6.Saiten.ForeColor = Color.White

            upt6.pnlButtom.Visible = False
            ' Refresh runs with the updated current index.
            RefreshNextPriv(_QuestCurrentNum)
            Me.pbpPreOverview.Visible = False
            Me.pbpNextOverview.Visible = False

            Dim b1 As Font = upt6.Label.Font
            Dim f1 As New Font(b1, FontStyle.Bold)
            upt6.Label.Font = f1
            b1.Dispose()
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' Review clicks are ignored in Pertask, Mark and Miss.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' The sixth tab matches Task 6.
                    If _QuestContainerList(i).ExamQuest.Task = 6 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' For Task 6 the threshold equals _QuestStartNum itself. With
                            ' _QuestStartNum = 10 the list needs at least 10 entries.
                            Continue For
                        End If

                        allActiveOff()
                        ' The last accepted match in list order is left as current.
                        _QuestCurrentNum = i

                        Me.lblExam.Text = quest.ExamQuest.Text
                        upt6.Active = True
                        upt6.BackColor = Color.FromArgb(204, 120, 0)
                        upt6.ForeColor = Color.White
                        upt6.Saiten.ForeColor = Color.White

                        upt6.pnlButtom.Visible = False
                        RefreshNextPriv(_QuestCurrentNum)
                        Me.pbpPreOverview.Visible = False
                        Me.pbpNextOverview.Visible = False

                        Dim b1 As Font = upt6.Label.Font
                        Dim f1 As New Font(b1, FontStyle.Bold)
                        upt6.Label.Font = f1
                        b1.Dispose()

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover tint for the sixth tab on an inactive tab only.
    ''' </summary>
    Private Sub upt6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt6.ucPictureTabPanel_MouseEnter

        If (IsReview = False) Then
            If upt6.Active = False Then upt6.BackColor = Color.FromArgb(244, 208, 149)
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1
                    ' In review the tint requires a Task 6 entry belonging to _NowQuest's exam.
                    If _QuestContainerList(i).ExamQuest.Task = 6 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            Continue For
                        End If

                        ' An active tab is skipped; otherwise it gets the pale hover colour.
                        If upt6.Active = True Then
                        Else
                            upt6.BackColor = Color.FromArgb(244, 208, 149)
                        End If
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Idle-colour reset for the sixth tab on pointer leave.
    ''' </summary>
    Private Sub upt6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt6.ucPictureTabPanel_MouseLeave

        If (IsReview = False) Then
            If upt6.Active = False Then
                upt6.BackColor = Color.White
                upt6.ForeColor = Color.Black

                upt6.Saiten.ForeColor = Color.Red
            End If
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' No reset happens in the three excluded review modes.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1
                    If _QuestContainerList(i).ExamQuest.Task = 6 Then
                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)
                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                         _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If

                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' Skips when Count is below _QuestStartNum, the Task 6 threshold.
                            Continue For
                        End If

                        ' The reset applies only to an inactive tab, so a selected tab stays
                        ' orange.
                        If upt6.Active = False Then
                            upt6.BackColor = Color.White
                            upt6.ForeColor = Color.Black

                            upt6.Saiten.ForeColor = Color.Red
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects the seventh tab. Outside review it shows index _QuestStartNum + 6, 16 for a start of
    ''' 10. In review it shows the current exam's Task 7 entry.
    ''' </summary>
    Private Sub upt7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt7.ucPictureTabPanel_Click
        If (IsReview = False) Then
            ' Offset 6, with the same unguarded lookup as the other tabs.
            _QuestCurrentNum = _QuestStartNum + 6
            allActiveOff()
            Dim quest As clsExamQuestContainer = _QuestContainerList(_QuestCurrentNum)

            Me.lblExam.Text = quest.ExamQuest.Text
            upt7.Active = True
            upt7.BackColor = Color.FromArgb(204, 120, 0)
            upt7.ForeColor = Color.White
            upt7.Saiten.ForeColor = Color.White
            upt7.pnlButtom.Visible = False
            ' Refresh runs after the index update and before the overview buttons are hidden.
            RefreshNextPriv(_QuestCurrentNum)
            Me.pbpPreOverview.Visible = False
            Me.pbpNextOverview.Visible = False

            Dim b1 As Font = upt7.Label.Font
            Dim f1 As New Font(b1, FontStyle.Bold)
            upt7.Label.Font = f1
            b1.Dispose()
        Else
            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            ' Review clicks are ignored in Pertask, Mark and Miss.
            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' The seventh tab matches Task 7.
                    If _QuestContainerList(i).ExamQuest.Task = 7 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                        _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If
                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            ' For Task 7 the threshold is _QuestStartNum + 1. With _QuestStartNum
                            ' = 10 the list must hold at least 11 entries, the only tab here where
                            ' the bar exceeds the start index.
                            Continue For
                        End If

                        allActiveOff()
                        ' The matching entry's own list position becomes current; a later match
                        ' wins.
                        _QuestCurrentNum = i

                        Me.lblExam.Text = quest.ExamQuest.Text
                        upt7.Active = True
                        upt7.BackColor = Color.FromArgb(204, 120, 0)
                        upt7.ForeColor = Color.White
                        upt7.Saiten.ForeColor = Color.White
                        upt7.pnlButtom.Visible = False
                        RefreshNextPriv(_QuestCurrentNum)
                        Me.pbpPreOverview.Visible = False
                        Me.pbpNextOverview.Visible = False

                        Dim b1 As Font = upt7.Label.Font
                        Dim f1 As New Font(b1, FontStyle.Bold)
                        upt7.Label.Font = f1
                        b1.Dispose()

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover tint for the seventh tab, limited to an idle tab.
    ''' </summary>
    Private Sub upt7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles upt7.ucPictureTabPanel_MouseEnter

        If (IsReview = False) Then
            If upt7.Active = False Then upt7.BackColor = Color.FromArgb(244, 208, 149)
        Else

            '깛귒봲럑븜동렞됷묈쳣둖귩킏먣궠귫
            Dim flg As Boolean = True

            If ReviewMode = ReviewModes.Pertask Or ReviewMode = ReviewModes.Mark Or ReviewMode = ReviewModes.Miss Then
                flg = False
            End If

            If flg = True Then
                For i As Integer = 0 To _QuestContainerList.Count - 1

                    ' In review the tint needs a Task 7 entry of the current exam and a list of at
                    ' least _QuestStartNum + 1 entries.
                    If _QuestContainerList(i).ExamQuest.Task = 7 Then

                        Dim quest As clsExamQuestContainer = _QuestContainerList(i)

                        If _NowQuest.ProjectNo = quest.ExamQuest.ProjectNo AndAlso
                       _NowQuest.ExamNo = quest.ExamQuest.ExamNo Then
                        Else
                            Continue For
                        End If
                        '띔궻듖뾮랷뺋둖궻봞뢯뭤뛱궸봲럑믦궲궄귩궥궧궥
                        If _QuestContainerList.Count >= _QuestStartNum - quest.ExamQuest.Task + 1 + 1 Then
                        Else
                            Continue For
                        End If

                        ' An active tab keeps its orange look; an inactive one gets the pale tint.
                        If upt7.Active = True Then
                        Else
                            upt7.BackColor = Color.FromArgb(244, 208, 149)
                        End If

                    End If
                Next
            End If


        End If
    End Sub

End Class
