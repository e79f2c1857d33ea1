''' <summary>
''' Builds a full-screen list of exam questions for an exam form. SetData takes the exam form and
''' its question containers and widens each container to every question of its category. It then
''' stacks category headers, question rows and 1-pixel separator lines down pnlExamList at a running
''' y offset. Keys are exam number times 1000 plus question number in random mode, and the question
''' number alone in ordered mode; rows for the passed containers are flagged apart from the rest.
''' Load, which runs when the form is shown, sizes the form to the screen, centers the mark columns
''' of rows already added and aligns the header labels over them, while the exit button defers to
''' the exam form before closing.
''' </summary>
Public Class velrovikExamList

    ''' <summary>
    ''' Exam form received by SetData; every question row is given it, and the exit click is
    ''' forwarded to it.
    ''' </summary>
    Private velrovikExam As velrovikExam
    ''' <summary>
    ''' Start menu form, assigned in both Load and SetData; its Exam supplies IsRandom and the
    ''' QuestList that headers and rows read per-question data from.
    ''' </summary>
    Private _StartMenu As velrovikStartMenu
    ''' <summary>
    ''' Logger used to record the exit click.
    ''' </summary>
    Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LF03")

    ''' <summary>
    ''' Only fixed styling is applied here and nothing reads exam data, so the form can be
    ''' constructed before SetData is called.
    ''' </summary>
    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Double buffering reduces flicker when the panel redraws its many stacked user controls.
        DoubleBuffered = True
        pnlExamList.SyncMouseWheel(False)

        pnlButtom.BackgroundImage = clsCommon.GetImageFromFile("bg_footer.png")
        pbpExit.SetImageFiles("btn_exam_exit_high.png", "btn_exam_exit_on_high.png", False)
        pnlHead.BackColor = Color.FromArgb(37, 94, 188)
        Me.BackColor = Color.FromArgb(227, 235, 249)
    End Sub

    Private Sub velrovikExam_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' WorkingArea excludes the taskbar, so the form fills the visible desktop of the primary
        ' screen without covering it.
        Dim workingArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        Me.Size = New Size(workingArea.Width, workingArea.Height)
        Me.Location = New Point(workingArea.Left, workingArea.Top)

        ' Centers the list horizontally: a 1280-pixel working area and a 730-pixel panel give Left
        ' = 640 - 365 = 275.
        pnlExamList.Left = CInt(workingArea.Width / 2 - pnlExamList.Width / 2)

        _StartMenu = velrovikStartMenu

        Dim list As New List(Of String)
        list.Add(pnlExamList.Name)
        clsCommon.AdjustFont(Me, list)

        ' フィニッシュマークを中央に表示する。

        Dim xInfMarkLeft As Integer, xInfWidth As Integer, xFinMarkLeft As Integer, xFinWidth As Integer, xExamListLeft As Integer

        ' Only rows already added by SetData are found here, so SetData must run before the form
        ' loads; with no rows, all five values stay 0 and the header labels are placed from zero
        ' offsets. When several rows match, the values of the last one are kept.
        For Each ctlC As Control In pnlExamList.Controls
            If ctlC.Name = "ucExamListQuest" Then
                xExamListLeft = CType(ctlC, ucExamListQuest).lblExam.Left - CType(ctlC, ucExamListQuest).Margin.Left
                xFinWidth = CType(ctlC, ucExamListQuest).pnlFinish.ClientSize.Width
                xFinMarkLeft = CType(ctlC, ucExamListQuest).finmark.ClientSize.Width
                ' Centers the finish mark in its panel: a 60-pixel panel and a 20-pixel mark give
                ' Left = Floor(40 / 2) = 20; the info mark below is centered the same way.
                CType(ctlC, ucExamListQuest).finmark.Left = CInt(Math.Floor((xFinWidth - xFinMarkLeft) / 2))

                xInfWidth = CType(ctlC, ucExamListQuest).pnlMark.ClientSize.Width
                xInfMarkLeft = CType(ctlC, ucExamListQuest).mark.ClientSize.Width
                CType(ctlC, ucExamListQuest).mark.Left = CInt(Math.Floor((xInfWidth - xInfMarkLeft) / 2))

            End If
        Next

        ' スクロールバーが表示中の場合はスクロールバーの幅を取得
        Dim xScroll As Integer
        ' xScroll stays 0 when no vertical scroll bar shows, so the right-aligned header labels
        ' then reach the panel's right edge.
        If pnlExamList.VerticalScroll.Visible = True Then
            xScroll = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
        End If

        ' Converts the row label's offset into pnlHead coordinates by adding how far pnlExamList
        ' sits to the right of pnlHead.
        pnlHeadLabel1.Left = xExamListLeft + (pnlExamList.Left - pnlHead.Left)

        ' The mark column takes the last xInfWidth pixels and the finish column sits just left of
        ' it, each label being centered in its column. E.g. head 700, xInfWidth 80, xFinWidth 60,
        ' label width 40, no scroll bar: label3 Left = 700 - 80 - 10 - 40 = 570, centered in
        ' 560-620; label2 Left = 700 - 20 - 40 = 640, centered in 620-700.
        pnlHeadLabel3.Left = CInt(pnlHead.ClientSize.Width - xInfWidth - (xFinWidth - pnlHeadLabel3.ClientSize.Width) / 2 - pnlHeadLabel3.ClientSize.Width - xScroll)
        pnlHeadLabel2.Left = CInt(pnlHead.ClientSize.Width - (xInfWidth - pnlHeadLabel2.ClientSize.Width) / 2 - pnlHeadLabel2.ClientSize.Width - xScroll)

        '１問のみのエリアは白の背景にする（背景のグレーラインを非表示対応）
        If (pnlExamList.VerticalScroll.Visible = True) Then
            'スクロールバーがある場合,
            AppPanel1.Visible = True
            AppPanel2.Visible = True
            ' MaximumSize is set before Size so that the new 730 by 33 size is not clipped by an
            ' older, smaller maximum.
            pnlHead.MaximumSize = New Size(730, 33)
            pnlHead.Size = New Size(730, 33)
        Else
            'スクロールバーがない場合、
            AppPanel1.Visible = False
            AppPanel2.Visible = False
            ' Sums the heights of headers and question rows, matched by control Name; SetData
            ' stacks them with no gaps and its 1-pixel lines never advance yPos, so the total is
            ' the bottom edge of the last row.
            Dim num As Integer = 0
            For ctr As Integer = 0 To pnlExamList.Controls.Count - 1
                If ((pnlExamList.Controls(ctr).Name = "ucExamListHeader") Or _
                    (pnlExamList.Controls(ctr).Name = "ucExamListQuest")) Then
                    num += pnlExamList.Controls(ctr).Height
                End If
            Next

            ' Closes the unscrolled list with a 1-pixel ControlDark line placed at that bottom
            ' edge.
            Dim aLabel As Label = New Label()
            aLabel.Dock = DockStyle.None
            aLabel.BackColor = SystemColors.ControlDark
            aLabel.Location = New Point(0, num)
            aLabel.Margin = New Padding(0)
            aLabel.MaximumSize = New Size(0, 1)
            aLabel.MinimumSize = New Size(0, 1)
            aLabel.Size = New Size(pnlExamList.ClientSize.Width, 1)
            pnlExamList.Controls.Add(aLabel)
        End If
    End Sub

    '問題一覧にカテゴリ別の問題を表示する
    Public Sub SetData(ByVal velrovikExam As velrovikExam, ByVal questContainerList As List(Of clsExamQuestContainer))

        ' velrovikExam is kept for the exit button and handed to every row; _StartMenu is
        ' reassigned so this method works even before Load has run.
        Me.velrovikExam = velrovikExam
        Me._StartMenu = velrovikStartMenu
        ' Random mode keys each question as exam number times 1000 plus question number, so the
        ' same question number from different exams stays distinct.
        If (_StartMenu.Exam.IsRandom = True) Then
            '制限モードの場合
            Dim yPos As Integer = 0
            Dim headerIndex As Integer = 0
            Dim buttonVisibleNext As Boolean = False
            Dim buttonVisibleBack As Boolean = False
            Dim CategoryStartBtn As Integer = 0
            Dim CategoryStartList As New ArrayList
            Dim CateScreenList As New Hashtable
            'クリックした時の問題番号と表示開始となる問題のインデックスを設定されるコレクション
            Dim setQuestIndex As New ArrayList
            Dim categoryQuestShowList As New ArrayList
            Dim categoryList As New clsExamQuestCategoryList
            Dim categoryQuest As clsExamQuestCategory
            ' For each container, every question number of the category whose range holds the
            ' container's question is added once, in order of first appearance. E.g. exam 3,
            ' category 5 to 8, container question 6 adds 3005, 3006, 3007 and 3008; a later
            ' container with question 7 adds nothing new.
            For ExamIndex As Integer = 0 To questContainerList.Count - 1
                'カテゴリーリストの作成
                categoryList.SetCategoryList(questContainerList.Item(ExamIndex).ExamQuest.ExamNo)
                For categoryNo As Integer = 1 To categoryList.CategoryList.Count
                    For i As Integer = categoryList.CategoryList.Item(CShort(categoryNo)).StartQuestNo To categoryList.CategoryList.Item(CShort(categoryNo)).EndQuestNo
                        'カテゴリー内の問題を判断
                        If categoryList.CategoryList.Item(CShort(categoryNo)).StartQuestNo <= questContainerList.Item(ExamIndex).ExamQuest.QuestNo _
                        AndAlso questContainerList.Item(ExamIndex).ExamQuest.QuestNo <= categoryList.CategoryList.Item(CShort(categoryNo)).EndQuestNo _
                        AndAlso setQuestIndex.IndexOf(questContainerList.Item(ExamIndex).ExamQuest.ExamNo * 1000 + i) = -1 Then
                            setQuestIndex.Add(questContainerList.Item(ExamIndex).ExamQuest.ExamNo * 1000 + i)
                        End If

                    Next

                Next
                ' Only the containers' own keys go here, e.g. 3006, so that each row can later
                ' tell a passed question from the rest of its category.
                categoryQuestShowList.Add(questContainerList.Item(ExamIndex).ExamQuest.ExamNo * 1000 + questContainerList.Item(ExamIndex).ExamQuest.QuestNo)
            Next
            ' Counts rows that match a passed container; those rows get this count as their index,
            ' while other rows get their position in setQuestIndex.
            Dim questIndex As Integer = 0
            For questIndex1 As Integer = 0 To setQuestIndex.Count - 1
                ' The key is split with floating division and rounding: 3005 / 1000 = 3.005
                ' becomes 3 and 3005 Mod 1000 gives 5, so categoryNo receives the exam-number
                ' part.
                Dim categoryNo As Integer = CInt(setQuestIndex.Item(questIndex1) / 1000)
                Dim questNo As Integer = CInt(setQuestIndex.Item(questIndex1) Mod 1000)
                categoryList.SetCategoryList(CShort(categoryNo))
                ' A header goes before this row only when GetCategory returns a category for the
                ' question number; headerIndex counts headers so far and is passed to every
                ' following row.
                categoryQuest = categoryList.GetCategory(questNo, True)
                If Not (IsNothing(categoryQuest)) Then
                    headerIndex += 1
                    Dim headerCategory As New ucExamListHeader
                    headerCategory.Location = New Point(0, yPos)
                    headerCategory.Anchor = CType((AnchorStyles.Left Or AnchorStyles.Top) Or AnchorStyles.Right, AnchorStyles)
                    headerCategory.Width = pnlExamList.ClientSize.Width
                    ' The header is placed, added and counted into yPos only when QuestList has an
                    ' entry with the same exam and question numbers; that entry supplies its
                    ' ProjectIndex.
                    For questNoIndex As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1
                        If categoryNo = _StartMenu.Exam.QuestList.Item(questNoIndex).ExamNo AndAlso questNo = _StartMenu.Exam.QuestList.Item(questNoIndex).QuestNo Then
                            'カテゴリーの情報をヘッダーに渡します。

                            headerCategory.SetData(questNo, categoryQuest, _StartMenu.Exam.QuestList.Item(questNoIndex).ProjectIndex)
                            yPos += headerCategory.Height
                            'ヘッダーの追加
                            pnlExamList.Controls.Add(headerCategory)
                            '（カテゴリー別）位置決め
                            CategoryStartList.Add(CategoryStartBtn)
                        End If
                    Next
                End If

                Dim listHeader As Integer
                Dim ucQuest As New ucExamListQuest
                'フッターラインの表示を制御
                buttonVisibleNext = False
                buttonVisibleBack = False
                ' The first row sets back; a later row sets back when the previous container's
                ' question has no category and the current one has, and next is set when the
                ' following container's question has one. These lookups use categoryList as last
                ' loaded for this key's exam and index questContainerList by the row's position in
                ' setQuestIndex.
                If (questIndex1 + 1 < questContainerList.Count) Then
                    If (questIndex1 = 0) Then
                        buttonVisibleBack = True
                    End If
                    If (questIndex1 > 0) Then

                        Dim categoryQuestNext1 As clsExamQuestCategory
                        categoryQuestNext1 = categoryList.GetCategory(questContainerList.Item(questIndex1).ExamQuest.QuestNo, True)
                        Dim categoryQuesBack1 As clsExamQuestCategory
                        categoryQuesBack1 = categoryList.GetCategory(questContainerList.Item(questIndex1 - 1).ExamQuest.QuestNo, True)
                        If categoryQuesBack1 Is Nothing And Not IsNothing(categoryQuestNext1) Then
                            buttonVisibleBack = True
                        End If
                    End If
                    Dim categoryQuestnext As clsExamQuestCategory
                    categoryQuestnext = categoryList.GetCategory(questContainerList.Item(questIndex1 + 1).ExamQuest.QuestNo, True)
                    If Not IsNothing(categoryQuestnext) Then
                        buttonVisibleNext = True
                    End If
                ElseIf (questIndex1 + 1 = questContainerList.Count) Then
                    buttonVisibleNext = True
                ElseIf (questIndex1 + 1 = 35) Then
                    buttonVisibleNext = True
                End If
                '問題一覧に(フィニッシュ）問題を表示
                Dim ucQuestFin As New ucExamListQuest
                listHeader = 0
                ucQuestFin.Location = New Point(0, yPos)
                ucQuestFin.Anchor = CType((AnchorStyles.Left Or AnchorStyles.Top) Or AnchorStyles.Right, AnchorStyles)
                ucQuestFin.Width = pnlExamList.ClientSize.Width
                ' listHeader ends as the last QuestList index matching this exam and question, or
                ' stays 0 when none matches, in which case entry 0 is passed to the row.
                For listIndex As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1
                    If categoryNo = _StartMenu.Exam.QuestList.Item(listIndex).ExamNo AndAlso questNo = _StartMenu.Exam.QuestList.Item(listIndex).QuestNo Then
                        listHeader = listIndex
                    End If
                Next
                'ucQuestFinについて
                'データの設定（問題のコンテナリスト、項目インデックス、問題数、解答済みの判定、先の問題ボタンの表示の有無、前の問題ボタンの表示有無）を行う
                If categoryQuestShowList.IndexOf(setQuestIndex(questIndex1)) >= 0 Then
                    '問題のインデックスの中にある場合、
                    ucQuestFin.SetData(questIndex, velrovikExam, _StartMenu.Exam.QuestList.Item(listHeader), headerIndex, buttonVisibleNext, buttonVisibleBack, True)
                    ' Only passed questions advance questIndex, so they are numbered 0, 1, 2 in
                    ' the order they appear in the list.
                    questIndex += 1
                Else
                    ' A question outside the containers gets its setQuestIndex position and the
                    ' False flag, and is framed by 1-pixel lines at its bottom and top edges; the
                    ' lines do not move yPos, so they overlap the neighbouring rows' edges.
                    ucQuestFin.SetData(questIndex1, velrovikExam, _StartMenu.Exam.QuestList.Item(listHeader), headerIndex, buttonVisibleNext, buttonVisibleBack, False)

                    'フッターラインの追加
                    Dim yfooterLine As Integer
                    yfooterLine = CInt(yPos + ucQuestFin.Height)

                    Dim aLabel1 As New Label()
                    aLabel1.Dock = DockStyle.None
                    aLabel1.BackColor = SystemColors.ControlDark
                    aLabel1.Location = New Point(0, yfooterLine)
                    aLabel1.Margin = New Padding(0)
                    aLabel1.MaximumSize = New Size(0, 1)
                    aLabel1.MinimumSize = New Size(0, 1)
                    aLabel1.Size = New Size(pnlExamList.ClientSize.Width, 1)
                    pnlExamList.Controls.Add(aLabel1)

                    'ヘッダーラインの追加
                    Dim yHeaderLine As Integer
                    yHeaderLine = yPos
                    Dim aLabel2 As New Label()
                    aLabel2.Dock = DockStyle.None
                    aLabel2.BackColor = SystemColors.ControlDark
                    aLabel2.Location = New Point(0, yHeaderLine)
                    aLabel2.Margin = New Padding(0)
                    aLabel2.MaximumSize = New Size(0, 1)
                    aLabel2.MinimumSize = New Size(0, 1)
                    aLabel2.Size = New Size(pnlExamList.ClientSize.Width, 1)
                    pnlExamList.Controls.Add(aLabel2)
                End If
                ' yPos grows by the row height only, after the lines were placed from the old
                ' value.
                yPos += ucQuestFin.Height

                pnlExamList.Controls.Add(ucQuestFin)
            Next
        Else
            '順序モードの場合
            Dim yPos As Integer = 0
            Dim headerIndex As Integer = 0
            Dim buttonVisibleNext As Boolean
            Dim buttonVisibleBack As Boolean
            Dim CategoryStartBtn As Integer = 0
            Dim CategoryStartList As New ArrayList
            '表示されるカテゴリーの問題
            Dim categoryQuestShowList As New ArrayList
            'クリックした時の問題番号と表示開始となる問題のインデックスを設定されるコレクション
            Dim setQuestIndex As New ArrayList

            Dim categoryList As New clsExamQuestCategoryList
            Dim categoryQuest As clsExamQuestCategory
            ' Keys are plain question numbers here; a category's numbers are added when the
            ' container's question number lies in its range and the container's QuestIndex is not
            ' past EndQuestNo. E.g. category 5 to 8 with container question 6 adds 5, 6, 7 and 8.
            For ExamIndex As Integer = 0 To questContainerList.Count - 1
                'カテゴリーリストの作成
                categoryList.SetCategoryList(questContainerList.Item(ExamIndex).ExamQuest.ExamNo)
                Dim n As Integer = 1
                For categoryNo As Integer = n To categoryList.CategoryList.Count
                    For i As Integer = categoryList.CategoryList.Item(CShort(categoryNo)).StartQuestNo To categoryList.CategoryList.Item(CShort(categoryNo)).EndQuestNo
                        'カテゴリー内の問題を判断
                        If categoryList.CategoryList.Item(CShort(categoryNo)).StartQuestNo <= questContainerList.Item(ExamIndex).ExamQuest.QuestNo _
                        AndAlso questContainerList.Item(ExamIndex).QuestIndex <= categoryList.CategoryList.Item(CShort(categoryNo)).EndQuestNo _
                        AndAlso questContainerList.Item(ExamIndex).ExamQuest.QuestNo <= categoryList.CategoryList.Item(CShort(categoryNo)).EndQuestNo Then
                            If (setQuestIndex.IndexOf(i) = -1) Then
                                setQuestIndex.Add(i)
                            End If
                        End If
                    Next
                Next
                ' Holds each container's question number in container order, so a match's position
                ' here is its position in questContainerList.
                categoryQuestShowList.Add(questContainerList.Item(ExamIndex).ExamQuest.QuestNo)
            Next

            For questIndex As Integer = 0 To setQuestIndex.Count - 1
                ' QuestList is indexed by question number minus 1, so question 5 reads
                ' QuestList(4); the category list is loaded for that entry's exam before
                ' GetCategory is asked about the number.
                categoryList.SetCategoryList(_StartMenu.Exam.QuestList.Item(CInt(setQuestIndex.Item(questIndex) - 1)).ExamNo)
                categoryQuest = categoryList.GetCategory(CInt(setQuestIndex.Item(questIndex)), True)
                If Not (IsNothing(categoryQuest)) Then
                    headerIndex += 1
                    Dim headerCategory As New ucExamListHeader
                    headerCategory.Location = New Point(0, yPos)
                    headerCategory.Anchor = CType((AnchorStyles.Left Or AnchorStyles.Top) Or AnchorStyles.Right, AnchorStyles)
                    headerCategory.Width = pnlExamList.ClientSize.Width
                    'カテゴリーの情報をヘッダーに渡します。
                    headerCategory.SetData(CInt(setQuestIndex.Item(questIndex)), categoryQuest, _StartMenu.Exam.QuestList.Item(CInt(setQuestIndex.Item(questIndex) - 1)).ProjectNo)
                    yPos += headerCategory.Height
                    'ヘッダーの追加
                    pnlExamList.Controls.Add(headerCategory)
                    '（カテゴリー別）位置決め
                    CategoryStartList.Add(CategoryStartBtn)
                End If

                Dim ucQuest As New ucExamListQuest
                'フッターラインの表示を制御
                buttonVisibleNext = False
                buttonVisibleBack = False
                ' Same next and back rules as the random branch, with categoryList loaded for this
                ' question's exam and questContainerList indexed by the row's position.
                If (questIndex + 1 < questContainerList.Count) Then
                    If (questIndex = 0) Then
                        buttonVisibleBack = True
                    End If
                    If (questIndex > 0) Then

                        Dim categoryQuestNext1 As clsExamQuestCategory
                        categoryQuestNext1 = categoryList.GetCategory(questContainerList.Item(questIndex).ExamQuest.QuestNo, True)
                        Dim categoryQuesBack1 As clsExamQuestCategory
                        categoryQuesBack1 = categoryList.GetCategory(questContainerList.Item(questIndex - 1).ExamQuest.QuestNo, True)
                        If categoryQuesBack1 Is Nothing And Not IsNothing(categoryQuestNext1) Then
                            buttonVisibleBack = True
                        End If
                    End If
                    Dim categoryQuestnext As clsExamQuestCategory
                    categoryQuestnext = categoryList.GetCategory(questContainerList.Item(questIndex + 1).ExamQuest.QuestNo, True)
                    If Not IsNothing(categoryQuestnext) Then
                        buttonVisibleNext = True
                    End If
                ElseIf (questIndex + 1 = questContainerList.Count) Then
                    buttonVisibleNext = True
                ElseIf (questIndex + 1 = 35) Then
                    buttonVisibleNext = True
                End If
                '問題一覧に(フィニッシュ）問題を表示
                Dim ucQuestFin As New ucExamListQuest
                ucQuestFin.Location = New Point(0, yPos)
                ucQuestFin.Anchor = CType((AnchorStyles.Left Or AnchorStyles.Top) Or AnchorStyles.Right, AnchorStyles)
                ucQuestFin.Width = pnlExamList.ClientSize.Width

                ' The key is converted to Short before the search because ArrayList.IndexOf
                ' matches boxed values with Equals, and a boxed Integer never equals a boxed Short
                ' of the same value; a match's position becomes the row's index.
                If categoryQuestShowList.IndexOf(CShort(setQuestIndex.Item(questIndex))) >= 0 Then
                    'カテゴリーの問題の中に含まれている場合
                    ucQuestFin.SetData(categoryQuestShowList.IndexOf(CType(setQuestIndex.Item(questIndex), Short)), velrovikExam, _StartMenu.Exam.QuestList.Item(CInt(setQuestIndex.Item(questIndex) - 1)), headerIndex, buttonVisibleNext, buttonVisibleBack, True)
                Else
                    ' A question outside the containers gets its own question number as index and
                    ' the False flag, and is framed by 1-pixel lines as in the random branch.
                    ucQuestFin.SetData(CType(setQuestIndex.Item(questIndex), Integer), velrovikExam, _StartMenu.Exam.QuestList.Item(CInt(setQuestIndex.Item(questIndex) - 1)), headerIndex, buttonVisibleNext, buttonVisibleBack, False)
                    'フッターラインの追加
                    Dim yfooterLine As Integer
                    yfooterLine = CInt(yPos + ucQuestFin.Height)
                    Dim aLabel1 As New Label()
                    aLabel1.Dock = DockStyle.None
                    aLabel1.BackColor = SystemColors.ControlDark
                    aLabel1.Location = New Point(0, yfooterLine)
                    aLabel1.Margin = New Padding(0)
                    aLabel1.MaximumSize = New Size(0, 1)
                    aLabel1.MinimumSize = New Size(0, 1)
                    aLabel1.Size = New Size(pnlExamList.ClientSize.Width, 1)
                    pnlExamList.Controls.Add(aLabel1)

                    'ヘッダーラインの追加
                    Dim yHeaderLine As Integer
                    yHeaderLine = yPos
                    Dim aLabel2 As New Label()
                    aLabel2.Dock = DockStyle.None
                    aLabel2.BackColor = SystemColors.ControlDark
                    aLabel2.Location = New Point(0, yHeaderLine)
                    aLabel2.Margin = New Padding(0)
                    aLabel2.MaximumSize = New Size(0, 1)
                    aLabel2.MinimumSize = New Size(0, 1)
                    aLabel2.Size = New Size(pnlExamList.ClientSize.Width, 1)
                    pnlExamList.Controls.Add(aLabel2)
                End If

                yPos += ucQuestFin.Height

                pnlExamList.Controls.Add(ucQuestFin)
            Next
        End If
    End Sub

    Private Sub pbpExit_Click(sender As Object, e As System.EventArgs) Handles pbpExit.Click
        logger.Info("F03E01")
        ' velrovikExam is set only by SetData, so SetData must have run before the exit button is
        ' clicked; sender and e are passed on unchanged.
        velrovikExam.pbpExit_Click(sender, e)
        ' bReturn is read only after velrovikExam's own handler has run, so that handler decides
        ' whether the review page closes.
        If velrovikExam.bReturn = True Then
            Me.Close()
        End If
    End Sub
End Class
