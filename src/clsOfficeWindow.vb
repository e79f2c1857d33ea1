Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' 学習に使う Office アプリケーションのウィンドウ操作の基底クラス。
''' 起動と終了、その前後のプロパティ退避と復元、ウィンドウの検索・配置・有効化を受け持つ。
''' </summary>
Public MustInherit Class clsOfficeWindow

    ''' <summary>
    ''' 学習中に開かれると困る別アプリケーションのウィンドウ（clsMos.SubWindowHandleList の 1 行）
    ''' </summary>
    Public Class SubWindow
        ''' <summary>
        ''' RefreshWindowHandleList fills this list in Z-order, topmost first.
        ''' </summary>
        Public HwndList As New List(Of IntPtr)
        Public ApplicationName As String
        Public ClassName As String

        ''' <summary>
        ''' ClassName is what the window search matches. ApplicationName is only stored here.
        ''' </summary>
        Public Sub New(ByVal className As String, ByVal applicationName As String)
            Me.ClassName = className
            Me.ApplicationName = applicationName
        End Sub
    End Class

    ''' <summary>
    ''' The logger records warnings from closing files and killing processes.
    ''' </summary>
    Private logger As log4net.ILog = log4net.LogManager.GetLogger("LC03")

    ''' <summary>
    ''' 作業領域に対する Office ウィンドウの余白。下は試験バー（選択肢ウィンドウ）の高さ 200px
    ''' </summary>
    Protected Shared ReadOnly TileWindowMargin As New Padding(0, 0, 0, 200)

    ''' <summary>
    ''' Office のトップレベルウィンドウ（Z オーダーの上から順）
    ''' </summary>
    Private _OfficeHwndList As New List(Of IntPtr)

    ''' <summary>
    ''' The constructor builds one entry per row of clsMos.SubWindowHandleList.
    ''' </summary>
    Private _SubWindowList As New List(Of SubWindow)

    ''' <summary>
    ''' Keeps the last value set, even when no window existed to apply it to.
    ''' </summary>
    Private _Enabled As Boolean = True

    Public Sub New()
        ' In each row, element 0 is the window class name and element 1 is the application name.
        For Each item As String() In clsMos.SubWindowHandleList
            _SubWindowList.Add(New SubWindow(item(0), item(1)))
        Next
    End Sub

