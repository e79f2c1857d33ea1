' Column header for a result panel: the constructor gives the control and each of its seven labels
' the same background image so they read as one strip, and VisibleScroll shows or hides only the
' scroll label.
Imports System.Windows.Forms

Public Class ucResultQuestHeader

#Region "コンストラクタ"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblQuestName.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblResult.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblStandard.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblAnswer.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblScroll.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblFinMark.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        lblMark.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
    End Sub
#End Region

#Region "メソッド"

    ''' <summary>
    ''' Only lblScroll changes; the other header labels keep their visibility.
    ''' </summary>
    Public Sub VisibleScroll(ByVal visible As Boolean)
        lblScroll.Visible = visible
    End Sub

#End Region

End Class
