''' <summary>
''' A tab-like user control that shows a label, two marker controls and a one-pixel border built
''' from four panels. init must be called before use: it sets the height from the screen DPI, hides
''' both markers, stores the Active and Overview flags, loads the images and adds the border panels,
''' sized to the width and height at that moment. Afterward, the marker toggles and changeColor
''' adjust the appearance. Clicks and mouse enter or leave on the control and its child controls are
''' re-raised as the control's own events, with the child that fired them as sender.
''' </summary>
Public Class ucPictureTabPanel

    Private _imgOff As Image = Nothing                                'オフイメージ
    Private _imgOn As Image = Nothing                                 'オンイメージ
    Private _isOn As Boolean = False                                  'オン状態

    ''' <summary>
    ''' These public flags are set from init's arguments.
    ''' </summary>
    Public Active As Boolean = False
    Public Overview As Boolean = False

    ''' <summary>
    ''' The border panels are created with the control but appear only after init adds them.
    ''' </summary>
    Public pnlButtom As New Panel
    Public pnlTop As New Panel
    Public pnlLeft As New Panel
    Public pnlRight As New Panel

    Public Event ucPictureTabPanel_Click As EventHandler            'イベントの宣言
    Public Event ucPictureTabPanel_MouseEnter As EventHandler        'イベントの宣言
    Public Event ucPictureTabPanel_MouseLeave As EventHandler        'イベントの宣言

    '-------------------------------------------------------------------------------
    '   初期処理
    '
    '   引数    ：In    String      必須                ラベル（テーブル枠名　"table0"など）
    '           In    String      必須                押下時オフイメージファイル名
    '               In    String      必須                押下時オンイメージファイル名
    '           In    Boolean     必須                　現在選択されているタブイメージかどうか
    '           In    Boolean     必須                　タスクページにカーソルが合っているかどうか
    '   戻り値  ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Public Sub init(ByRef labelText As String, ByRef offImageFileName As String, ByRef onImageFileName As String, _
                    ByRef isActive As Boolean, ByRef isOverview As Boolean)
        ' The negative top padding moves the content up one pixel.
        Saiten.Padding = New Padding(0, -1, 0, 0)
        ' The height is 16 pixels at 96 DPI and scales with the DPI, so at 120 DPI it becomes 120
        ' / 96 × 16 = 20.
        Me.Height = CType(clsCommon.GetDpi.x / 96 * 16, Int32)

        Label.Text = labelText

        mark.Visible = False
        finmark.Visible = False

        Me.Active = isActive
        Me.Overview = isOverview

        setImage(offImageFileName, onImageFileName)

        ' An active tab keeps the colors it already has; only an inactive tab is set to black on
        ' white.
        If Not isActive Then
            Me.BackColor = Color.White
            Me.ForeColor = Color.Black
        End If

        '選択時のまきつけ
        pnlTop.Size = New Size(Me.Width, 1)
        pnlTop.BackColor = Color.DarkOrange
        pnlTop.Location = New Point(0, 0)
        Me.Controls.Add(pnlTop)
        pnlLeft.Size = New Size(1, Me.Height)
        pnlLeft.BackColor = Color.DarkOrange
        pnlLeft.Location = New Point(0, 0)
        Me.Controls.Add(pnlLeft)
        pnlRight.Size = New Size(1, Me.Height)
        pnlRight.BackColor = Color.DarkOrange
        ' The right and bottom edges sit one pixel inside the current size, so an 80×20 control
        ' gets its right edge at x = 79 and its bottom edge at y = 19. The border does not follow
        ' later resizes.
        pnlRight.Location = New Point(Me.Width - 1, 0)
        Me.Controls.Add(pnlRight)
        pnlButtom.Size = New Size(Me.Width, 1)
        pnlButtom.BackColor = Color.DarkOrange
        pnlButtom.Location = New Point(0, Me.Height - 1)
        Me.Controls.Add(pnlButtom)

        ' The marker colors are set here after the visibility and border setup.
        mark.BackColor = Color.FromArgb(39, 162, 93)
        finmark.BackColor = Color.FromArgb(68, 68, 68)

    End Sub


    '各画像の設定
    Public Sub setImage(ByRef offImageFileName As String, ByRef onImageFileName As String)
        ' Both images are replaced on every call.
        _imgOff = clsCommon.GetImageFromFile(offImageFileName)
        _imgOn = clsCommon.GetImageFromFile(onImageFileName)
    End Sub


    '印表示の反転
    Public Sub changeMaker()
        ' Each call flips the marker's visibility, so two calls restore the original state.
        If mark.Visible = False Then
            mark.Visible = True
        Else
            mark.Visible = False
        End If
    End Sub

    '印を消す
    Public Sub offMaker()
        ' Only mark is hidden, and finmark is unaffected.
        mark.Visible = False
    End Sub

    '終了印表示の反転
    Public Sub changeFinMaker()
        If finmark.Visible = False Then
            finmark.Visible = True
        Else
            finmark.Visible = False
        End If
    End Sub

    '印を消す
    Public Sub offFinMarker()
        finmark.Visible = False
    End Sub

    '選択時のカラー変更
    Public Sub changeColor()
        ' Only a back color equal to this gray turns the border dark gray. Any other back color,
        ' white included, gives the orange border.
        If Me.BackColor = Color.FromArgb(204, 204, 204) Then
            pnlButtom.BackColor = Color.FromArgb(102, 102, 102)
            pnlTop.BackColor = Color.FromArgb(102, 102, 102)
            pnlRight.BackColor = Color.FromArgb(102, 102, 102)
            pnlLeft.BackColor = Color.FromArgb(102, 102, 102)
        Else
            pnlButtom.BackColor = Color.DarkOrange
            pnlTop.BackColor = Color.DarkOrange
            pnlRight.BackColor = Color.DarkOrange
            pnlLeft.BackColor = Color.DarkOrange
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '   マウスクリック
    '
    '   引数    ：
    '   戻り値  ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Private Sub Panel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click, Label.Click,
        mark.Click, finmark.Click, Saiten.Click
        ' Saiten reports clicks, but it is not wired for mouse enter or leave below.
        RaiseEvent ucPictureTabPanel_Click(sender, e)
    End Sub

    '-------------------------------------------------------------------------------
    '   マウスカーソル移動（マウスが入った場合）
    '
    '   引数    ：
    '   戻り値  ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Private Sub Panel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter, _
        Label.MouseEnter, mark.MouseEnter, finmark.MouseEnter

        ' The sender is whichever of the control, label or markers the cursor entered.
        RaiseEvent ucPictureTabPanel_MouseEnter(sender, e)

    End Sub

    '-------------------------------------------------------------------------------
    '   マウスカーソル移動（マウスが出た場合）
    '
    '   引数    ：
    '   戻り値  ：
    '   備考    ：  
    '-------------------------------------------------------------------------------
    Private Sub Panel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave, _
        Label.MouseLeave, mark.MouseLeave, finmark.MouseLeave

        ' Moving between the control and its children raises a leave from one and an enter on the
        ' other.
        RaiseEvent ucPictureTabPanel_MouseLeave(sender, e)


    End Sub


End Class
