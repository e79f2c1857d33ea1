''' <summary>
''' A user control that works as an image-based toggle: the checked state chooses whether the off or
''' on image is the background of the inner panel, and each state can also have a hover image. Every
''' SetImageFiles overload calls the five-argument version, which loads the images, optionally makes
''' the background transparent and resizes the control to the off image. On the inner panel, mouse
''' enter shows the hover image for the current state and mouse leave restores the plain one. Mouse
''' up flips Checked, which raises CheckedChanged, and then shows the hover image of the new state,
''' since the cursor is still over the panel. Mouse enter and leave on both the panel and the
''' control are re-raised as MouseEnterEvent and MouseLeaveEvent, and the sender tells the two
''' sources apart.
''' </summary>
Public Class ucPictureCheckboxPanel

    Private _imgOff As Image = Nothing                          'オフイメージ
    Private _imgOn As Image = Nothing                           'オンイメージ
    Private _imgHoverOff As Image = Nothing                     'マウスホバー時オフイメージ
    Private _imgHoverOn As Image = Nothing                      'マウスホバー時オンイメージ

    ''' <summary>
    ''' Assigning this field directly changes the state without the image refresh and the
    ''' CheckedChanged event that the Checked setter performs.
    ''' </summary>
    Public _checked As Boolean = False                          'オンオフ状態

    ''' <summary>
    ''' Handlers receive only the sender, with no event arguments, so they read Checked from it.
    ''' </summary>
    Public Delegate Sub CheckedChangedHandler(ByVal sender As Object)
    Public Event CheckedChanged As CheckedChangedHandler 'イベントの宣言

    Public Event MouseEnterEvent As EventHandler
    Public Event MouseLeaveEvent As EventHandler


    '-------------------------------------------------------------------------------
    '   オンオフ状態プロパティ
    '
    '   引数    ：In    Boolean   省略可能  チェック設定
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Public Property Checked As Boolean
        Get
            Return _checked
        End Get
        Set(value As Boolean)
            _checked = value        'オンオフ状態
            Call _RefreshImg()'イメージ表示を反転
            ' The setter does not compare old and new values, so CheckedChanged is raised on every
            ' assignment, including one that sets the current value again.
            RaiseEvent CheckedChanged(Me)
        End Set
    End Property


    '-------------------------------------------------------------------------------
    '   画像ファイル設定
    '
    '   引数    ：In    String    必須        オフイメージファイル名
    '               In    String    必須        オンイメージファイル名
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Public Sub SetImageFiles(ByRef offImageFileName As String, ByRef onImageFileName As String)

        ' Passing Nothing for both hover names leaves the control with no hover images and does
        ' not change the background color.
        Call SetImageFiles(offImageFileName, onImageFileName, Nothing, Nothing, False)

    End Sub

    '-------------------------------------------------------------------------------
    '   画像ファイル設定
    '
    '   引数    ：In    String    必須        オフイメージファイル名
    '               In    String    必須        オンイメージファイル名
    '       In  Boolean   任意      透過
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Public Sub SetImageFiles(ByRef offImageFileName As String, ByRef onImageFileName As String, ByVal isTransparent As Boolean)

        Call SetImageFiles(offImageFileName, onImageFileName, Nothing, Nothing, isTransparent)

    End Sub

    '-------------------------------------------------------------------------------
    '   画像ファイル設定
    '
    '   引数    ：In    String    必須        オフイメージファイル名
    '               In    String    必須        オンイメージファイル名
    '               In    String    必須        マウスホバー時オフイメージファイル
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Public Sub SetImageFiles(ByRef offImageFileName As String, ByRef onImageFileName As String, _
                             ByRef hoverImageFileName As String)

        ' The one hover file is loaded for both states, so hovering shows the same picture whether
        ' the control is checked or not.
        Call SetImageFiles(offImageFileName, onImageFileName, hoverImageFileName, hoverImageFileName, False)

    End Sub

    '-------------------------------------------------------------------------------
    '   画像ファイル設定
    '
    '   引数    ：In    String    必須        オフイメージファイル名
    '               In    String    必須        オンイメージファイル名
    '               In    String    必須        マウスホバー時オフイメージファイル
    '               In    String    必須        マウスホバー時オンイメージファイル
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Public Sub SetImageFiles(ByRef offImageFileName As String, ByRef onImageFileName As String, _
                             ByRef hoverOffImageFileName As String, _
                             ByRef hoverOnImageFileName As String)

        Call SetImageFiles(offImageFileName, onImageFileName, hoverOffImageFileName, hoverOnImageFileName, False)

    End Sub

    '-------------------------------------------------------------------------------
    '   画像ファイル設定
    '
    '   引数    ：In    String    必須        オフイメージファイル名
    '               In    String    必須        オンイメージファイル名
    '               In    String    必須        マウスホバー時オフイメージファイル
    '               In    String    必須        マウスホバー時オンイメージファイル
    '               In    Boolean   任意        背景透過に
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Public Sub SetImageFiles(ByRef offImageFileName As String, ByRef onImageFileName As String, _
                             ByRef hoverOffImageFileName As String, _
                             ByRef hoverOnImageFileName As String, _
                             ByVal isTransparent As Boolean)

        ' If any load throws, the catch clears only the off and on images and sets a white
        ' background, so the hover fields keep whatever they held before the failure.
        Try
            _imgOff = clsCommon.GetImageFromFile(offImageFileName)
            _imgOn = clsCommon.GetImageFromFile(onImageFileName)

            ' A Nothing name means no hover image for that state, and the mouse-enter handler then
            ' leaves the current picture in place.
            If IsNothing(hoverOffImageFileName) Then
                _imgHoverOff = Nothing
            Else
                _imgHoverOff = clsCommon.GetImageFromFile(hoverOffImageFileName)
            End If

            If IsNothing(hoverOnImageFileName) Then
                _imgHoverOn = Nothing
            Else
                _imgHoverOn = clsCommon.GetImageFromFile(hoverOnImageFileName)
            End If

            ' Only True changes the background, so passing False keeps a transparent color set by
            ' an earlier call.
            If isTransparent Then
                BackColor = Color.Transparent
            End If

            Call _RefreshImg()

        Catch ex As Exception
            _imgOff = Nothing
            _imgOn = Nothing
            BackColor = Color.White
        End Try

        ' The control takes the size of the off image, so a 32×24 off image gives a 32×24 control.
        ' The off image is assigned first, and _RefreshImg then replaces it with the on image if
        ' the control is checked.
        If Not IsNothing(_imgOff) Then
            Me.Width = _imgOff.Width
            Me.Height = _imgOff.Height
            pnlButton.BackgroundImage = _imgOff
            Call _RefreshImg()
        End If

    End Sub


    '-------------------------------------------------------------------------------
    '   オンオフ状態によりイメージを反転
    '
    '   引数    ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Private Sub _RefreshImg()

        ' When the image for the current state is Nothing, the panel keeps its previous background
        ' instead of being cleared.
        If Checked Then
            If Not IsNothing(_imgOn) Then
                pnlButton.BackgroundImage = _imgOn
            End If
        Else
            If Not IsNothing(_imgOff) Then
                pnlButton.BackgroundImage = _imgOff
            End If
        End If

    End Sub


    '-------------------------------------------------------------------------------
    '   マウスカーソル移動（マウスが入った場合）
    '   ボタンの上にマウス移動した場合にドロップシャドウつきアイコン表示に切り替え
    '
    '   引数    ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Private Sub pnlButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.MouseEnter

        ' A disabled control keeps its normal picture on hover, but MouseEnterEvent is still
        ' raised below.
        If Enabled Then
            If Checked Then
                If Not IsNothing(_imgHoverOn) Then
                    pnlButton.BackgroundImage = _imgHoverOn
                End If
            Else
                If Not IsNothing(_imgHoverOff) Then
                    pnlButton.BackgroundImage = _imgHoverOff
                End If
            End If
        End If
        ' The sender here is the inner panel. The control's own MouseEnter handler raises the same
        ' event with the control as sender.
        RaiseEvent MouseEnterEvent(sender, e)

    End Sub

    '-------------------------------------------------------------------------------
    '   マウスカーソル移動（マウスが出た場合）
    '   ボタンの上にマウス移動した場合にドロップシャドウをはずす
    '
    '   引数    ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Private Sub pnlButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.MouseLeave

        ' The normal picture is restored when at least one hover image is loaded.
        If Not Enabled Then
        ElseIf IsNothing(_imgHoverOn) AndAlso IsNothing(_imgHoverOff) Then
        Else
            ' The plain image is restored only when at least one hover image exists, because
            ' otherwise the picture never changed on enter.
            Call _RefreshImg() 'マウスカーソル移動（マウスが入った場合）処理を無効に
        End If
        ' OnMouseLeave raises the control's own MouseLeave, whose handler also raises
        ' MouseLeaveEvent, so one leave from the panel produces MouseLeaveEvent twice: first with
        ' the control as sender, then with the panel.
        MyBase.OnMouseLeave(e)
        RaiseEvent MouseLeaveEvent(sender, e)

    End Sub

    '-------------------------------------------------------------------------------
    '   クリック処理（ボタンアップ状態）
    '
    '   引数    ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Private Sub pnlButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlButton.MouseUp

        '   Check 属性を反転
        Checked = Not Checked
        ' The Checked setter has already shown the plain image of the new state. This replaces it
        ' with the hover image and falls back to the plain image when there is no hover image.
        If Checked Then
            '   Check の場合は Hover用のチェックイメージあればそれを表示
            If Not IsNothing(_imgHoverOn) Then
                pnlButton.BackgroundImage = _imgHoverOn
            ElseIf Not IsNothing(_imgOn) Then
                pnlButton.BackgroundImage = _imgOn
            End If
        Else
            '   Check でない場合は Hover用のチェックはずれイメージあればそれを表示
            If Not IsNothing(_imgHoverOff) Then
                pnlButton.BackgroundImage = _imgHoverOff
            ElseIf Not IsNothing(_imgOff) Then
                pnlButton.BackgroundImage = _imgOff
            End If
        End If
        ' Raises the control's MouseUp, so code attached to the control sees releases on the inner
        ' panel.
        MyBase.OnMouseUp(e)

    End Sub

    '-------------------------------------------------------------------------------
    '   マウスホバー時
    '
    '   引数    ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Private Sub pnlButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.MouseHover

        ' Forwards the panel's hover to the control's MouseHover event.
        MyBase.OnMouseHover(e)

    End Sub

    Private Sub ucPictureCheckboxPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        ' The sender is the control itself, whereas pnlButton_MouseEnter passes the inner panel.
        RaiseEvent MouseEnterEvent(sender, e)
    End Sub

    Private Sub ucPictureCheckboxPanel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        RaiseEvent MouseLeaveEvent(sender, e)
    End Sub
End Class
