' Lays out a slim exam control bar and stores the exam screen's state: the question containers,
' the current index and number, the review mode, and the progress and list sub-forms. The
' constructor creates the Office application object, then scales every control from its 96-DPI
' design size by the monitor's DPI factor. It right-aligns the top button row from the down-arrow
' button leftward, centers the three status labels, initialises seven question tabs and hides
' features the current exam disables. Because it reads the default start-menu form's Exam, that
' exam must be set before this form is constructed. _TileForms later docks the bar along the
' bottom of the primary screen and asks the Office wrapper to tile its window.
Option Explicit On

Imports Microsoft.Office.Interop

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

#Region " 宣言セクション "
    ''' <summary>
    ''' ロガー
    ''' </summary>
    ''' <remarks></remarks>
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LF02")
#End Region

#Region " メンバー変数 "

    ''' <summary>
    ''' 制限時間内にEnterキーが押されたか
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsTimeOutChecked As Boolean = False

    ''' <summary>
    ''' フォームがロードされているかのフラグ
    ''' </summary>
    ''' <remarks></remarks>
    Public IsFormLoaded As Boolean = False

    ''' <summary>
    ''' 現在の試験ステータス
    ''' </summary>
    ''' <remarks></remarks>
    Public ReviewMode As ReviewModes = ReviewModes.None

    ''' <summary>
    ''' 試験進捗画面のフォーム
    ''' </summary>
    ''' <remarks></remarks>
    Private _ProgressBarForm As New velrovikExamProgressBar

    ''' <summary>
    ''' 試験中の問題一覧のフォーム
    ''' </summary>
    ''' <remarks></remarks>
    Public ExamListForm As New velrovikExamList

    ''' <summary>
    ''' 問題ＩＤに対応した問題の格納場所
    ''' </summary>
    ''' <remarks></remarks>
    Private _QuestContainerList As New List(Of clsExamQuestContainer)

    ''' <summary>
    ''' 問題を格納している場所のindex
    ''' </summary>
    ''' <remarks></remarks>
    Private _QuestContainerIndex As Integer = 0

    ''' <summary>
    ''' 問題の総数によって変わる選択肢をいれるコントロール
    ''' </summary>
    ''' <remarks></remarks>
    Private _QuestCategoryList As New clsExamQuestCategoryList

    ''' <summary>
    ''' 問題の開始番号
    ''' </summary>
    ''' <remarks></remarks>
    Private _QuestStartNum As Integer = 0

    ''' <summary>
    ''' 問題の終了番号
    ''' </summary>
    ''' <remarks></remarks>
    Private _QuestEndNum As Integer = 0

    ''' <summary>
    ''' 現在の問題番号
    ''' </summary>
    ''' <remarks></remarks>
    Private _QuestCurrentNum As Integer = 0

    ''' <summary>
    ''' 現在の問題Index
    ''' </summary>
    ''' <remarks></remarks>
    Private _QuestCurrentCnt As Integer = 0


#End Region

#Region " フォームプロパティ－ "

    ''' <summary>
    ''' Public state that other code reads and writes. Neither the constructor nor _TileForms uses
    ''' these fields; ProjectCnt starts at 1, the flags start False and exambackup starts empty.
    ''' </summary>
    Public ProjectCnt As Integer = 1
    Public bReturn As Boolean = False

    Public bUcpicture As Boolean = False

    Public IsReset As Boolean = False

    Public ReviewClick As Boolean = False

    Public exambackup As String = ""

#End Region

#Region " コントロール "


#End Region

