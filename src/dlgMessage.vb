' Modal message dialog that rebuilds its footer buttons on every call and returns the DialogResult
' of the button pressed. Both ShowDialog overloads create buttons through _GetNewButton, dispose
' of the previous footer controls, and pass the message and icon to _ShowDialog. _ShowDialog logs
' the message, sets the label text and icon, centres the buttons, and shows the form modally.
' Setting the label text fires lblMessage_TextChanged, which rebuilds the displayed message as a
' WPF TextBlock inside ElementHost1.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Documents


''' <summary>
''' メッセージダイアログ
''' </summary>
Public Class dlgMessage

    ''' <summary>ログ</summary>
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LD01")

    ''' <summary>
    ''' ロード処理
    ''' </summary>
    Private Sub dlgStop_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = clsMos.AppConstName
        ' The picture box is resized only if it already holds an image at load time. It takes the
        ' size GetAdjustSize returns for that image, and the image is stretched to fill it.
        If picIcon.Image IsNot Nothing Then
            Dim ajustSize As New clsCommon.AdjustCtrl(Of PictureBox)
            Dim adjustSizeKekka As System.Drawing.Size = ajustSize.GetAdjustSize(picIcon.Image.Size)
            picIcon.SizeMode = PictureBoxSizeMode.StretchImage
            picIcon.Size = adjustSizeKekka
        End If
    End Sub

    ''' <summary>
    ''' メッセージボックスを指定のテキストと指定のボタンで表示するメソッド。。閉じる走行返却する。
    ''' </summary>
    ''' <param name="text">表示するテキスト</param>
    ''' <param name="buttonText">表示するボタンのテキスト</param>
    Public Overloads Function ShowDialog(ByVal text As String, ByVal buttonText As String, ByVal icon As Windows.Forms.MessageBoxIcon) As DialogResult
        ' A single button whose DialogResult is OK, so pressing it returns OK whatever caption it
        ' shows.
        Dim btns(0) As System.Windows.Forms.Button
        btns(0) = _GetNewButton(buttonText, DialogResult.OK)
        ' Disposing a control removes it from its parent's collection, so index 0 is always the
        ' next remaining control. The loop ends when the footer is empty, which keeps buttons from
        ' an earlier call out of the new set.
        Do While pnlFooter.Controls.Count > 0
            pnlFooter.Controls(0).Dispose()
        Loop
        ' The order in the array becomes the left-to-right order that pnlFooter_SizeChanged lays
        ' out.
        pnlFooter.Controls.AddRange(btns)
        Return _ShowDialog(text, icon)
    End Function

    ''' <summary>
    ''' メッセージボックスを指定のテキストと指定のボタンで表示するメソッド。。閉じる走行返却する。
    ''' </summary>
    ''' <param name="text">表示するテキスト</param>
    ''' <param name="buttons">表示するボタンの組み合わせ</param>
    ''' <returns>押されたボタン</returns>
    Public Overloads Function ShowDialog(ByVal text As String, ByVal buttons As Windows.Forms.MessageBoxButtons, ByVal icon As Windows.Forms.MessageBoxIcon) As DialogResult
        Dim btns() As System.Windows.Forms.Button
        ' Captions carry & mnemonics so an Alt+letter press works. OK and any value not listed
        ' fall to Case Else and get a single OK button.
        Select Case buttons
            Case MessageBoxButtons.AbortRetryIgnore
                ReDim btns(2)
                btns(0) = _GetNewButton("中止(&A)", DialogResult.Abort)
                btns(1) = _GetNewButton("再試行(&R)", DialogResult.Retry)
                btns(2) = _GetNewButton("無視(&I)", DialogResult.Ignore)
                ' DisableCloseButton is called only for AbortRetryIgnore and YesNo, the two sets
                ' that have no Cancel button.
                clsCommon.DisableCloseButton(Me.Handle)
            Case MessageBoxButtons.OKCancel
                ReDim btns(1)
                btns(0) = _GetNewButton("OK", DialogResult.OK)
                btns(1) = _GetNewButton("キャンセル", DialogResult.Cancel)
            Case MessageBoxButtons.RetryCancel
                ReDim btns(1)
                btns(0) = _GetNewButton("再試行(&R)", DialogResult.Retry)
                btns(1) = _GetNewButton("キャンセル", DialogResult.Cancel)
            Case MessageBoxButtons.YesNo
                ReDim btns(1)
                btns(0) = _GetNewButton("はい(&Y)", DialogResult.Yes)
                btns(1) = _GetNewButton("いいえ(&N)", DialogResult.No)
                clsCommon.DisableCloseButton(Me.Handle)
            Case MessageBoxButtons.YesNoCancel
                ReDim btns(2)
                btns(0) = _GetNewButton("はい(&Y)", DialogResult.Yes)
                btns(1) = _GetNewButton("いいえ(&N)", DialogResult.No)
                btns(2) = _GetNewButton("キャンセル", DialogResult.Cancel)
            Case Else
                ReDim btns(0)
                btns(0) = _GetNewButton("OK", DialogResult.OK)
        End Select
        Do While pnlFooter.Controls.Count > 0
            pnlFooter.Controls(0).Dispose()
        Loop
        pnlFooter.Controls.AddRange(btns)
        Return _ShowDialog(text, icon)
    End Function

    ''' <summary>
    ''' 非公開ダイアログ表示
    ''' </summary>
    Private Function _ShowDialog(ByVal text As String, ByVal icon As MessageBoxIcon) As DialogResult
        ' Line breaks are flattened to spaces so each message takes one log line. The button that
        ' closed the dialog is logged after it returns.
        logger.Info("msg:" + text.Replace(vbCrLf, " "))
        lblMessage.Text = text
        ' The old image is disposed only after a new one is assigned, so the picture box never
        ' points at a disposed bitmap. Each call creates a fresh bitmap from the system icon.
        Dim oldImage As System.Drawing.Image = picIcon.Image
        Select Case icon
            Case MessageBoxIcon.Information  ''Asterisk
                picIcon.Image = SystemIcons.Asterisk.ToBitmap()
            Case MessageBoxIcon.Error  ''Hand
                picIcon.Image = SystemIcons.Error.ToBitmap()
            Case MessageBoxIcon.Warning    ''Exclamation
                picIcon.Image = SystemIcons.Exclamation.ToBitmap()
            Case MessageBoxIcon.Question
                picIcon.Image = SystemIcons.Question.ToBitmap()
            Case Else
                picIcon.Image = Nothing
        End Select
        If oldImage IsNot Nothing Then oldImage.Dispose()
        ' Called directly because the footer size may not change between calls, yet newly added
        ' buttons still need positioning.
        pnlFooter_SizeChanged(pnlFooter, Nothing)
        ' TopMost is true only while the dialog is shown modally.
        Me.TopMost = True

        ' Blocks until a button with a DialogResult is pressed or the form is closed. A closed
        ' modal form is hidden rather than disposed, so the same instance can be shown again.
        Dim kekka As DialogResult = MyBase.ShowDialog()
        logger.Info("btn:" + kekka.ToString)
        Me.TopMost = False

        Return kekka

    End Function

    ''' <summary>
    ''' フッター表示用のボタン
    ''' </summary>
    Private Shared Function _GetNewButton(ByVal text As String, ByVal dialogResult As DialogResult) As System.Windows.Forms.Button
        ' Each button is 86x30 with 10-pixel margins. The margins set the gaps and the top offset
        ' computed in pnlFooter_SizeChanged.
        Dim result As New System.Windows.Forms.Button
        result.Text = text
        result.DialogResult = dialogResult
        result.Width = 86
        result.Height = 30
        result.Margin = New Padding(10, 10, 10, 10)
        Return result
    End Function

    ''' <summary>
    ''' フッターのサイズ変更
    ''' </summary>
    Private Sub pnlFooter_SizeChanged(sender As Object, e As EventArgs) Handles pnlFooter.SizeChanged

        ' 表示するボタンの幅を調べている
        Dim allWidth As Integer = 0
        ' The total width is all button widths plus, between each pair of neighbours, the larger
        ' of the right and left margins, so the margins collapse instead of adding. For three
        ' 86-pixel buttons with 10-pixel margins, this gives 86*3 + 10*2 = 278.
        For index As Integer = 0 To pnlFooter.Controls.Count - 1
            allWidth += pnlFooter.Controls(index).Width
            If index < pnlFooter.Controls.Count - 1 Then
                If pnlFooter.Controls(index).Margin.Right > pnlFooter.Controls(index + 1).Margin.Left Then
                    ' 右マージンが大きいとき
                    allWidth += pnlFooter.Controls(index).Margin.Right
                Else
                    ' 左マージンが大きいとき
                    allWidth += pnlFooter.Controls(index + 1).Margin.Left
                End If
            End If
        Next
        ' The start position centres the group, so a 400-pixel panel gives (400 - 278) / 2 = 61.
        ' When the buttons are wider than the panel, the value is negative and they overflow both
        ' edges equally.
        Dim nextLeft As Integer = CInt((pnlFooter.Width - allWidth) / 2)
        For index As Integer = 0 To pnlFooter.Controls.Count - 1
            pnlFooter.Controls(index).Left = nextLeft
            ' Each button sits its own top margin below the panel's top edge, 10 pixels for
            ' buttons from _GetNewButton.
            pnlFooter.Controls(index).Top = pnlFooter.Controls(index).Margin.Top
            nextLeft += pnlFooter.Controls(index).Width
            If index < pnlFooter.Controls.Count - 1 Then
                If pnlFooter.Controls(index).Margin.Right > pnlFooter.Controls(index + 1).Margin.Left Then
                    ' 右マージンが大きいとき
                    nextLeft += pnlFooter.Controls(index).Margin.Right
                Else
                    ' 左マージンが大きいとき
                    nextLeft += pnlFooter.Controls(index + 1).Margin.Left
                End If
            End If
        Next
    End Sub

#Region "WPF Test"

    'https://msdn.microsoft.com/en-us/library/dd408612(v=vs.110).aspx

    Private Sub lblMessage_TextChanged(sender As Object, e As EventArgs) Handles lblMessage.TextChanged
        Dim tetsuPyaText As String = ""

        ' Existing tabs are stripped first so that the only tabs left mark line breaks. Each
        ' two-character CR-LF becomes one tab, which the loop below turns back into a CR-LF Run.
        tetsuPyaText = lblMessage.Text.Replace(vbTab, "").Replace(vbCrLf, vbTab)
        Dim bdr As New Border
        Dim tb As TextBlock = createTextBlock()
        ' Every character becomes its own Run, added in order.
        For i As Integer = 0 To tetsuPyaText.Length - 1
            Dim word As String = tetsuPyaText.Substring(i, 1)
            If word = vbTab Then
                tb.Inlines.Add(New Run(vbCrLf))
            Else
                tb.Inlines.Add(New Run(word))
            End If
        Next
        bdr.BorderThickness = New Thickness(0)
        bdr.Child = tb
        ' Replacing the host's child discards the previous TextBlock, so the WPF view always
        ' matches the current label text.
        ElementHost1.Child = bdr
    End Sub

    ''' <summary>
    ''' Builds black, wrapping, left-aligned text with a fixed 15-unit line height, whatever the
    ''' font size. The text is vertically centred in its host and shows a forced arrow cursor.
    ''' </summary>
    Private Function createTextBlock() As Controls.TextBlock
        Dim textblock = New TextBlock()
        ' Foreground
        textblock.Foreground = New SolidColorBrush(Colors.Black)
        textblock.Cursor = System.Windows.Input.Cursors.Arrow
        textblock.ForceCursor = True
        textblock.TextWrapping = TextWrapping.Wrap
        textblock.LineHeight = 15

        ' テキストのスタイル
        textblock.TextAlignment = TextAlignment.Left
        textblock.VerticalAlignment = VerticalAlignment.Center
        textblock.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
        textblock.UseLayoutRounding = False

        ' インプロパティ
        textblock.SetValue(TextOptions.TextRenderingModeProperty, TextRenderingMode.ClearType)
        textblock.SetValue(TextOptions.TextFormattingModeProperty, TextFormattingMode.Display)
        Return textblock
    End Function

    ''' <summary>
    ''' Returns the TextBlock passed directly or held as a ScrollViewer's content. It returns
    ''' Nothing for anything else, including a ScrollViewer with other content.
    ''' </summary>
    Private Function getTextBlock(obj As Object) As TextBlock
        If TypeOf obj Is ScrollViewer Then
            Dim sv As ScrollViewer = DirectCast(obj, ScrollViewer)
            If TypeOf sv.Content Is TextBlock Then
                Return DirectCast(sv.Content, TextBlock)
            End If
        ElseIf TypeOf obj Is TextBlock Then
            Return DirectCast(obj, TextBlock)
        End If
        Return Nothing
    End Function

#End Region

End Class