#Region "派生クラスが実装するメンバー"
    ''' <summary>
    ''' メインウィンドウのウィンドウハンドル（無ければ IntPtr.Zero）
    ''' </summary>
    Public MustOverride ReadOnly Property Hwnd() As IntPtr

    ''' <summary>
    ''' アプリケーションを起動する
    ''' </summary>
    Protected MustOverride Function _OpenOffice() As Boolean

    ''' <summary>
    ''' アプリケーションを終了する（変更は保存しない）
    ''' </summary>
    Protected MustOverride Sub _Quit()

    ''' <summary>
    ''' アプリケーションオブジェクトを開放する
    ''' </summary>
    Protected MustOverride Function _Release() As Integer

    Public MustOverride Function OpenFile(ByVal fileName As String) As Boolean

    Public MustOverride Function SaveFile() As Boolean

    ''' <summary>
    ''' 起動前にアプリケーションの設定を退避し、学習用に書き換える
    ''' </summary>
    Protected Overridable Sub _EscapePropertiesBeforeOpen(ByVal isRestore As Boolean)
    End Sub

    ''' <summary>
    ''' This runs after the application has started, with the same isRestore flag as the before-open
    ''' hook.
    ''' </summary>
    Protected Overridable Sub _EscapePropertiesAfterOpen(ByVal isRestore As Boolean)
    End Sub

    ''' <summary>
    ''' This runs before _Quit, while the application is still available.
    ''' </summary>
    Protected Overridable Sub _RestorePropertiesBeforeClose()
    End Sub

    ''' <summary>
    ''' 終了後に退避した設定を元に戻す（アプリケーションは終了時に設定を書き込むため）
    ''' </summary>
    Protected Overridable Sub _RestorePropertiesAfterClose()
    End Sub
#End Region

#Region "起動と終了"
    ''' <summary>
    ''' 学習フォルダをカレントフォルダにしてアプリケーションを起動する
    ''' </summary>
    ''' <returns>起動できた場合は True</returns>
    Public Function OpenOffice(ByVal studyFolderPath As String, ByVal isRestore As Boolean) As Boolean
        ' Settings are saved and changed before launch, so the application starts with the study
        ' settings.
        _EscapePropertiesBeforeOpen(isRestore)

        ' The current directory is process-wide, so later relative paths anywhere in the program
        ' resolve against the study folder.
        Directory.SetCurrentDirectory(studyFolderPath)
        Dim result As Boolean = _OpenOffice()

        ' This hook runs even when launching failed. Its result is returned only afterwards.
        _EscapePropertiesAfterOpen(isRestore)

        Return result
    End Function

    ''' <summary>
    ''' アプリケーションを終了して設定を元に戻す
    ''' </summary>
    ''' <param name="isForce">True のとき終了しきらなかったプロセスも終わらせる</param>
    Public Sub CloseOffice(ByVal isForce As Boolean)
        _RestorePropertiesBeforeClose()

        ' Order: before-close restore, quit, release, optional forced kill, then after-close
        ' restore, so no Office process remains when settings are restored.
        _Quit()
        _Release()
        If isForce Then
            ZombiBuster()
        End If

        _RestorePropertiesAfterClose()
    End Sub

    ''' <summary>
    ''' 開いているファイルを保存せずに閉じる（アプリケーションは起動したまま）
    ''' </summary>
    Public Sub CloseFile()
        ' Holding Me as Object makes the call below late-bound. A derived class without a usable
        ' App member only produces a logged warning.
        Dim office As Object = Me
        Try
            ' 派生クラスの App（アプリケーションオブジェクト）を遅延バインディングで使う
            office.App.Documents.Close(SaveChanges:=0)
        Catch ex As Exception
            logger.Warn(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 残っている Office のプロセスをすべて終わらせる
    ''' </summary>
    Public Sub ZombiBuster()
        ' The process name is OfficeFileName without its extension, for example "app.exe" becomes
        ' "app". Every process with that name is killed, not only ones this program started.
        For Each officeProcess As Process In Process.GetProcessesByName(Path.GetFileNameWithoutExtension(clsMos.OfficeFileName))
            Try
                ' A process that exits first or cannot be killed throws. The exception is logged
                ' and the loop continues.
                officeProcess.Kill()
            Catch ex As Exception
                logger.Warn(ex.ToString)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' COM オブジェクトなら参照を開放する
    ''' </summary>
    ''' <returns>残りの参照カウント</returns>
    Protected Function _Release(ByVal comObject As Object) As Integer
        ' Nothing or a non-COM object returns 0. Otherwise the value is the reference count left
        ' after one release.
        If comObject IsNot Nothing AndAlso Marshal.IsComObject(comObject) Then
            Return Marshal.ReleaseComObject(comObject)
        End If
        Return 0
    End Function
#End Region

#Region "ウィンドウ"
    ''' <summary>
    ''' False のあいだ Office のメインウィンドウは操作を受け付けない
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal value As Boolean)
            ' The value is stored even when no window exists. EnableWindow is called only for a
            ' live window.
            _Enabled = value
            If NativeMethods.IsWindow(Me.Hwnd) Then
                NativeMethods.EnableWindow(Me.Hwnd, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' いちばん手前の Office ウィンドウ（一覧が空ならメインウィンドウ）
    ''' </summary>
    Public ReadOnly Property TopOfficeHwnd() As IntPtr
        Get
            ' Index 0 is the topmost window as of the last RefreshWindowHandleList, and it may be
            ' stale until the next refresh.
            If 0 < _OfficeHwndList.Count Then
                Return _OfficeHwndList(0)
            End If
            Return Me.Hwnd
        End Get
    End Property

    Public ReadOnly Property SubWindowList() As List(Of SubWindow)
        Get
            Return _SubWindowList
        End Get
    End Property

    Public Sub SetForeground()
        ' The IsWindow guard skips a closed window or IntPtr.Zero.
        If NativeMethods.IsWindow(Me.Hwnd) Then
            NativeMethods.SetForegroundWindow(Me.Hwnd)
        End If
    End Sub

    ''' <summary>
    ''' メインウィンドウを試験バーの上（プライマリスクリーンの作業領域）に並べる
    ''' </summary>
    Public Sub TileWindowSize()
        FixWindowSize(Me.Hwnd)
    End Sub

    ''' <summary>
    ''' Office のウィンドウをすべて決まった位置と大きさに戻す
    ''' </summary>
    Public Sub FixOfficeWindowSize()
        ' This uses the list from the last refresh. It does not enumerate windows itself.
        For Each hWnd As IntPtr In _OfficeHwndList
            FixWindowSize(hWnd)
        Next
    End Sub

    ''' <summary>
    ''' ウィンドウが決まった位置と大きさ（通常表示）でなければ戻す
    ''' </summary>
    Public Sub FixWindowSize(ByVal hWnd As IntPtr)
        ' For example, a working area of 0,0 1280x728 with margins (0,0,0,200) gives 0,0 1280x528,
        ' because Vertical is Top + Bottom = 200.
        Dim workArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim tileRect As New Rectangle(workArea.Left - TileWindowMargin.Left, workArea.Top - TileWindowMargin.Top,
                                      workArea.Width - TileWindowMargin.Horizontal, workArea.Height - TileWindowMargin.Vertical)

        If Not clsCommon.CheckWindowRect(hWnd, tileRect, clsCommon.ArrangePositionStyle.Full) Then
            ' The window is set to the normal state first, so the move that follows leaves it at
            ' tileRect in the normal state.
            clsCommon.SetWindowState(hWnd, FormWindowState.Normal)
            NativeMethods.MoveWindow(hWnd, tileRect.X, tileRect.Y, tileRect.Width, tileRect.Height, True)
        End If
    End Sub

    ''' <summary>
    ''' Office と別アプリケーションのウィンドウの一覧を取り直す
    ''' </summary>
    Public Sub RefreshWindowHandleList()
        ' Office windows must match both the class name and a title containing InnerWindowTitle.
        ' Sub-windows are matched by class name only.
        _RefreshWindowHandleList(_OfficeHwndList, clsMos.WindowClassName, clsMos.InnerWindowTitle)
        For Each subWindow As SubWindow In _SubWindowList
            _RefreshWindowHandleList(subWindow.HwndList, subWindow.ClassName, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Office のプロセスに出ている標準のダイアログボックス（無ければ IntPtr.Zero）
    ''' </summary>
    Public Overridable Function GetDialogBox() As IntPtr
        If Not NativeMethods.IsWindow(Me.Hwnd) Then
            Return IntPtr.Zero
        End If

        Dim pId As Integer
        ' pId receives the owning process ID through the ByRef parameter.
        NativeMethods.GetWindowThreadProcessId(Me.Hwnd, pId)
        ' "#32770" is the system class of standard dialog boxes. The first visible match owned by
        ' the Office process, topmost first, is returned.
        Return _GetDialogBox("#32770", Nothing, pId)
    End Function

    ''' <summary>
    ''' 表示中のトップレベルウィンドウのうち、クラス名が一致し、タイトルに windowTitle を含むものを
    ''' Z オーダーの上から順に hwndList に入れる（windowTitle が Nothing ならタイトルは問わない）
    ''' </summary>
    Protected Sub _RefreshWindowHandleList(ByVal hwndList As List(Of IntPtr), ByVal className As String, ByVal windowTitle As String)
        ' The list is cleared and refilled in place, so references held elsewhere, such as
        ' SubWindow.HwndList, see the new contents.
        hwndList.Clear()
        ' EnumWindows visits top-level windows from the top of the Z-order down. The callback
        ' always returns True, so every window is checked.
        NativeMethods.EnumWindows(
            Function(hWnd As IntPtr, lParam As IntPtr) As Boolean
                ' The class name must match exactly. With AndAlso, the title is read only for
                ' visible windows whose class matches.
                If NativeMethods.IsWindowVisible(hWnd) AndAlso _GetWindowString(hWnd, True) = className AndAlso
                   (windowTitle Is Nothing OrElse _GetWindowString(hWnd, False).Contains(windowTitle)) Then
                    hwndList.Add(hWnd)
                End If
                Return True
            End Function, IntPtr.Zero)
    End Sub

    ''' <summary>
    ''' 指定のプロセスのダイアログボックス（無ければ IntPtr.Zero）
    ''' </summary>
    Protected Function _GetDialogBox(ByVal className As String, ByVal windowTitle As String, ByVal processId As Integer) As IntPtr
        Dim hwndList As New List(Of IntPtr)
        _RefreshWindowHandleList(hwndList, className, windowTitle)

        ' The first window in Z-order with a matching process ID wins.
        For Each hWnd As IntPtr In hwndList
            Dim pId As Integer
            NativeMethods.GetWindowThreadProcessId(hWnd, pId)
            If pId = processId Then
                Return hWnd
            End If
        Next
        Return IntPtr.Zero
    End Function

    ''' <summary>
    ''' ウィンドウのクラス名（isClassName が False ならタイトル）
    ''' </summary>
    Private Shared Function _GetWindowString(ByVal hWnd As IntPtr, ByVal isClassName As Boolean) As String
        ' Passing the builder's capacity as the maximum count truncates strings longer than 255
        ' characters.
        Dim buffer As New System.Text.StringBuilder(256)
        If isClassName Then
            NativeMethods.GetClassName(hWnd, buffer, buffer.Capacity)
        Else
            NativeMethods.GetWindowText(hWnd, buffer, buffer.Capacity)
        End If
        Return buffer.ToString()
    End Function
#End Region

End Class
