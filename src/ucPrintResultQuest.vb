''' <summary>
''' Fills one row of a printed result list, either as a question row or as a project header row.
''' SetData shows the question number, keyword, a ○/× mark, an alternating background and an
''' optional standard image. SetCategoryData turns the row into a header by removing the number
''' label, widening the name and adding a stretched background image. Each setup method sets
''' mIsCategory, so IsCategory reports which kind of row the last call produced.
''' </summary>
Public Class ucPrintResultQuest
    Public ReadOnly Property IsCategory As Boolean
        Get
            Return mIsCategory
        End Get
    End Property
    Public Sub SetData(ByVal viewIndex As Integer, ByRef examQuest As clsExamQuest)

        ' StrConv with vbWide turns the task number into full-width characters.
        Me.lblQuestNumber.Text = String.Format("問題{0}", StrConv(examQuest.Task, vbWide))
        Me.lblQuestName.Text = String.Format("{0}", examQuest.Keyword)
        ' A long keyword makes the label taller, so the row and its sibling controls are stretched
        ' to match; they are never shrunk.
        If (Me.Height < Me.lblQuestName.Height) Then
            Me.Height = Me.lblQuestName.Height
            Me.lblQuestNumber.Height = Me.lblQuestName.Height
            Me.lblResult1.Height = Me.lblQuestName.Height
            Me.picStandardNo.Height = Me.lblQuestName.Height
        End If

        ' Even indexes get white and odd ones light blue, so index 3 is light blue.
        Dim backColor = If((viewIndex Mod 2) = 0, Color.White, Color.FromArgb(218, 227, 244))
        Me.BackColor = backColor
        Me.lblQuestName.BackColor = backColor
        Me.lblResult1.BackColor = backColor

        ' A review result wins and is shown in gray; otherwise the plain result is shown, red only
        ' when the question did not time out.
        If (examQuest.ReviewResult = clsResult.ResultTypes.Right) Then
            Me.lblResult1.Text = "○"
            Me.lblResult1.ForeColor = Color.DarkGray
        ElseIf (examQuest.ReviewResult = clsResult.ResultTypes.Miss) Then
            Me.lblResult1.Text = "×"
            Me.lblResult1.ForeColor = Color.DarkGray
        Else
            If (examQuest.IsTimeOut) Then
                If (examQuest.Result = clsResult.ResultTypes.Right) Then
                    Me.lblResult1.Text = "○"
                Else
                    Me.lblResult1.Text = "×"
                End If
                Me.lblResult1.ForeColor = Color.DarkGray
            Else
                If (examQuest.Result = clsResult.ResultTypes.Right) Then
                    Me.lblResult1.Text = "○"
                Else
                    Me.lblResult1.Text = "×"
                End If
                Me.lblResult1.ForeColor = Color.Red
            End If
        End If
        Me.lblResult1.Visible = True

        ' Standard is 1-based, so the image shows only for 1 ≤ Standard ≤ StandardList.Length;
        ' with length 5, Standard 5 passes because 5 > 4.
        If (clsMos.StandardList.Length > examQuest.Standard - 1) And (examQuest.Standard >= 1) Then
            Me.picStandardNo.Image = clsCommon.GetImageFromFile((String.Format("img_standard{0}.png", examQuest.Standard)))
            Me.picStandardNo.Visible = True
        Else
            Me.picStandardNo.Visible = False
        End If

        mIsCategory = False
    End Sub
    Dim mIsCategory As Boolean = False
    Public Sub SetCategoryData(ByVal viewIndex As Integer, ByRef projectCnt As Short, ByRef clsQuestCategoryText As String)
        ' vbNarrow turns the project number into half-width characters.
        Me.lblQuestName.Text = String.Format("プロジェクト{0} {1}", StrConv(projectCnt, vbNarrow), clsQuestCategoryText)
        Me.lblQuestName.Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
        Me.lblQuestName.ForeColor = Color.White
        ' The name gains 50 pixels of width, since the number label is removed and the name moves
        ' left to x=10.
        Me.lblQuestName.MaximumSize = New Size(Me.lblQuestName.MaximumSize.Width + 50, Me.lblQuestName.MaximumSize.Height)

        Me.lblQuestNumber.Visible = False
        Me.lblResult1.Visible = False
        Me.Controls.Remove(lblQuestNumber)
        lblQuestName.Location = New Point(10, lblQuestName.Location.Y)

        Dim backColor As Color = ColorTranslator.FromHtml("0x5F89CF")  'ヘッダーの色
        Me.BackColor = backColor
        lblQuestName.Parent = Me
        ' Transparent so the header background image shows through the label.
        lblQuestName.BackColor = Color.Transparent
        Me.BackgroundImageLayout = ImageLayout.Stretch
        Me.BackgroundImage = clsCommon.GetImageFromFile("bg_print_header.png")

        mIsCategory = True
    End Sub

End Class
