' A result-list row that shows one exam question: its number, its question text stacked as one
' label per line, a result image, a standard image, two mark indicators, a review checkbox and an
' answer button. SetData fills the row from a clsExamQuest and sizes the control to the created
' labels. UpdateHeight later re-wraps those labels to their pixel width, using AdjustText for
' line-start and line-end rules, and recomputes the height. Hovering the registered children
' recolors the row, and leaving restores the stripe from QuestIndex. Review checkbox changes are
' written back into the held clsExamQuest and reported to ParentHeader, and answer clicks are
' re-raised as UserAnswerClick.
Imports System.Text

Public Class ucResultQuest
    ''' <summary>
    ''' Set by SetData and read on mouse leave, where its parity picks the stripe color to restore.
    ''' </summary>
    Public QuestIndex As Integer

    ''' <summary>
    ''' Must be assigned by the owner before the user can release the mouse on the review checkbox,
    ''' because that handler calls RefreshCheck on it without a check.
    ''' </summary>
    Public ParentHeader As ucResultQuestCategoryHeader
    ''' <summary>
    ''' Raised from the answer button's Click, passing the button as sender.
    ''' </summary>
    Public Event UserAnswerClick As EventHandler

    ''' <summary>
    ''' Held reference to the displayed question; the review checkbox writes its Check flag back
    ''' into this object.
    ''' </summary>
    Private _ExamQuest As clsExamQuest
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Me.lblBottomLine.BackColor = Color.FromArgb(&HFF90B2F2)
        Me.lblLeftLine.BackColor = Color.FromArgb(&HFF90B2F2)
        Me.lblRightLine.BackColor = Color.FromArgb(&HFF90B2F2)

        pcpReview.SetImageFiles("bg_checkbox.png", "bg_checkbox_on.png")
        pbpAnswer.SetImageFiles("btn_answer.png", "btn_answer_on.png", False)
        Me.pcpReview.Visible = True

        mark.BackColor = Color.FromArgb(39, 162, 93)
        finmark.BackColor = Color.FromArgb(68, 68, 68)

        ' Hover handlers are attached here once for the fixed children; the question labels
        ' created later in SetData attach their own.
        Me.setMouseEvent()

    End Sub

    ''' <summary>
    ''' Each call creates a new set of question labels and adds them to Controls without removing
    ''' earlier ones, so a second call on the same instance stacks another set.
    ''' </summary>
    Public Sub SetData(viewIndex As Integer, questIndex As Integer, ByRef examQuest As clsExamQuest, visibleLine As Boolean)
        Me._SetBackColor(viewIndex)

        Me._ExamQuest = examQuest

        Me.QuestIndex = questIndex

        Me.lblTitleNo.Text = String.Format("問題{0}", CStr(examQuest.Task))
        '
        ' 問題文
        Dim prefix As String = examQuest.Text.Replace("{US}", "").Replace("{UE}", "")
        Dim questArray() As String = Split(prefix, vbCrLf)   '##, 2015/06/10 UIをスタック表示パターンに対応
        Dim totalHeight As Integer = 0
        lblQuestBase.Visible = False
        '##, ↑2011/08/27
        '* レイアウト初期値となる位置を取得
        Dim nowPos As Integer = Me.lblQuestBase.Location.Y
        For i As Integer = 0 To questArray.Length - 1
            Dim lblVariation As New Label()

            'クリアした情報をラベルへコピー
            lblVariation.AutoSize = Me.lblQuestBase.AutoSize

            lblVariation.MaximumSize = Me.lblQuestBase.MaximumSize
            lblVariation.Font = Me.lblQuestBase.Font
            ' UpdateHeight finds these labels by comparing Tag with "quest" using Is, a reference
            ' test that matches because both places use the same interned literal.
            lblVariation.Tag = "quest"

            lblVariation.Text = questArray(i)
            lblVariation.Location = New Point(Me.lblQuestBase.Location.X, nowPos)

            '##, 2015/06/19, 表示品質向上のためのPadding調整
            If i = 0 Then
                If questArray.Length <= 1 Then
                    lblVariation.Padding = New Windows.Forms.Padding(0, 5, 0, 5)
                Else
                    lblVariation.Padding = New Windows.Forms.Padding(0, 5, 0, 0)
                End If
            ElseIf i = questArray.Length - 1 Then
                lblVariation.Padding = New Windows.Forms.Padding(0, 0, 0, 5)
            Else
                lblVariation.Padding = New Windows.Forms.Padding(0, 0, 0, 0)
            End If

            '全角スペース始まりの分はインデント表示する
            'これは本科目特有の処理である
            If questArray(i).Length >= 7 AndAlso questArray(i).Substring(0, 7) = "　　　　　　　" Then
                lblVariation.Padding = New Windows.Forms.Padding(70, lblVariation.Padding.Top, lblVariation.Padding.Right, lblVariation.Padding.Bottom)
                lblVariation.Text = questArray(i).Substring(7)
            ElseIf questArray(i).Length >= 5 AndAlso questArray(i).Substring(0, 5) = "　　　　　" Then
                lblVariation.Padding = New Windows.Forms.Padding(50, lblVariation.Padding.Top, lblVariation.Padding.Right, lblVariation.Padding.Bottom)
                lblVariation.Text = questArray(i).Substring(5)
            ElseIf questArray(i).Length >= 3 AndAlso questArray(i).Substring(0, 3) = "　　　" Then
                lblVariation.Padding = New Windows.Forms.Padding(30, lblVariation.Padding.Top, lblVariation.Padding.Right, lblVariation.Padding.Bottom)
                lblVariation.Text = questArray(i).Substring(3)
            Else
                lblVariation.Text = questArray(i)
            End If

            AddHandler lblVariation.MouseEnter, AddressOf MouseEnterEvent
            AddHandler lblVariation.MouseLeave, AddressOf MouseLeaveEvent
            Me.Controls.Add(lblVariation)

            ' Height is the sum of label heights only; the starting Y offset of lblQuestBase is
            ' not added, and the bottom line's height is added after the loop.
            totalHeight = totalHeight + lblVariation.Height
            nowPos = nowPos + lblVariation.Height
        Next

        totalHeight = totalHeight + lblBottomLine.Height
        Me.Height = totalHeight

        '正誤の画像を反映
        If _ExamQuest.ReviewResult = clsResult.ResultTypes.Right Then
            Me.picResult.Image = clsCommon.GetImageFromFile("btn_result_case_right_review.png")
        ElseIf _ExamQuest.ReviewResult = clsResult.ResultTypes.Miss Then
            Me.picResult.Image = clsCommon.GetImageFromFile("btn_result_case_miss_review.png")
        ElseIf _ExamQuest.IsTimeOut Then
            If _ExamQuest.Result = clsResult.ResultTypes.Right Then
                Me.picResult.Image = clsCommon.GetImageFromFile("btn_result_case_right_review.png")
            Else
                Me.picResult.Image = clsCommon.GetImageFromFile("btn_result_case_miss_review.png")
            End If
        Else
            If _ExamQuest.Result = clsResult.ResultTypes.Right Then
                Me.picResult.Image = clsCommon.GetImageFromFile("btn_result_case_right.png")
            Else
                Me.picResult.Image = clsCommon.GetImageFromFile("btn_result_case_miss.png")
            End If
        End If

        ' Shown only when 1 <= Standard <= StandardList.Length; with a length of 5, Standard 5
        ' passes (4 < 5) and Standard 6 hides the image.
        If clsMos.StandardList.Length > _ExamQuest.Standard - 1 And _ExamQuest.Standard >= 1 Then
            Me.picStandardNo.Image = clsCommon.GetImageFromFile(String.Format("img_standard{0}.png", _ExamQuest.Standard))
        Else
            Me.picStandardNo.Visible = False
        End If

        Me.mark.Visible = examQuest.Mark
        Me.finmark.Visible = examQuest.FinMark

        ' 1要素の場合最終行となるため、下線部分を隠す
        If visibleLine = False Then
            Me.lblBottomLine.Visible = False
            Me.Height = Me.Height - 1
        End If

        ' _ExamQuest is already assigned here, so if setting Checked fires CheckedChanged the
        ' handler only writes the same value back.
        Me.pcpReview.Checked = _ExamQuest.Check

    End Sub

    ''' <summary>
    ''' Even indexes get the darker blue, odd the lighter; picResult gets the same color so its
    ''' image background blends with the row.
    ''' </summary>
    Public Sub _SetBackColor(viewIndex As Integer)
        '偶数/奇数でパネルの背景に変化を付加する

        Dim rowColor As Color
        If viewIndex Mod 2 = 0 Then
            '奇数行は青
            rowColor = Color.FromArgb(218, 227, 244)
        Else
            rowColor = Color.FromArgb(234, 241, 251)
        End If
        Me.BackColor = rowColor
        Me.picResult.BackColor = rowColor
    End Sub

    ''' <summary>
    ''' Re-wraps every "quest" label by measuring its text one character at a time with TextRenderer
    ''' and breaking when the width would exceed MaximumSize.Width, then restacks the labels in
    ''' Controls order from lblQuestBase's Y and resets the control height.
    ''' </summary>
    Public Sub UpdateHeight()

        Dim totalHeight As Integer = 0
        Dim nowPos As Integer = Me.lblQuestBase.Location.Y
        For Each lbl In Me.Controls
            If TypeOf lbl Is Label Then
                Dim nowLbl As Label = lbl
                If nowLbl Is Nothing Then

                ElseIf nowLbl.Tag Is "quest" Then
                    Dim resultText As New StringBuilder()
                    Dim nowLine As String = String.Empty
                    For Each nowWord As Char In nowLbl.Text
                        Dim textSize As Size = TextRenderer.MeasureText(nowLine + nowWord.ToString(), nowLbl.Font)
                        ' When adding the character overflows, AdjustText may pull trailing
                        ' characters off nowLine so the new line starts legally; the trimmed
                        ' nowLine is emitted and the carried string starts the next line.
                        If nowLbl.MaximumSize.Width < textSize.Width Then
                            Dim addupQueue As String = String.Empty
                            AdjustText(nowWord, nowLine, addupQueue)
                            resultText.AppendLine(nowLine)
                            nowLine = addupQueue
                        Else
                            nowLine = nowLine + nowWord.ToString()
                        End If

                    Next
                    ' The last partial line is appended without a line break, so the label does
                    ' not end with an empty line.
                    If String.IsNullOrEmpty(nowLine) = False Then
                        resultText.Append(nowLine)
                    End If
                    '
                    Rem テキストの再設定と新しい位置の反映と、高さの計上
                    nowLbl.Text = resultText.ToString()
                    nowLbl.Location = New Point(Me.lblQuestBase.Location.X, nowPos)
                    totalHeight = totalHeight + nowLbl.Height
                    nowPos = nowPos + nowLbl.Height
                End If
            End If
        Next
        '下線部分を計上
        totalHeight = totalHeight + lblBottomLine.Height
        '最後に
        Me.Height = totalHeight

        ' 1要素の場合最終行となるため、下線部分を隠す
        If lblBottomLine.Visible = False Then
            Me.Height = Me.Height - 1
        End If

    End Sub

    ''' <summary>
    ''' enable holds characters that must not start a line (punctuation, small kana), disenable
    ''' holds opening brackets that must not end one. Example: nowWord "。", nowLine "あいう" ends with
    ''' nowLine "あい" and newLine "う。"; nowWord "答", nowLine "あ「" ends with nowLine "あ" and newLine
    ''' "「答". If nowLine runs empty, charToAdd becomes empty and the loop stops on the next pass.
    ''' </summary>
    Private Sub AdjustText(nowWord As String, ByRef nowLine As String, ByRef newLine As String)
        '行頭の禁則処理を行う。
        Dim enable As List(Of String)
        Dim disenable As List(Of String)
        '
        Rem 追い込み禁減則文字
        enable = New List(Of String)
        enable.Add("、")
        enable.Add("。")
        enable.Add("ー")
        enable.Add("～")
        enable.Add("」")
        enable.Add("）")
        enable.Add("】")
        enable.Add("＞")
        enable.Add("・")
        enable.Add("-")
        enable.Add(",")
        enable.Add(".")
        enable.Add("：")

        enable.Add("ぁ")
        enable.Add("ぃ")
        enable.Add("ぅ")
        enable.Add("ぇ")
        enable.Add("ぉ")
        enable.Add("っ")
        enable.Add("ゃ")
        enable.Add("ゅ")
        enable.Add("ょ")

        enable.Add("ァ")
        enable.Add("ィ")
        enable.Add("ゥ")
        enable.Add("ェ")
        enable.Add("ォ")
        enable.Add("ッ")
        enable.Add("ャ")
        enable.Add("ュ")
        enable.Add("ョ")
        '
        Rem 追い込み禁則文字
        disenable = New List(Of String)
        disenable.Add("「")
        disenable.Add("（")
        disenable.Add("【")
        disenable.Add("＜")
        '
        Rem 継続する場合はtrue
        Dim iterator As Boolean = True
        '
        Rem 追い込む文字
        Dim charToAdd As String = nowWord
        ' newLine is reset because the caller's carry string is rebuilt from scratch on each call.
        newLine = String.Empty
        '
        Rem 追い込む要素がなくなるまでループ
        Do While iterator
            '
            Rem 初期化:処理を行わない設定
            iterator = False
            '
            Rem 追い込んだ際に追い込み禁止文字になってしまったら
            If enable.Contains(charToAdd) Then
                '
                Rem 　tmp行に追い込む文字を追加
                newLine = charToAdd + newLine
                '
                Rem 　追い込む文字を現在行の一番後ろにする
                If nowLine.Length > 0 Then
                    charToAdd = nowLine.Substring(nowLine.Length - 1, 1)
                    '
                    Rem 　　追い込む文字を現在行から削除
                    nowLine = nowLine.Substring(0, nowLine.Length - 1)
                Else
                    charToAdd = String.Empty
                    nowLine = String.Empty
                End If
                '
                Rem 　処理を続行する
                iterator = True
            End If
            '
            Rem 次の処理
            Rem 追い込んだ際に今の一番後ろの文字が行頭禁則文字だったら
            If nowLine.Length > 0 Then
                Dim nextCharToAdd As String = nowLine.Substring(nowLine.Length - 1, 1)
                If disenable.Contains(nextCharToAdd) Then
                    '
                    Rem 　tmp行に追い込む文字を追加
                    newLine = charToAdd + newLine
                    '
                    Rem 　追い込む文字を行頭禁則文字にする
                    charToAdd = nextCharToAdd
                    '
                    Rem 　行頭禁則文字を元の行から削除
                    nowLine = nowLine.Substring(0, nowLine.Length - 1)

                    Rem 　処理を続行する
                    iterator = True
                End If
            End If
            Rem 処理を続行しないなら、追い込む文字を新しい行に追いやる
            If iterator = False Then
                newLine = charToAdd + newLine
            End If
        Loop

    End Sub

    ''' <summary>
    ''' The gap is a quarter of the space left before pnlAnswer after the three panel widths: with
    ''' pnlAnswer.Left 400 and widths 100, 60 and 40 it is 50, so pnlStandard starts 50px after
    ''' pnlResult and pnlReview 50px after pnlStandard.
    ''' </summary>
    Private Sub ucResultQuest_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        '20150628 一覧部分と履歴ボタンが重なるため列の並び調整
        Dim SpaceWidth As Integer = CInt((Me.pnlAnswer.Left - Me.pnlResult.Width - Me.pnlStandard.Width - Me.pnlReview.Width) / 4)

        Me.pnlStandard.Left = Me.pnlResult.Right + SpaceWidth
        Me.pnlReview.Left = Me.pnlStandard.Right + SpaceWidth

    End Sub

    Private Sub pcpReview_CheckedChanged(sender As Object) Handles pcpReview.CheckedChanged
        ' _ExamQuest is Nothing until SetData runs, so an earlier change is not stored.
        If IsNothing(_ExamQuest) = False Then
            Me._ExamQuest.Check = Me.pcpReview.Checked
        End If

    End Sub

    Private Sub pcpReview_MouseUp(sender As Object, e As MouseEventArgs) Handles pcpReview.MouseUp
        ' The header is told after the mouse is released so it can update its state from its rows.
        Me.ParentHeader.RefreshCheck()
    End Sub

    Private Sub pbpAnswer_Click(sender As Object, e As EventArgs) Handles pbpAnswer.Click
        RaiseEvent UserAnswerClick(sender, e)
    End Sub

    Private Sub MouseEnterProc()
        ' The hover color is also applied to picResult so the result image keeps matching the row.
        Me.BackColor = Color.FromArgb(255, 222, 171)
        Me.picResult.BackColor = Color.FromArgb(255, 222, 171)
    End Sub

    Private Sub MouseLeaveProc()
        ' Restores by QuestIndex parity, while SetData colored by viewIndex, so the two match only
        ' when both indexes have the same parity.
        Me._SetBackColor(QuestIndex)
    End Sub

    Private Sub MouseEnterEvent(sender As Object, e As EventArgs)
        MouseEnterProc()
    End Sub
    Private Sub MouseLeaveEvent(sender As Object, e As EventArgs)
        MouseLeaveProc()

    End Sub

    ''' <summary>
    ''' Each child fires its own enter and leave, so moving from the row onto a child fires the
    ''' row's leave and then the child's enter, and the highlight stays; pcpReview exposes its hover
    ''' as custom MouseEnterEvent and MouseLeaveEvent events.
    ''' </summary>
    Private Sub setMouseEvent()
        AddHandler Me.MouseEnter, AddressOf MouseEnterEvent
        AddHandler mark.MouseEnter, AddressOf MouseEnterEvent
        AddHandler finmark.MouseEnter, AddressOf MouseEnterEvent
        AddHandler pbpAnswer.MouseEnter, AddressOf MouseEnterEvent
        AddHandler pcpReview.MouseEnterEvent, AddressOf MouseEnterEvent
        AddHandler picResult.MouseEnter, AddressOf MouseEnterEvent
        AddHandler picStandardNo.MouseEnter, AddressOf MouseEnterEvent
        AddHandler lblTitleNo.MouseEnter, AddressOf MouseEnterEvent
        AddHandler lblQuestBase.MouseEnter, AddressOf MouseEnterEvent
        AddHandler pnlAnswer.MouseEnter, AddressOf MouseEnterEvent
        AddHandler pnlMark.MouseEnter, AddressOf MouseEnterEvent
        AddHandler pnlFinMark.MouseEnter, AddressOf MouseEnterEvent
        AddHandler pnlResult.MouseEnter, AddressOf MouseEnterEvent
        AddHandler pnlReview.MouseEnter, AddressOf MouseEnterEvent
        AddHandler pnlStandard.MouseEnter, AddressOf MouseEnterEvent

        AddHandler Me.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler mark.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler finmark.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler pbpAnswer.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler pcpReview.MouseLeaveEvent, AddressOf MouseLeaveEvent
        AddHandler picResult.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler picStandardNo.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler lblTitleNo.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler lblQuestBase.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler pnlAnswer.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler pnlMark.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler pnlFinMark.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler pnlResult.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler pnlReview.MouseLeave, AddressOf MouseLeaveEvent
        AddHandler pnlStandard.MouseLeave, AddressOf MouseLeaveEvent

    End Sub

End Class
