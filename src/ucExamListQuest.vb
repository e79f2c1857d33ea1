''' <summary>
''' Shows one exam question as a row in a question list: a background that alternates or is greyed
''' out, a link labelled with the task number, a one-line preview of the question, and mark
''' indicators. SetData must be called first. It stores the owning velrovikExam, the question, its
''' list index, the project count and the first/last flags, and it builds the preview labels.
''' Clicking the link uses that stored state to load the task into velrovikExam, highlight the
''' task's tab panel, hide navigation buttons for the first or last task, and dispose the list
''' popup. SetLastTask can replace the last-task flag later, and the change applies on the next
''' click.
''' </summary>
Public Class ucExamListQuest

    Private velrovikExam As velrovikExam
    Private examQuest As clsExamQuest
    Private index As Integer
    Private projectCnt As Integer
    ''' <summary>
    ''' Both flags are stored by SetData and read only by the click handler.
    ''' </summary>
    Private lastTaskFlg As Boolean
    Private startTaskFlg As Boolean

    Public Sub SetData(ByVal viewIndex As Integer, _
                       ByVal velrovikExam As velrovikExam, _
                       ByVal examQuest As clsExamQuest, _
                       ByVal projectCnt As Integer, _
                       ByVal lastFlg As Boolean, _
                       ByVal preFlg As Boolean, _
                       ByVal viewFlg As Boolean)

        Me.velrovikExam = velrovikExam
        Me.examQuest = examQuest
        Me.index = viewIndex
        Me.projectCnt = projectCnt
        Me.lastTaskFlg = lastFlg
        Me.startTaskFlg = preFlg

        If viewFlg Then
            'メニューリストの色設定
            _SetBackColor(index)
        Else
            ' When the row is not viewable, it is painted grey and the link is disabled so it
            ' cannot be clicked.
            Me.BackColor = Color.FromArgb(204, 204, 204)
            lblExam.Enabled = False
        End If

        lblExam.Text = String.Format("問題{0}", examQuest.Task)

        'A4~B5にガイドdevpc追加対応 start
        'NEWLINE 置換処理
        Dim quest As String
        ' The {US} and {UE} markers are removed only for this preview; the click handler later
        ' passes the unmodified text to velrovikExam.
        quest = examQuest.Text.Replace("{US}", "").Replace("{UE}", "")
        'A4~B5にガイドdevpc追加対応 end

        Dim movePosY As Integer = 0

        '改行して表示
        Dim questMuch As String() = Split(quest, vbCrLf)
        lblQuestBase.Visible = False
        Dim allmovePosY As Integer = 0
        Dim allQuestHeight As Integer = 0
        Dim cnt As Integer = 0
        Dim label As Label
        Dim allTop As Integer = 0
        Dim dpi As clsCommon.Dpi

        allTop = lblQuestBase.Location.Y

        dpi = clsCommon.GetDpi()
        Dim dpiPercent As Double = dpi.x / 96

        For cnt = 0 To questMuch.Length - 1 Step 1
            label = New Label
            label.AutoSize = False
            label.MaximumSize = label.MaximumSize
            ' The font size is divided by the DPI scale and rounded down. At 120 DPI the scale is
            ' 1.25, so 9 / 1.25 = 7.2 becomes 7.
            label.Font = New Font("メイリオ", Math.Floor(9 / dpiPercent), FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            label.Tag = "quest"
            label.ForeColor = Color.Black
            label.Location = New System.Drawing.Point(120, allTop)
            label.Padding = New Padding(0, 5, 0, 0)
            ' Only the first label gets text and a width, but every label still moves allTop down
            ' by its height.
            If cnt = 0 Then
                If questMuch.Length > 1 Then
                    ' The second line is appended to the first, so the preview shows both lines as
                    ' one string.
                    questMuch(cnt) = questMuch(cnt) & questMuch(1)
                End If
                ' A 30-character line is cut to its first 22 characters followed by "...".
                If questMuch(cnt).Length > 22 Then
                    label.Text = questMuch(cnt).Substring(0, 22) & "..."
                ElseIf questMuch(cnt).Length <= 22 Then
                    label.Text = questMuch(cnt)
                End If
                label.Width = pnlFinish.Left - 140
            End If
            Me.Controls.Add(label)

            'Y軸の移動位置
            allmovePosY = allmovePosY + label.Height
            allTop = allTop + label.Height

        Next

        mark.Visible = examQuest.Mark
        finmark.Visible = examQuest.FinMark
        mark.BackColor = Color.FromArgb(39, 162, 92)
        finmark.BackColor = Color.FromArgb(68, 68, 68)
        lblExam.Font = New Font("MS UI Gothic", Math.Floor(lblExam.Font.Size / dpiPercent), FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
    End Sub

    ''' <summary>
    ''' メニューリストの色設定
    ''' </summary>
    ''' <param name="viewIndex"></param>
    ''' <remarks></remarks>
    Private Sub _SetBackColor(ByVal viewIndex As Integer)
        Dim backColor As System.Drawing.Color
        ' Even indexes get the darker blue and odd indexes the lighter one, so the list rows
        ' alternate.
        If viewIndex Mod 2 = 0 Then
            backColor = System.Drawing.Color.FromArgb(213, 226, 244)
        Else
            backColor = System.Drawing.Color.FromArgb(243, 247, 252)
        End If
        Me.BackColor = backColor
    End Sub

    Private Sub lblExam_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblExam.LinkClicked

        Me.velrovikExam.ReviewClick = True
        'プロジェクト数設定
        Me.velrovikExam.ProjectCnt = Me.projectCnt

        'ユーザーファイルの更新
        Me.velrovikExam.RefreshUserFile(index)

        'プロジェクトの更新を行う
        velrovikExam.RefreshProject(index)

        Dim qstText As String = examQuest.Text

        velrovikExam.lblExam.Text = qstText

        'タブの非活性処理
        'イベント処理
        Me.velrovikExam.allActiveOff()

        'メニューリストのタイトルのアップデート
        Dim pop As ucPictureTabPanel = CType(Me.velrovikExam.Controls("upt" & examQuest.Task), ucPictureTabPanel)
        pop.Active = True
        pop.BackColor = Color.FromArgb(204, 120, 0)
        pop.ForeColor = Color.White
        pop.pnlButtom.Visible = False
        pop.changeColor()
        pop.Saiten.ForeColor = Color.White


        'メニューリストのタスクを太字設定

        Dim oldFont As Font = pop.Label.Font

        ' フォントの太字を設定
        Dim fontBold As New Font(oldFont, FontStyle.Bold)

        pop.Label.Font = fontBold
        ' The label now holds the bold copy, so the old font is no longer referenced and can be
        ' disposed.
        oldFont.Dispose()

        'タスク一覧をみるボタンを有効化
        Me.velrovikExam.RefreshNextPriv(Me.index)
        Me.velrovikExam.pbpExamList.Visible = True

        '最後のタスク、最初のタスクの場合個別の制御
        If Me.lastTaskFlg Then
            ' For the last task, the next-task button and both overview buttons are hidden.
            Me.velrovikExam.pbpNextTask.Visible = False
            Me.velrovikExam.pbpNextOverview.Visible = False
            Me.velrovikExam.pbpPreOverview.Visible = False
        End If

        If Me.startTaskFlg Then
            ' For the first task, the previous-task button and both overview buttons are hidden.
            Me.velrovikExam.pbpPreTask.Visible = False
            Me.velrovikExam.pbpNextOverview.Visible = False
            Me.velrovikExam.pbpPreOverview.Visible = False
        End If

        'リストポップアップの終了
        Me.velrovikExam.ExamListForm.Dispose()

    End Sub

    Public Sub SetLastTask(ByVal lastTask As Boolean)
        Me.lastTaskFlg = lastTask
    End Sub

End Class
