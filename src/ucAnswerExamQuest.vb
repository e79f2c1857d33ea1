''' <summary>
''' User control that shows one exam question as a stack of labels, one per text line, with mark and
''' finish indicators docked on the right. SetData copies the settings of the hidden template label
''' lblQuestBase onto each new label and sets the control's height to the labels' total.
''' SetQuestBaseSize sets the template's maximum width, so it must run before SetData for new labels
''' to pick that width up.
''' </summary>
Public Class ucAnswerExamQuest

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        pnlMark.Dock = DockStyle.Right
        pnlFinish.Dock = DockStyle.Right

    End Sub


    ''' <summary>
    ''' Removes the {US} and {UE} markers, splits the text on CRLF and stacks one label per line
    ''' downward from the template's Y position.
    ''' </summary>
    Public Sub SetData(viewIndex As Integer, questIndex As Integer, ByRef examQuest As clsExamQuest _
                       , useResult As Boolean, useAnswer As Boolean, Optional examQuestIndex As ucExamQuestIndex = Nothing)

        mark.BackColor = Color.FromArgb(39, 162, 93)
        finmark.BackColor = Color.FromArgb(68, 68, 68)

        Dim ad As clsCommon.AdjustCtrl(Of PictureBox)
        Dim questText As String
        Dim questText2 As String
        Dim texts As String()
        ' Display scale factor; an x value of 144 gives 1.5.
        Dim pitch As Single = clsCommon.GetDpi().x / 96

        questText = examQuest.Text
        questText2 = questText.Replace("{US}", "").Replace("{UE}", "")
        texts = Split(questText2, vbCrLf)
        Dim height As Integer = 0
        Dim posY As Integer
        lblQuestBase.Visible = False
        posY = lblQuestBase.Location.Y
        For i2 As Integer = 0 To texts.Length - 1
            Dim newlbl As Label = New Label
            Dim startX As Integer = lblQuestBase.MaximumSize.Width
            ' Exact comparisons, so only scales of exactly 1.5 or 1.25 narrow the label width; any
            ' other scale keeps the template width.
            If pitch = 1.5 Then
                startX -= 16
            ElseIf pitch = 1.25 Then
                startX -= 6
            End If
            newlbl.AutoSize = lblQuestBase.AutoSize
            newlbl.MaximumSize = New Size(startX, lblQuestBase.MaximumSize.Height)
            newlbl.Font = lblQuestBase.Font
            newlbl.Text = texts(i2)
            newlbl.Location = New Point(lblQuestBase.Location.X, posY)
            ' Only the outer edges get 5 pixels of padding: top on the first line, bottom on the
            ' last, and both when there is a single line.
            If i2 = 0 Then
                If texts.Length <= 1 Then
                    newlbl.Padding = New Padding(0, 5, 0, 5)
                Else
                    newlbl.Padding = New Padding(0, 5, 0, 0)
                End If
            ElseIf i2 = texts.Length - 1 Then
                newlbl.Padding = New Padding(0, 0, 0, 5)
            Else
                newlbl.Padding = New Padding(0, 0, 0, 0)
            End If
            'タブ対応
            If texts(i2).Length >= 7 AndAlso texts(i2).Substring(0, 7) = "　　　　　　　" Then
                newlbl.Padding = New Padding(70, newlbl.Padding.Top, newlbl.Padding.Right, newlbl.Padding.Bottom)
                newlbl.Text = texts(i2).Substring(7)
            ElseIf texts(i2).Length >= 5 AndAlso texts(i2).Substring(0, 5) = "　　　　　" Then
                newlbl.Padding = New Padding(50, newlbl.Padding.Top, newlbl.Padding.Right, newlbl.Padding.Bottom)
                newlbl.Text = texts(i2).Substring(5)
            ElseIf texts(i2).Length >= 3 AndAlso texts(i2).Substring(0, 3) = "　　　" Then
                newlbl.Padding = New Padding(30, newlbl.Padding.Top, newlbl.Padding.Right, newlbl.Padding.Bottom)
                newlbl.Text = texts(i2).Substring(3)
            Else
                newlbl.Text = texts(i2)
            End If

            ' The point size is divided by the scale and rounded, so 12pt at 1.5 becomes 8pt.
            newlbl.Font = New Font(newlbl.Font.Name, CInt(newlbl.Font.Size / pitch), FontStyle.Regular, GraphicsUnit.Point, 128)
            Me.Controls.Add(newlbl)
            height += newlbl.Height
            posY += newlbl.Height

        Next
        ' Heights are read after the labels are added, when AutoSize has measured them.
        Me.Height = height
        mark.Visible = examQuest.Mark
        finmark.Visible = examQuest.FinMark
        lblQuestBase.Font = New Font(lblQuestBase.Font.Name, CInt(lblQuestBase.Font.Size / pitch), FontStyle.Regular, GraphicsUnit.Point, 128)

        ad = New clsCommon.AdjustCtrl(Of PictureBox)()
        '拡大率に応じて調整
        Dim newSize As Size = ad.GetAdjustSize(Me.finmark.Size)
        Dim newSize2 As Size = ad.GetAdjustSize(Me.mark.Size)
        Me.finmark.Size = newSize
        Me.mark.Size = newSize2
    End Sub
    ''' <summary>
    ''' Example: a base of 1000, a visible list panel of 200 and mark panels of 40 each give 720,
    ''' and 95% of that gives 684. A height of 0 means no height limit.
    ''' </summary>
    Public Sub SetQuestBaseSize(questListPanel As AppPanel, baseWidth As Integer)
        Dim width As Integer
        If questListPanel.Visible Then
            width = baseWidth - questListPanel.Width - (pnlMark.Width + pnlFinish.Width)
        Else
            width = baseWidth - (pnlMark.Width + pnlFinish.Width)
        End If
        Me.lblQuestBase.MaximumSize = New Size(CInt(width * 0.95), 0)
    End Sub

    ''' <summary>
    ''' Even indexes get the darker blue and odd ones the lighter, so rows alternate.
    ''' </summary>
    Private Sub _SetBackColor(viewIndex As Integer)
        Dim color As Color
        If viewIndex Mod 2 = 0 Then
            color = Color.FromArgb(218, 227, 244)
        Else
            color = Color.FromArgb(234, 241, 251)
        End If
        Me.BackColor = color

    End Sub
End Class