#Region " パブリック関数周り "

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Icon = clsMosBase.GetMainIcon
        Text = clsMos.AppConstName

        '通常の指示画面の高さを記録しておく
        DefaultInstructionFormHeight = 0

        ' Creates the Office application from the type clsMos.GetOfficeType returns, using
        ' Activator.CreateInstance, which needs a public parameterless constructor. Any failure
        ' escapes the form's constructor. _TileForms depends on this object existing.
        _OfcApp = Activator.CreateInstance(clsMos.GetOfficeType)

        '****リサイズ
        Dim dpiSize As Double = Math.Truncate(clsCommon.GetDpi.x / 96.0F * 100.0) / 100
        ' dpiSize is horizontal DPI over 96, truncated to two decimals: 120 DPI gives 1.25, 144
        ' gives 1.5, and 110 DPI gives 1.14583… truncated to 1.14. Each size below is a 96-DPI
        ' design value multiplied by it, so the extra pixels at a given scale are the scaled width
        ' minus the design constant.
        Dim AdditionalWidth As Integer
        Dim AdditionalRightWidth As Integer
        Dim AdditionalWidthRight As Integer
        Dim AdditionalWidthLeft As Integer
        Dim AdditionalWidthLeftRight As Integer
        Dim AdditionalReviewWidth As Integer
        Dim AdditionalWidth1 As Integer
        Dim reviewwidth As Integer
        Dim tabwidth As Integer
        Dim reviewpictureone As Integer
        Dim reviewpicturex As Integer
        Dim reviewpicturey As Integer
        Dim HusenFristMargin As Integer
        Dim HusenMarginLeft As Integer
        Dim HusenMarginAnime As Integer
        Dim HusenMarginHusen As Integer

        '****formサイズ
        Me.Height = CInt(dpiSize * 126)


        pnlQuest.Height = CInt(dpiSize * 90)
        ' pnlQuest2 sits one pixel above pnlQuest and at x 0 instead of 3.
        pnlQuest.Location = New System.Drawing.Point(3, CInt(dpiSize * 28))
        pnlQuest2.Location = New System.Drawing.Point(0, CInt(dpiSize * 28) - 1)

        '****タイムラベルサイズ
        lblTime.Height = CInt(dpiSize * 20)
        lblTime.Width = CInt(dpiSize * 98)
        pbpExamList.Height = CInt(dpiSize * 20)
        ' Only the standard scales 1.0, 1.25, 1.5 and 1.75 get the exact scaled width. These are
        ' exact binary fractions, so the Double comparisons hold. Any other truncated scale gets
        ' 10 extra pixels; at 1.14, CInt(108.3) = 108 plus 10 gives 118.
        If dpiSize <> 1.0 And dpiSize <> 1.25 And dpiSize <> 1.5 And dpiSize <> 1.75 Then
            pbpExamList.Width = CInt(dpiSize * 95) + 10
        Else

            pbpExamList.Width = CInt(dpiSize * 95)
        End If


        lblTime.Location = New System.Drawing.Point(CInt(dpiSize * 17), CInt(dpiSize * 4))
        pbpExamList.Location = New System.Drawing.Point(CInt(dpiSize * 120), CInt(dpiSize * 4))

        '****タイムラベルボーダーのラベル
        TimeBorder.Height = lblTime.Height + 2
        TimeBorder.Width = lblTime.Width + 2

        ' TimeBorder is one pixel larger on every side and offset by -1, so it frames lblTime. It
        ' must follow lblTime's sizing and placement or the frame lands in the wrong place.
        TimeBorder.Location = New Point(lblTime.Location.X - 1, lblTime.Location.Y - 1)
        Dim AdditionalSizeWidth As Integer = 0
        ' Mirrors the 10 extra pixels given to pbpExamList at non-standard scales, so the three
        ' title labels shift right by the same amount and stay clear of it.
        If dpiSize <> 1.0 And dpiSize <> 1.25 And dpiSize <> 1.5 And dpiSize <> 1.75 Then
            AdditionalSizeWidth = 10
        End If


        '****上部タイトルラベルサイズ
        lblTitle.Height = CInt(dpiSize * 16)
        lblTitle.Width = CInt(dpiSize * 134)
        lblTitle.Location = New System.Drawing.Point(CInt(dpiSize * 220) + AdditionalSizeWidth, CInt(dpiSize * 8))

        '****上部プロジェクトラベルサイズ
        lblProject.Height = CInt(dpiSize * 14)
        lblProject.Width = CInt(dpiSize * 114)

        lblProject.Location = New System.Drawing.Point(CInt(dpiSize * 321) + AdditionalSizeWidth, CInt(dpiSize * 8))

        '****上部プロジェクトタイトルラベルサイズ
        lblProjectTitle.Height = CInt(dpiSize * 14)
        lblProjectTitle.Width = CInt(dpiSize * 52)
        lblProjectTitle.Location = New System.Drawing.Point(CInt(dpiSize * 430) + AdditionalSizeWidth, CInt(dpiSize * 8))

        '****上部ボタンサイズ
        UcPictureButtonPanel1.Width = CInt(dpiSize * 20)
        UcPictureButtonPanel1.Height = CInt(dpiSize * 20)

        '****フォント設定サイズ
        FontSet.Width = CInt(dpiSize * 30)
        FontSet.Height = CInt(dpiSize * 30)

        ' Image sets go by DPI band: [1, 1.25) uses the base files, [1.25, 1.5) the _125 files,
        ' and 1.5 or more the _150 files. A scale below 1, such as 0.75 at 72 DPI, matches no
        ' branch, so the buttons keep their designer images.
        If dpiSize >= 1 And dpiSize < 1.25 Then
            UcPictureButtonPanel1.SetImageFiles("button_down.png", "button_down_on.png", False)
            FontSet.SetImageFiles("font_set_on.png", "font_set_on.png", False)

        ElseIf dpiSize >= 1.25 And dpiSize < 1.5 Then
            UcPictureButtonPanel1.SetImageFiles("button_down_125.png", "button_down_on_125.png", False)
            FontSet.SetImageFiles("font_set_125.png", "font_set_125.png", False)

        ElseIf dpiSize = 1.5 Then
            UcPictureButtonPanel1.SetImageFiles("button_down_150.png", "button_down_on_150.png", False)
            FontSet.SetImageFiles("font_set_150.png", "font_set_150.png", False)

        ElseIf dpiSize > 1.5 Then

            UcPictureButtonPanel1.SetImageFiles("button_down_150.png", "button_down_on_150.png", False)
            FontSet.SetImageFiles("font_set_150.png", "font_set_150.png", False)

        End If

        ' Extra width over the 20 and 30 design sizes; at 1.25 the down button is CInt(25) = 25,
        ' giving 5.
        AdditionalWidthLeft = UcPictureButtonPanel1.Width - 20
        AdditionalWidthLeftRight = FontSet.Width - 30


        ' At exactly 1.0 the designer positions are kept. Otherwise the down button is pinned 20
        ' pixels in from the form's right edge, using the form width as it stands during
        ' construction.
        If dpiSize <> 1.0 Then

            '****右上ボタン移動
            UcPictureButtonPanel1.Location = New System.Drawing.Point(Me.Width - (UcPictureButtonPanel1.Width + 20), CInt(dpiSize * 4))
            FontSet.Location = New System.Drawing.Point(4, CInt(dpiSize * 48))

        End If

        '****ボタンの高さ
        pbpSaiten.Height = CInt(dpiSize * 20)
        pbpStop.Height = CInt(dpiSize * 20)
        pbpExit.Height = CInt(dpiSize * 20)
        pbpReset.Height = CInt(dpiSize * 20)
        pbpExamNext.Height = CInt(dpiSize * 20)
        Label2.Height = CInt(dpiSize * 20)

        '****ボタンの高さ
        If dpiSize <> 1.0 And dpiSize <= 1.5 Then

            '****testbutton
            If dpiSize <> 1.0 And dpiSize <> 1.25 And dpiSize <> 1.5 Then
                pbpExamNext.Width = CInt(dpiSize * 104) + 10
            Else
                pbpExamNext.Width = CInt(dpiSize * 104)
            End If
            reviewwidth = pbpExamNext.Width - 104

            '****右上ボタン位置
            AdditionalWidth = UcPictureButtonPanel1.Location.X - (pbpExamNext.Width + 5)
            ' The button row is built right to left: each x is the previous x minus the button's
            ' width and a 5-pixel gap. At 1.25 with form width W, the down button is at W-45 and
            ' pbpExamNext (width 130) at W-45-135 = W-180. In this branch, which also covers
            ' scales below 1, only pbpExamNext is resized, so the other buttons keep their
            ' designer widths.
            AdditionalWidth1 = AdditionalWidth - (pbpReset.Width + 5)
            AdditionalReviewWidth = AdditionalWidth1 - (pbpExit.Width + 5)
            AdditionalWidthRight = AdditionalReviewWidth - (pbpStop.Width + 5)
            reviewpicturex = AdditionalWidthRight - (pbpSaiten.Width + 5)
            reviewpicturey = reviewpicturex - (Label2.Width + 5)
            pbpSaiten.Location = New System.Drawing.Point(reviewpicturex, CInt(dpiSize * 4))
            pbpStop.Location = New System.Drawing.Point(AdditionalWidthRight, CInt(dpiSize * 4))
            pbpExit.Location = New System.Drawing.Point(AdditionalReviewWidth, CInt(dpiSize * 4))
            pbpReset.Location = New System.Drawing.Point(AdditionalWidth1, CInt(dpiSize * 4))
            pbpExamNext.Location = New System.Drawing.Point(AdditionalWidth, CInt(dpiSize * 4))
            Label2.Location = New System.Drawing.Point(reviewpicturey, CInt(dpiSize * 4))

            PanelLeft.Height = CInt(dpiSize * 90)
            PanelLeft.Width = CInt(dpiSize * 60)

            PanelRight.Height = CInt(dpiSize * 90)
            PanelRight.Width = CInt(dpiSize * 60)
        ElseIf dpiSize <> 1.0 And dpiSize > 1.5 Then
            ' Above 1.5 all five row buttons are rescaled (104 and 90 design widths). The same
            ' right-to-left chain follows; at 2.0, pbpExamNext is 208 wide and each other button
            ' 180.
            pbpExamNext.Width = CInt(dpiSize * 104)
            pbpSaiten.Width = CInt(dpiSize * 90)
            pbpStop.Width = CInt(dpiSize * 90)
            pbpExit.Width = CInt(dpiSize * 90)
            pbpReset.Width = CInt(dpiSize * 90)

            '****右上ボタン位置
            AdditionalWidth = UcPictureButtonPanel1.Location.X - (pbpExamNext.Width + 5)
            AdditionalWidth1 = AdditionalWidth - (pbpReset.Width + 5)
            AdditionalReviewWidth = AdditionalWidth1 - (pbpExit.Width + 5)
            AdditionalWidthRight = AdditionalReviewWidth - (pbpStop.Width + 5)
            reviewpicturex = AdditionalWidthRight - (pbpSaiten.Width + 5)
            reviewpicturey = reviewpicturex - (Label2.Width + 5)
            pbpSaiten.Location = New System.Drawing.Point(reviewpicturex, CInt(dpiSize * 4))
            pbpStop.Location = New System.Drawing.Point(AdditionalWidthRight, CInt(dpiSize * 4))
            pbpExit.Location = New System.Drawing.Point(AdditionalReviewWidth, CInt(dpiSize * 4))
            pbpReset.Location = New System.Drawing.Point(AdditionalWidth1, CInt(dpiSize * 4))
            pbpExamNext.Location = New System.Drawing.Point(AdditionalWidth, CInt(dpiSize * 4))
            Label2.Location = New System.Drawing.Point(reviewpicturey, CInt(dpiSize * 4))

            PanelLeft.Height = CInt(dpiSize * 90)
            PanelLeft.Width = CInt(dpiSize * 60)

            PanelRight.Height = CInt(dpiSize * 90)
            PanelRight.Width = CInt(dpiSize * 60)
        End If

        ' The extra width PanelLeft has over 60 gives the left offset for the list label, the
        ' previous buttons and the tabs. At 1.25, PanelLeft is 75, so AdditionalRightWidth is 15.
        ' At 1.0, PanelLeft keeps its designer width.
        AdditionalWidth = PanelLeft.Width - 60 + (PanelLeft.Width - 60)
        AdditionalRightWidth = PanelLeft.Width - 60

        ''****LIST一覧
        If dpiSize <> 1.0 Then
            ' Uses the raw DPI ratio, not the truncated dpiSize, and divides y by 90, not 96. At
            ' 120 DPI the height is 56.25 → 56 and y is 30.67 → 31 after the implicit conversion
            ' to Integer. PanelRight is placed flush right with a 6-pixel margin.
            labelBase.Height = clsCommon.GetDpi.x / 96.0F * 45
            labelBase.Location = New System.Drawing.Point(91 + AdditionalRightWidth, clsCommon.GetDpi.x / 90.0F * 23)
            PanelRight.Location = New Point(Me.Width - (PanelRight.Width + 6), 0)

        End If

        ' Runs at every scale: 94% of the form width left after two right-panel widths. With W =
        ' 1000 and a 75-wide panel, (1000 - 150) * 0.94 = 799.
        labelBase.Width = (Me.Width - PanelRight.Width * 2) * 0.94


        '****前へボタンサイズ
        pbpPreOverview.Height = CInt(dpiSize * 15)
        pbpPreOverview.Width = CInt(dpiSize * 50)
        pbpPreTask.Height = CInt(dpiSize * 15)
        pbpPreTask.Width = CInt(dpiSize * 50)

        '****次へボタンサイズ
        pbpNextOverview.Height = CInt(dpiSize * 15)
        pbpNextOverview.Width = CInt(dpiSize * 50)
        pbpNextTask.Height = CInt(dpiSize * 15)
        pbpNextTask.Width = CInt(dpiSize * 50)

        ' Extra width of the next buttons over 50. At 1.25, CInt(62.5) rounds to even, giving 62,
        ' so reviewwidth is 12. This value feeds every tab's x.
        reviewwidth = pbpNextOverview.Width - 50
        If clsCommon.GetDpi.x / 96.0F <> 1 Then
            pbpPreOverview.Location = New System.Drawing.Point(92 + AdditionalRightWidth, CInt(dpiSize * 4))
            ' Both previous buttons get the same position.
            pbpPreTask.Location = New System.Drawing.Point(92 + AdditionalRightWidth, CInt(dpiSize * 4))
        End If
        '****問題タブサイズ
        upt1.Width = CInt(dpiSize * 92)
        upt2.Width = CInt(dpiSize * 92)
        upt3.Width = CInt(dpiSize * 92)
        upt4.Width = CInt(dpiSize * 92)
        upt5.Width = CInt(dpiSize * 92)
        upt6.Width = CInt(dpiSize * 92)
        upt7.Width = CInt(dpiSize * 92)

        tabwidth = upt1.Width - 92

        '****問題タブ位置
        upt1.Location = New System.Drawing.Point(150 + AdditionalRightWidth + reviewwidth, CInt(dpiSize * 32))
        upt2.Location = New System.Drawing.Point(248 + AdditionalRightWidth + reviewwidth + tabwidth, CInt(dpiSize * 32))
        upt3.Location = New System.Drawing.Point(346 + AdditionalRightWidth + reviewwidth + tabwidth * 2, CInt(dpiSize * 32))
        upt4.Location = New System.Drawing.Point(444 + AdditionalRightWidth + reviewwidth + tabwidth * 3, CInt(dpiSize * 32))
        upt5.Location = New System.Drawing.Point(542 + AdditionalRightWidth + reviewwidth + tabwidth * 4, CInt(dpiSize * 32))
        upt6.Location = New System.Drawing.Point(640 + AdditionalRightWidth + reviewwidth + tabwidth * 5, CInt(dpiSize * 32))
        upt7.Location = New System.Drawing.Point(738 + AdditionalRightWidth + reviewwidth + tabwidth * 6, CInt(dpiSize * 32))

        '****補足説明
        '完了
        pbpKanryo.Height = CInt(dpiSize * 16)
        pbpKanryo.Width = CInt(dpiSize * 138)
        '解答不能
        pbpHusen.Height = CInt(dpiSize * 16)
        pbpHusen.Width = CInt(dpiSize * 138)
        'この問題を確認する
        pbpAnime.Height = CInt(dpiSize * 16)
        pbpAnime.Width = CInt(dpiSize * 138)
        '****補足説明（マーク）
        '完了
        KanryoMark.Height = CInt(dpiSize * 10)
        KanryoMark.Width = CInt(dpiSize * 10)
        '解答不能
        HusenMark.Height = CInt(dpiSize * 10)
        HusenMark.Width = CInt(dpiSize * 10)

        '****補足説明（border）
        KanryoBorder.Height = pbpKanryo.Height + 2
        KanryoBorder.Width = pbpKanryo.Width + 2

        HusenBorder.Height = pbpKanryo.Height + 2
        HusenBorder.Width = pbpKanryo.Width + 2

        AnimeBorder.Height = pbpKanryo.Height + 2
        AnimeBorder.Width = pbpKanryo.Width + 2

        reviewpictureone = KanryoMark.Width - 10

        '****補足説明文PADDING
        If clsCommon.GetDpi.x / 96.0F <> 1 Then
            HusenMarginAnime = pbpHusen.Width - 138
            HusenFristMargin = KanryoBorder.Width + 8 + HusenBorder.Width + 8 + AnimeBorder.Width
            HusenMarginLeft = Me.Width / 2 - (HusenFristMargin / 2)
            HusenMarginAnime = HusenMarginLeft + KanryoBorder.Width + 8
            HusenMarginHusen = HusenMarginAnime + HusenBorder.Width + 8

            ' Each mark sits at a fixed offset inside its label, with larger offsets at exactly
            ' 1.5. The label's left padding of 15 scaled pixels, plus the mark's extra size,
            ' pushes the text past the mark.
            Dim HusenMarginMark As Integer = HusenMarginLeft + 28
            Dim HusenMarginMark2 As Integer = HusenMarginAnime + 35

            If dpiSize = 1.5 Then
                HusenMarginMark = HusenMarginLeft + 36
                HusenMarginMark2 = HusenMarginAnime + 45
            End If

            pbpKanryo.Location = New System.Drawing.Point(HusenMarginLeft, CInt(dpiSize * 73))
            KanryoBorder.Location = New System.Drawing.Point(HusenMarginLeft - 1, CInt(dpiSize * 73) - 1)
            KanryoMark.Location = New System.Drawing.Point(HusenMarginMark + reviewpictureone, CInt(dpiSize * 76))
            pbpKanryo.Padding = New System.Windows.Forms.Padding(CInt(dpiSize * 15) + reviewpictureone, 0, 0, 0)

            pbpHusen.Location = New System.Drawing.Point(HusenMarginAnime, CInt(dpiSize * 73))
            HusenBorder.Location = New System.Drawing.Point(HusenMarginAnime - 1, CInt(dpiSize * 73) - 1)
            HusenMark.Location = New System.Drawing.Point(HusenMarginMark2 + reviewpictureone, CInt(dpiSize * 76))
            pbpHusen.Padding = New System.Windows.Forms.Padding(CInt(dpiSize * 15) + reviewpictureone, 0, 0, 0)

            pbpAnime.Location = New System.Drawing.Point(HusenMarginHusen, CInt(dpiSize * 73))
            AnimeBorder.Location = New System.Drawing.Point(HusenMarginHusen - 1, CInt(dpiSize * 73) - 1)

        End If
        ' Each tab gets a full-width digit caption and the same pair of result images.
        upt1.init("１", "btn_result_quest_case_right.png", "btn_result_quest_case_miss.png", False, False)
        upt2.init("２", "btn_result_quest_case_right.png", "btn_result_quest_case_miss.png", False, False)
        upt3.init("３", "btn_result_quest_case_right.png", "btn_result_quest_case_miss.png", False, False)
        upt4.init("４", "btn_result_quest_case_right.png", "btn_result_quest_case_miss.png", False, False)
        upt5.init("５", "btn_result_quest_case_right.png", "btn_result_quest_case_miss.png", False, False)
        upt6.init("６", "btn_result_quest_case_right.png", "btn_result_quest_case_miss.png", False, False)
        upt7.init("７", "btn_result_quest_case_right.png", "btn_result_quest_case_miss.png", False, False)

        ' Uses the default instance of velrovikStartMenu. Its Exam must already be set, or the next
        ' line throws.
        _StartMenu = My.Forms.velrovikStartMenu

        ' When the exam disables answers, the answer-check label and its border are hidden
        ' together, so no empty frame is left.
        If _StartMenu.Exam.UseAnswer = False Then
            pbpAnime.Visible = False
            AnimeBorder.Visible = False
        End If

        If _StartMenu.Exam.UseResult = False Then
            pbpSaiten.Visible = False
        End If

        ' The list button is shown whatever the exam settings are.
        pbpExamList.Visible = True
    End Sub

    ''' <summary>
    ''' Form配置設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _TileForms()

        ' Positions the bar relative to the primary screen's working area, which excludes the
        ' taskbar.
        Dim workingArea As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea

        ControlBox = False
        ' frmExam の大きさを決めるよ
        Height = CInt(clsCommon.GetDpi.x / 96.0F * 126)
        ' The form starts 7 pixels left of the working area and is 15 pixels wider, so it
        ' overhangs both edges; on a working area from 0 to 1920 it spans -7 to 1928. Top puts its
        ' bottom edge on the working area's bottom.
        Left = workingArea.Left - 7
        Top = workingArea.Top + workingArea.Height - Height
        Width = workingArea.Width + 15

        AutoScroll = False
        ' Called after the form's bounds are final.
        _OfcApp.TileWindowSize()
    End Sub

#End Region

End Class
