Imports System.Runtime.InteropServices

''' <summary>
''' Win32 API の宣言
''' </summary>
Friend NotInheritable Class NativeMethods

    ''' <summary>
    ''' The private constructor keeps the class from being created, so every member is used through
    ''' the class name as a Shared declaration.
    ''' </summary>
    Private Sub New()
    End Sub

#Region "構造体・列挙体"

    ''' <summary>
    ''' Sequential layout marshals the fields in declared order, matching the native POINT layout of
    ''' two 32-bit integers.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure

    ''' <summary>
    ''' Sequential layout matches the native RECT. Right and Bottom are exclusive edges, so width is
    ''' Right - Left.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' Before GetWindowPlacement, callers set length to the marshalled size of this structure, or
    ''' the call fails. The nested structures are laid out inline in declared order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure WINDOWPLACEMENT
        Public length As Integer
        Public flags As Integer
        ''' <summary>
        ''' The enum is Integer-backed, so this field marshals exactly like the native int showCmd.
        ''' </summary>
        Public showCmd As ShowWindowStatuses
        Public ptMinPosition As POINTAPI
        Public ptMaxPosition As POINTAPI
        Public rcNormalPosition As RECT
    End Structure

    ''' <summary>
    ''' Only the show commands used by this program are named. Any other SW_ value can still be
    ''' passed by casting an Integer.
    ''' </summary>
    Public Enum ShowWindowStatuses As Integer
        SW_HIDE = 0
        SW_SHOWNORMAL = 1
        SW_SHOWMINIMIZED = 2
        SW_SHOWMAXIMIZED = 3
        SW_SHOWNOACTIVATE = 4
        SW_SHOW = 5
        SW_RESTORE = 9
    End Enum

    ''' <summary>
    ''' Integer-sized so it marshals as a 4-byte Win32 BOOL. For GetSystemMenu, FALSE returns a copy
    ''' of the window menu that may be modified, and TRUE resets the menu.
    ''' </summary>
    Public Enum APIBool As Integer
        [FALSE] = 0
        [TRUE] = 1
    End Enum

    ''' <summary>
    ''' With MF_BYCOMMAND, RemoveMenu treats uPosition as a menu command ID. With MF_BYPOSITION, it
    ''' treats uPosition as a zero-based item index.
    ''' </summary>
    Public Enum enmSelectMenuMethod As Integer
        MF_BYCOMMAND = 0
        MF_BYPOSITION = &H400
    End Enum

#End Region

#Region "user32"

    ''' <summary>
    ''' CharSet.Unicode binds the wide-character export. Either argument may be Nothing to match any
    ''' class or title.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Unicode)>
    Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    ''' <summary>
    ''' A Boolean return marshals the 4-byte Win32 BOOL by default.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function IsWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns nonzero on success. IntPtr.Zero as the owner ties the clipboard to the current task.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function OpenClipboard(ByVal hWndNewOwner As IntPtr) As Integer
    End Function

    <DllImport("user32.dll")>
    Public Shared Function EmptyClipboard() As Integer
    End Function

    <DllImport("user32.dll")>
    Public Shared Function CloseClipboard() As Integer
    End Function

    ''' <summary>
    ''' Each device context obtained here is paired with ReleaseDC using the same hWnd.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function GetDC(ByVal hWnd As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    End Function

    <DllImport("user32.dll")>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' ByRef lets the API fill the caller's structure in place. length is set before the call.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function GetWindowPlacement(ByVal hWnd As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Boolean
    End Function

    ''' <summary>
    ''' Fills lpRect with the window bounds in screen coordinates.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As ShowWindowStatuses) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetSystemMenu(ByVal hWnd As IntPtr, ByVal bRevert As APIBool) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Shared Function RemoveMenu(ByVal hMenu As IntPtr, ByVal uPosition As Integer, ByVal uFlags As enmSelectMenuMethod) As Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetForegroundWindow() As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The return value is the thread ID. The owning process ID comes back through the ByRef
    ''' parameter.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef processId As Integer) As Integer
    End Function

    ''' <summary>
    ''' The callback runs once per top-level window. Returning False stops the enumeration early.
    ''' </summary>
    Public Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    ''' <summary>
    ''' The call is synchronous, so a delegate passed directly as the argument stays alive for the
    ''' whole enumeration.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function EnumWindows(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The StringBuilder's capacity is the output buffer. nMaxCount includes the terminating null,
    ''' so longer names are cut off.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Unicode)>
    Public Shared Function GetClassName(ByVal hWnd As IntPtr, ByVal lpClassName As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    ''' <summary>
    ''' Same buffer contract as GetClassName. Titles longer than nMaxCount - 1 characters are
    ''' truncated.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Unicode)>
    Public Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    <DllImport("user32.dll")>
    Public Shared Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Takes position plus width and height, not right and bottom edges. For top-level windows the
    ''' coordinates are screen coordinates.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function MoveWindow(ByVal hWnd As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' The return value reports the previous disabled state, not whether the call succeeded.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function EnableWindow(ByVal hWnd As IntPtr, ByVal bEnable As Boolean) As Boolean
    End Function

#End Region

#Region "gdi32 / shcore"

    <DllImport("gdi32.dll")>
    Public Shared Function GetDeviceCaps(ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns an HRESULT as an Integer, where zero means success.
    ''' </summary>
    <DllImport("shcore.dll")>
    Public Shared Function SetProcessDpiAwareness(ByVal value As Integer) As Integer
    End Function

#End Region

#Region "ECISKUtil"

    ''' <summary>他のアプリケーションが起動中なら 0 を返す</summary>
    <DllImport("ECISKUtil.dll")>
    Public Shared Function ECISKUtilIsOtherAppRun() As Integer
    End Function

    ''' <summary>
    ''' The process name is marshalled as a UTF-16 string.
    ''' </summary>
    <DllImport("ECISKUtil.dll", CharSet:=CharSet.Unicode)>
    Public Shared Sub ECISKUtilKillProcess(ByVal processName As String)
    End Sub

#End Region

End Class
