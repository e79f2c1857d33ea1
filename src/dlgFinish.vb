''' <summary>
''' A modal finish prompt that returns which of three choices the user clicked. ShowDialog fills the
''' footer with freshly built buttons, then _ShowDialog sets the message, lays out the footer, keeps
''' the form on top, adjusts fonts and shows it. Clicking a button closes the form with that
''' button's DialogResult, which is returned to the caller. The footer layout also reruns whenever
''' the panel resizes.
''' </summary>
Public Class dlgFinish

    Private Sub dlgFinish_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Text = clsMos.AppConstName

        ' クローズボタンを無効にする
        clsCommon.DisableCloseButton(Me.Handle)

        picIcon.Image = SystemIcons.Information.ToBitmap()

        ' アイコンサイズ調整
        Dim adjust As New clsCommon.AdjustCtrl(Of PictureBox)
        Dim iconsize As Size = adjust.GetAdjustSize(picIcon.Image.Size)
        ' StretchImage makes the bitmap fill whatever size GetAdjustSize returns.
        picIcon.SizeMode = PictureBoxSizeMode.StretchImage
        picIcon.Size = iconsize

    End Sub

    ''' <summary>
    ''' Swaps the designer buttons for new ones, so callers get Yes (score and finish), No (finish
    ''' without scoring) or Cancel.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal text As String, ByVal icon As MessageBoxIcon) As DialogResult

        Dim btns(2) As Button
        btns(0) = _GetNewButton("採点して終了", DialogResult.Yes)
        btns(1) = _GetNewButton("採点せずに終了", DialogResult.No)
        btns(2) = _GetNewButton("キャンセル", DialogResult.Cancel)

        ' クローズボタンを無効にする
        clsCommon.DisableCloseButton(Me.Handle)

        ' コントロールのクリア
        pnlFooter.Controls.Clear()

        ' ボタンの再設置
        pnlFooter.Controls.AddRange(btns)

        ' The footer must be refilled before this call so the layout step inside centres the new
        ' buttons.
        Return _ShowDialog(text, icon)

    End Function

    Private Function _ShowDialog(ByVal text As String, ByVal icon As MessageBoxIcon) As DialogResult

        ' The size handler is called by hand because replacing the buttons may leave the panel
        ' size unchanged, in which case SizeChanged would not fire.
        lblName.Text = text
        ' ボタン配置の変更
        pnlFooter_SizeChanged(pnlFooter, Nothing)

        TopMost = True

        ' フォント設定
        Call clsCommon.AdjustFont(Me, Nothing)

        ' This blocks until a button with a DialogResult closes the form.
        Return MyBase.ShowDialog()

    End Function

    Private Shared Function _GetNewButton(ByVal text As String, ByVal dialogResult As DialogResult) As Button

        Dim tmp As New Button()

        tmp.Text = text
        tmp.DialogResult = dialogResult
        ' Every button is 96 by 30 with 10-pixel margins, so neighbours sit 10 pixels apart.
        tmp.Width = 96
        tmp.Height = 30
        tmp.Margin = New Padding(10, 10, 10, 10)

        Return tmp

    End Function

    ''' <summary>
    ''' Centres the buttons in a row. The gap between two neighbours is the larger of the left one's
    ''' right margin and the right one's left margin.
    ''' </summary>
    Private Sub pnlFooter_SizeChanged(sender As Object, e As EventArgs) Handles pnlFooter.SizeChanged

        Dim tmp As Integer = 0
        Dim cnt As Integer = pnlFooter.Controls.Count - 1
        Dim i As Integer

        ' With three such buttons, tmp = 96*3 + 10*2 = 308. In a 400-pixel panel this gives starts
        ' of 46, 152 and 258. An empty panel makes cnt -1, so neither loop runs.
        For i = 0 To cnt

            ' ボタン幅の加算
            tmp += pnlFooter.Controls(i).Width

            ' ボタンの隙間の加算
            If cnt > i Then
                If pnlFooter.Controls(i).Margin.Right > pnlFooter.Controls(i + 1).Margin.Left Then
                    tmp += pnlFooter.Controls(i).Margin.Right
                Else
                    tmp += pnlFooter.Controls(i + 1).Margin.Left
                End If
            End If

        Next

        ' 開始位置を取得
        Dim pos As Integer = CInt((pnlFooter.Width - tmp) / 2)

        ' 隙間を含めた開始位置
        For i = 0 To cnt

            pnlFooter.Controls(i).Left = pos
            pnlFooter.Controls(i).Top = pnlFooter.Controls(i).Margin.Top
            pos += pnlFooter.Controls(i).Width
            If cnt > i Then
                If pnlFooter.Controls(i).Margin.Right > pnlFooter.Controls(i + 1).Margin.Left Then
                    pos += pnlFooter.Controls(i).Margin.Right
                Else
                    pos += pnlFooter.Controls(i + 1).Margin.Left
                End If
            End If

        Next

    End Sub

End Class
