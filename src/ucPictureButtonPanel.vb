''' <summary>
''' Image button in which an inner panel, pnlButton, shows one of four background images chosen from
''' two flags: hover and pressed. Every SetImageFiles overload ends in the four-name version, which
''' loads the images and redraws at once. The inner panel's mouse and click events update the flags
''' and call _RefreshImg. They are then raised again as this control's own events, so users
''' subscribe to the control rather than the panel. A state whose image is Nothing keeps whatever
''' image was last shown.
''' </summary>
Public Class ucPictureButtonPanel

    Private _imgOff As Image = Nothing                          '通常イメージ
    Private _imgOn As Image = Nothing                           '押下時イメージ
    Private _imgHoverOff As Image = Nothing                     'マウスホバー時イメージ
    Private _imgHoverOn As Image = Nothing                      'マウスホバー時の押下イメージ
    ''' <summary>
    ''' Both flags start False, so the first refresh after loading shows the off image.
    ''' </summary>
    Private _isHover As Boolean = False                         'マウスホバー状態
    Private _isDown As Boolean = False                          '押下状態


    '-------------------------------------------------------------------------------
    '   画像ファイル設定
    '
    '   引数    ：In    String    必須        イメージファイル名
    '               In    Boolean   必須        背景透過に
    '   備考    ：  どの状態でも同じイメージを表示
    '-------------------------------------------------------------------------------
    Public Sub SetImageFiles(ByVal imageFileName As String, ByVal isTransparent As Boolean)

        ' All four states share one file, so the button never changes its look.
        Call SetImageFiles(imageFileName, imageFileName, imageFileName, imageFileName, isTransparent)

    End Sub

    '-------------------------------------------------------------------------------
    '   画像ファイル設定
    '
    '   引数    ：In    String    必須        オフイメージファイル名
    '               In    String    必須        オンイメージファイル名
    '               In    Boolean   必須        背景透過に
    '   備考    ：  オンイメージはマウスホバー時と押下時に表示
    '-------------------------------------------------------------------------------
    Public Sub SetImageFiles(ByVal offImageFileName As String, ByVal onImageFileName As String, ByVal isTransparent As Boolean)

        ' The on image serves pressing, hovering and both together, so hovering already looks
        ' pressed.
        Call SetImageFiles(offImageFileName, onImageFileName, onImageFileName, onImageFileName, isTransparent)

    End Sub

    '-------------------------------------------------------------------------------
    '   画像ファイル設定
    '
    '   引数    ：In    String    必須        オフイメージファイル名
    '               In    String    必須        オンイメージファイル名（押下時）
    '               In    String    必須        マウスホバー時オフイメージファイル名
    '               In    String    必須        マウスホバー時オンイメージファイル名
    '               In    Boolean   必須        背景透過に
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Public Sub SetImageFiles(ByVal offImageFileName As String, ByVal onImageFileName As String, _
                             ByVal hoverOffImageFileName As String, _
                             ByVal hoverOnImageFileName As String, _
                             ByVal isTransparent As Boolean)

        _imgOff = clsCommon.GetImageFromFile(offImageFileName)
        _imgOn = clsCommon.GetImageFromFile(onImageFileName)
        _imgHoverOff = clsCommon.GetImageFromFile(hoverOffImageFileName)
        _imgHoverOn = clsCommon.GetImageFromFile(hoverOnImageFileName)

        ' False leaves BackColor as it is rather than restoring a colour.
        If isTransparent Then
            BackColor = Color.Transparent
        End If

        ' The redraw uses the current flags, so images changed while the button is hovered or
        ' pressed appear at once.
        Call _RefreshImg()

    End Sub


    '-------------------------------------------------------------------------------
    '   マウスの状態によりイメージを切り替え
    '
    '   引数    ：
    '   備考    ：  読み込めなかったイメージの状態では前の表示のまま
    '-------------------------------------------------------------------------------
    Private Sub _RefreshImg()

        Dim img As Image
        ' Pressed and hovered gives the hover-on image, pressed alone gives the on image, hovered
        ' alone gives the hover-off image, and neither gives the off image.
        If _isDown Then
            img = If(_isHover, _imgHoverOn, _imgOn)
        Else
            img = If(_isHover, _imgHoverOff, _imgOff)
        End If
        If Not IsNothing(img) Then
            pnlButton.BackgroundImage = img
        End If

    End Sub


    '-------------------------------------------------------------------------------
    '   マウス操作
    '   イメージを切り替えて、コントロール自身のイベントとして返す
    '-------------------------------------------------------------------------------
    Private Sub pnlButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.MouseEnter
        _isHover = True
        Call _RefreshImg()
        MyBase.OnMouseEnter(e)
    End Sub

    Private Sub pnlButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.MouseLeave
        _isHover = False
        ' Leaving also ends pressing. Dragging off therefore shows the off image, and coming back
        ' in with the mouse button still held shows hover-off.
        _isDown = False
        Call _RefreshImg()
        MyBase.OnMouseLeave(e)
    End Sub

    Private Sub pnlButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.MouseHover
        MyBase.OnMouseHover(e)
    End Sub

    Private Sub pnlButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlButton.MouseDown
        _isDown = True
        Call _RefreshImg()
        ' The flag is set and the image redrawn before the event is passed on, so handlers run
        ' with the pressed look already drawn.
        MyBase.OnMouseDown(e)
    End Sub

    Private Sub pnlButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlButton.MouseUp
        _isDown = False
        Call _RefreshImg()
        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>クリック処理
    ''' イメージのクリックをこのボタンのクリックとして返す（sender はこのボタン）
    ''' </summary>
    Private Sub pnlButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.Click
        MyBase.OnClick(e)
    End Sub

End Class
