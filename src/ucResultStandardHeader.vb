''' <summary>
''' Draws the fixed header of the per-domain result list. Its constructor loads the header
''' background and graph scale images and paints the frame lines in the same light blue used by
''' ucResultStandard rows.
''' </summary>
Public Class ucResultStandardHeader

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.lblHeader.BackgroundImage = clsCommon.GetImageFromFile("bg_result_panel_header.png")
        Me.lblFooterLine.BackColor = Color.FromArgb(144, 178, 242)
        Me.lblLeftLine.BackColor = Color.FromArgb(144, 178, 242)
        Me.lblRightLine.BackColor = Color.FromArgb(144, 178, 242)
        Me.pnlBody.BackColor = Color.White
        Me.picGraphScale.Image = clsCommon.GetImageFromFile("img_graph_scale.png")
    End Sub

End Class
