' Shared helpers for a Windows Forms program: rounding, file and folder copy, move and delete with
' retries, clipboard, window placement and system menu calls through NativeMethods, current-user
' registry access, a small XML settings file, log4net log housekeeping, and DPI-based font and
' size scaling. GetDpi is the shared source of scale: putLogBaseInfo, AdjustFont and AdjustCtrl
' all divide its values by 96. _CopyMoveFile and CopyDirectory pass every file they write to
' ClearZoneIdentifier. EscapeRegValue is built on GetRegValue, SetRegValue and DeleteRegValue, and
' its Escape call must come before Restore. The log helpers find the log file through the appender
' named "DailyFileAppender".
Imports System.Xml

Public Class clsCommon
    ''' <summary>
    ''' 指定した小数点以下の桁数で四捨五入する
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToHalfAdjust(ByVal value As Double, Optional ByVal digits As Integer = 0) As Double
        ' Rounds half away from zero by scaling, shifting by 0.5 and truncating toward the sign.
        ' With value 1.25 and digits 1, 12.5 + 0.5 floors to 13 and gives 1.3. With -1.25, -12.5 -
        ' 0.5 ceils to -13 and gives -1.3. A negative digits value rounds to tens and above: 125
        ' with -1 gives 130.
        Dim dTmp As Double = Math.Pow(10.0, digits)

        ' Zero takes the Else branch, where Ceiling(-0.5) still gives zero.
        If (value > 0) Then
            Return (Math.Floor((value * dTmp) + 0.5) / dTmp)
        Else
            Return (Math.Ceiling((value * dTmp) - 0.5) / dTmp)
        End If

    End Function

    ''' <summary>
    ''' ファイル削除
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteFile(ByVal fileName As String, Optional firstSleep As Integer = 0) As Boolean
        ' Starts as True, so a file that does not exist counts as deleted.
        Dim bRet As Boolean = True
        Dim fi As New System.IO.FileInfo(fileName)

        'ファイル属性読み取り専用の場合、解除する
        If fi.Exists Then
            ' The optional first wait applies only when the file exists.
            If firstSleep > 0 Then
                Threading.Thread.Sleep(firstSleep)
            End If

            ' Setting Normal clears every other attribute too, not just ReadOnly, so that Delete
            ' is not refused on a read-only file.
            If (fi.Attributes And System.IO.FileAttributes.ReadOnly) > 0 Then
                fi.Attributes = System.IO.FileAttributes.Normal
            End If

            '削除
            For i As Integer = 1 To 10
                ' Up to 10 attempts with a 100 ms wait between them, so about 0.9 s of waiting
                ' before giving up. The result is False only when all 10 attempts throw.
                Try
                    fi.Delete()
                    bRet = True
                    Exit For

                Catch ex As Exception
                    '削除に失敗した時はリトライ
                    bRet = False
                End Try

                ' There is no wait after the last attempt.
                If (i < 10) Then
                    System.Threading.Thread.Sleep(100)
                End If
            Next
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' クリップボードの内容を破棄する
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function ClipboadClear() As Boolean
        ' Stays 0 on any failed step, so True comes back only when open, empty and close all
        ' return nonzero.
        Dim retVal As Integer
        ' Nothing becomes IntPtr.Zero, so the clipboard is opened without an owner window.
        Dim hwnd As IntPtr = Nothing

        Try
            retVal = NativeMethods.OpenClipboard(hwnd)
            If retVal <> 0 Then
                retVal = NativeMethods.EmptyClipboard()
            End If

            If retVal <> 0 Then
                retVal = NativeMethods.CloseClipboard()
            Else
                ' Closes even when the open or the empty failed, and the result of that close is
                ' ignored.
                NativeMethods.CloseClipboard()
            End If

        Catch ex As Exception
            retVal = 0
        End Try

        If retVal = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' exe/imagesフォルダにある指定のファイル名で画像オブジェクトを返す
    ''' </summary>
    ''' <param name="fileName">取得するファイル名</param>
    ''' <returns>イメージオブジェクト、取得失敗時はNothing</returns>
    ''' <remarks>指定ファイルが存在しない場合もNothingを返却</remarks>
    Public Shared Function GetImageFromFile(ByVal fileName As String) As Image
        Try
            If IsNothing(fileName) Then
                Return Nothing
            End If

            ' Looks under the "images" folder beside the application base directory, not the
            ' current working directory. Path.Combine returns fileName unchanged if it is a rooted
            ' path.
            Dim imagesFolder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "images")
            Dim imagePath As String = IO.Path.Combine(imagesFolder, fileName)

            If IO.File.Exists(imagePath) Then
                ' Image.FromFile keeps the file open for as long as the returned Image lives, so
                ' callers should dispose it when done.
                Return Image.FromFile(imagePath)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any load failure, such as a file that is not an image, also gives Nothing instead of
            ' an exception.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' ファイルのコピー
    ''' </summary>
    ''' <param name="sourceFileName"></param>
    ''' <param name="destFileName"></param>
    ''' <remarks></remarks>
    Public Shared Sub CopyFile(ByVal sourceFileName As String, ByVal destFileName As String)
        ' Copy overwrites an existing destination file.
        _CopyMoveFile(sourceFileName, destFileName, True)
    End Sub

    ''' <summary>
    '''  ファイル移動
    ''' </summary>
    ''' <param name="sourceFileName"></param>
    ''' <param name="destFileName"></param>
    ''' <remarks></remarks>
    Public Shared Sub MoveFile(ByVal sourceFileName As String, ByVal destFileName As String)
        ' File.Move does not overwrite, so an existing destination makes every retry throw and the
        ' move is left undone.
        _CopyMoveFile(sourceFileName, destFileName, False)
    End Sub

    ''' <summary>
    ''' ファイルコピーor移動
    ''' </summary>
    ''' <param name="sourceFileName"></param>
    ''' <param name="destFileName"></param>
    ''' <remarks></remarks>
    Private Shared Sub _CopyMoveFile(ByVal sourceFileName As String, ByVal destFileName As String, ByVal isCopy As Boolean)
        Dim bRet As Boolean = True

        ' A missing source returns silently, with no error and no retry.
        If System.IO.File.Exists(sourceFileName) = False Then
            Exit Sub
        End If

        'フォルダチェック・作成
        Dim dirPath As String = System.IO.Path.GetDirectoryName(destFileName)
        ' Creates the whole missing destination folder chain before the first attempt.
        If System.IO.Directory.Exists(dirPath) = False Then
            System.IO.Directory.CreateDirectory(dirPath)
        End If

        ' Same retry scheme as DeleteFile: up to 10 attempts, 100 ms apart. After the last failure
        ' the method just ends, and callers get no signal.
        For i As Integer = 1 To 10
            Try
                If isCopy Then
                    System.IO.File.Copy(sourceFileName, destFileName, True)
                Else
                    System.IO.File.Move(sourceFileName, destFileName)
                End If

                'インターネットからコピーしたファイルの制限を外す
                clsCommon.ClearZoneIdentifier(destFileName)

                bRet = True
                Exit For

            Catch ex As Exception
                'コピー・移動に失敗した時はリトライ
                bRet = False
            End Try

            If (i < 10) Then
                System.Threading.Thread.Sleep(100)
            End If
        Next

    End Sub

    ''' <summary>
    ''' フォルダのコピー
    ''' </summary>
    ''' <param name="sourceDirName"></param>
    ''' <param name="destDirName"></param>
    ''' <remarks></remarks>
    Public Shared Sub CopyDirectory(ByVal sourceDirName As String, ByVal destDirName As String)

        ' A missing source folder is ignored.
        If System.IO.Directory.Exists(sourceDirName) = False Then
            Exit Sub
        End If

        ' Source attributes are copied only onto a folder created here. An existing destination
        ' folder keeps its own attributes.
        If System.IO.Directory.Exists(destDirName) = False Then
            System.IO.Directory.CreateDirectory(destDirName)
            System.IO.File.SetAttributes(destDirName, _
                            System.IO.File.GetAttributes(sourceDirName))
        End If

        'コピー元のディレクトリにあるファイルをコピー
        Dim fileNames As String() = System.IO.Directory.GetFiles(sourceDirName)

        Dim destFileName As String
        For Each fileName As String In fileNames
            destFileName = System.IO.Path.Combine( _
                destDirName, System.IO.Path.GetFileName(fileName))
            ' Overwrites files of the same name, and unlike CopyFile there is no retry, so an I/O
            ' error propagates to the caller.
            System.IO.File.Copy(fileName, destFileName, True)

            'インターネットからコピーしたファイルの制限を外す
            clsCommon.ClearZoneIdentifier(destFileName)
        Next

        'コピー元のディレクトリにあるディレクトリについて、
        'CopyDirectory関数を呼ぶ
        Dim subDirNames As String() = System.IO.Directory.GetDirectories(sourceDirName)
        Dim subDirName As String
        For Each subDirName In subDirNames
            ' Depth-first recursion mirrors each subfolder by its last path segment. Files are
            ' copied before the subfolders are walked.
            CopyDirectory(subDirName, _
                System.IO.Path.Combine(destDirName, System.IO.Path.GetFileName(subDirName)))
        Next

    End Sub

    ''' <summary>
    ''' インターネットからコピーすると制限を受けるため、弊害を取り除く
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Public Shared Sub ClearZoneIdentifier(ByVal fileName As String)
        Dim fileSysObj As Scripting.FileSystemObject = Nothing
        Dim fileDrive As Scripting.Drive = Nothing
        Dim stream As Scripting.TextStream = Nothing

        Try
            ' Late-bound Scripting.FileSystemObject, used here so the ":Zone.Identifier" alternate
            ' stream can be tested and opened by name.
            fileSysObj = CreateObject("Scripting.FileSystemObject")

            fileDrive = fileSysObj.GetDrive(fileSysObj.GetDriveName(fileName))
            ' Alternate streams exist only on NTFS, so other volumes are left alone.
            If fileDrive.FileSystem = "NTFS" Then
                Dim zoneName As String = fileName & ":Zone.Identifier"

                If fileSysObj.FileExists(zoneName) Then
                    '存在していれば、Open後空にする
                    stream = fileSysObj.OpenTextFile(zoneName, Scripting.IOMode.ForWriting, False, Scripting.Tristate.TristateFalse)
                    stream.Write("")
                    stream.Close()
                End If
            End If

            '' NTFSボリューム以外から来た場合は何もしない

        Catch ex As Exception
            ''何もしない
        Finally
            ' Only drops the references. Any failure above, including a COM error, has already
            ' been swallowed by the empty Catch.
            stream = Nothing
            fileDrive = Nothing
            fileSysObj = Nothing

        End Try

    End Sub
    ''' <summary>
    ''' DPI率
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure Dpi
        ''' <summary>
        ''' Raw per-axis values from GetDpi. Callers treat 96 as the unscaled baseline, and both
        ''' stay 0 if the screen device context could not be obtained.
        ''' </summary>
        Public x As Single
        Public y As Single
    End Structure

    ''' <summary>
    ''' 表示倍率を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDpi() As Dpi
        Dim curDpi As New Dpi

        Try
            ' Requests DPI awareness for the whole process before reading values, so the readings
            ' are not virtualised. The empty Catch also covers systems where the call is
            ' unavailable.
            NativeMethods.SetProcessDpiAwareness(1)
        Catch ex As Exception

        End Try

        Dim hDC As IntPtr = IntPtr.Zero
        Dim hWnd As IntPtr = IntPtr.Zero

        ' GetDC with a zero handle asks for the screen's device context.
        hDC = NativeMethods.GetDC(hWnd)
        ' hWnd is still IntPtr.Zero here, so this is a failure check on hDC.
        If hDC <> hWnd Then
            ' Reads the horizontal and vertical device capabilities by index. Callers divide them
            ' by 96, so 144 means a 1.5 scale.
            curDpi.x = NativeMethods.GetDeviceCaps(hDC, 88)
            curDpi.y = NativeMethods.GetDeviceCaps(hDC, 90)
            ' Releases the DC inside the success branch, pairing every successful GetDC with one
            ' release.
            NativeMethods.ReleaseDC(hWnd, hDC)
        End If


        Return curDpi
    End Function

    ''' <summary>
    ''' ツールチップのサイズ調整
    ''' </summary>
    ''' <param name="toolTip"></param>
    ''' <param name="width"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetMaxToolTipWidth(ByVal toolTip As System.Windows.Forms.ToolTip, ByVal width As Integer)

        ' ToolTip exposes no public window handle, so its non-public Handle property is read by
        ' reflection. This may create the native window if it does not exist yet.
        Dim hwnd As IntPtr = CType(GetType(ToolTip).InvokeMember("Handle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.GetProperty Or Reflection.BindingFlags.Instance, Nothing, toolTip, Nothing), IntPtr)
        ' Passes width as the message's lParam to the tooltip window.
        NativeMethods.SendMessage(hwnd, &H418, 0, width)

    End Sub

    ''' <summary>
    ''' ウィンドウの状態を取得する
    ''' </summary>
    ''' <param name="hWnd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetWindowState(ByVal hWnd As IntPtr) As FormWindowState
        Dim wp As New NativeMethods.WINDOWPLACEMENT

        If NativeMethods.IsWindow(hWnd) Then

            ' The placement structure's length must be set to its own size before the native call
            ' fills it.
            wp.length = Len(wp)
            If NativeMethods.GetWindowPlacement(hWnd, wp) Then
                ' Any other show command, and any failure above, falls through to Normal.
                Select Case wp.showCmd
                    Case NativeMethods.ShowWindowStatuses.SW_SHOWMAXIMIZED
                        Return FormWindowState.Maximized
                    Case NativeMethods.ShowWindowStatuses.SW_SHOWMINIMIZED
                        Return FormWindowState.Minimized
                    Case NativeMethods.ShowWindowStatuses.SW_SHOWNORMAL
                        Return FormWindowState.Normal
                End Select
            End If
        End If

        Return FormWindowState.Normal
    End Function

    ''' <summary>
    ''' ウィンドウの状態を設定する
    ''' </summary>
    ''' <param name="hWnd"></param>
    ''' <param name="state"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetWindowState(ByVal hWnd As IntPtr, state As FormWindowState)
        If NativeMethods.IsWindow(hWnd) Then
            ' States other than Maximized and Minimized are mapped to a normal show.
            Dim myStat As NativeMethods.ShowWindowStatuses = NativeMethods.ShowWindowStatuses.SW_SHOWNORMAL

            Select Case state
                Case FormWindowState.Maximized
                    myStat = NativeMethods.ShowWindowStatuses.SW_SHOWMAXIMIZED

                Case FormWindowState.Minimized
                    myStat = NativeMethods.ShowWindowStatuses.SW_SHOWMINIMIZED

            End Select
            Dim preState As FormWindowState = GetWindowState(hWnd)

            ' ShowWindow is called only on a change. Because GetWindowState reports unrecognised
            ' states as Normal, asking for Normal on such a window does nothing.
            If (state <> preState) Then
                NativeMethods.ShowWindow(hWnd, myStat)
            End If
        End If

    End Sub


    ''' <summary>
    ''' 指定位置に存在しているかを返す
    ''' </summary>
    ''' <param name="hWnd">HWND</param>
    ''' <returns>True:存在している False:存在していない</returns>
    ''' <remarks></remarks>
    Public Shared Function CheckWindowRect(ByVal hWnd As IntPtr, baseRect As Rectangle, position As ArrangePositionStyle) As Boolean

        Dim ret As Boolean = False
        Dim rc As New NativeMethods.RECT
        Dim wp As New NativeMethods.WINDOWPLACEMENT

        ' A zero handle, or failed placement and rectangle calls, report True. The caller
        ' therefore sees the window as already in place and the ShowWindow below is skipped.
        If hWnd = IntPtr.Zero Then
            Return True
        End If

        wp.length = Len(wp)
        If NativeMethods.GetWindowPlacement(hWnd, wp) = 0 Then
            Return True
        End If

        ' Only a normally shown window can match. Maximized, minimized and other states give
        ' False.
        Select Case wp.showCmd
            Case NativeMethods.ShowWindowStatuses.SW_SHOWNORMAL

                ' RECT holds screen edges, so width and height are Right - Left and Bottom - Top.
                If NativeMethods.GetWindowRect(hWnd, rc) = 0 Then
                    Return True
                End If

                ' Each style checks the window against one part of baseRect. For example, with a
                ' base of (0, 0, 1920, 1080), HorizontalBottom expects Left 0, Top 540, width 1920
                ' and height 540, and VerticalRight expects Left 960, Top 0, width 960 and height
                ' 1080.
                Select Case position
                    Case ArrangePositionStyle.Full
                        If (rc.Left <> baseRect.X Or _
                            rc.Top <> baseRect.Y Or _
                            rc.Right - rc.Left <> baseRect.Width Or _
                            rc.Bottom - rc.Top <> baseRect.Height) Then
                            ret = False
                        Else
                            ret = True
                        End If
                    Case ArrangePositionStyle.HorizontalTop
                        If (rc.Left <> baseRect.X Or _
                            rc.Top <> baseRect.Y Or _
                            rc.Right - rc.Left <> baseRect.Width Or _
                            rc.Bottom - rc.Top <> baseRect.Height / 2) Then
                            ret = False
                        Else
                            ret = True
                        End If
                    Case ArrangePositionStyle.HorizontalBottom
                        If (rc.Left <> baseRect.X Or _
                            rc.Top <> baseRect.Y + (baseRect.Height / 2) Or _
                            rc.Right - rc.Left <> baseRect.Width Or _
                            rc.Bottom - rc.Top <> baseRect.Height / 2) Then
                            ret = False
                        Else
                            ret = True
                        End If
                    Case ArrangePositionStyle.VerticalLeft
                        If (rc.Left <> baseRect.X Or _
                            rc.Top <> baseRect.Y Or _
                            rc.Right - rc.Left <> baseRect.Width / 2 Or _
                            rc.Bottom - rc.Top <> baseRect.Height) Then
                            ret = False
                        Else
                            ret = True
                        End If
                    Case ArrangePositionStyle.VerticalRight
                        If (rc.Left <> baseRect.X + (baseRect.Width / 2) Or _
                            rc.Top <> baseRect.Y Or _
                            rc.Right - rc.Left <> baseRect.Width / 2 Or _
                            rc.Bottom - rc.Top <> baseRect.Height) Then
                            ret = False
                        Else
                            ret = True
                        End If
                End Select

            Case Else
                ret = False
        End Select

        ' On a mismatch for any half-screen style, the window is shown without activation. A Full
        ' mismatch only returns False.
        If ret = False And position <> ArrangePositionStyle.Full Then
            NativeMethods.ShowWindow(hWnd, NativeMethods.ShowWindowStatuses.SW_SHOWNOACTIVATE)
        End If

        Return ret
    End Function


    ''' <summary>
    ''' ウィンドウのクローズボタンを無効にする
    ''' </summary>
    ''' <param name="handle"></param>
    ''' <remarks></remarks>
    Public Shared Sub DisableCloseButton(ByVal handle As IntPtr)

        Dim hWndSysMenuHandle As IntPtr

        Try
            ' Passing FALSE returns the window's own system menu handle, so the removal below
            ' changes that window's menu directly.
            hWndSysMenuHandle = NativeMethods.GetSystemMenu(handle, NativeMethods.APIBool.FALSE)
            ' Removes the item with command id &HF060 by command. Failures are ignored.
            NativeMethods.RemoveMenu(hWndSysMenuHandle, &HF060, NativeMethods.enmSelectMenuMethod.MF_BYCOMMAND)

        Catch ex As Exception
            ' 何もしない
        End Try

    End Sub

    ''' <summary>
    ''' レジストリから単一値の取得
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRegValue(ByVal key As String, ByVal name As String) As Object
        Dim ret As Object = Nothing
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Try
            ' Opened read-only under HKEY_CURRENT_USER. A missing key gives Nothing, so the result
            ' is Nothing.
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key)
            If Not IsNothing(regKey) Then
                ' GetValue returns Nothing for a missing name. Callers such as
                ' EscapeRegValue.Restore use that Nothing to mean the value did not exist.
                ret = regKey.GetValue(name)
            End If

        Catch ex As Exception
            ret = Nothing

        Finally
            If Not IsNothing(regKey) Then
                ' Closed in Finally, so the key handle is released on both success and error
                ' paths.
                regKey.Close()
            End If
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' レジストリキー配下のキー一覧を取得する
    ''' </summary>
    ''' <param name="key">対象キー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRegKeyNames(ByVal key As String) As String()
        ' A missing key or any error gives an empty array, never Nothing.
        Dim ret As String() = {}
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Try
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key)
            If Not IsNothing(regKey) Then
                ret = regKey.GetSubKeyNames()
            End If

        Catch ex As Exception
            ret = {}

        Finally
            If Not IsNothing(regKey) Then
                regKey.Close()
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' レジストリへ単一値の設定
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetRegValue(ByVal key As String, ByVal name As String, ByVal value As Object _
                                     , Optional ByVal valueKind As Microsoft.Win32.RegistryValueKind = Microsoft.Win32.RegistryValueKind.String) As Boolean
        Dim ret As Boolean = False
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Try
            ' Opens the key writable but does not create it, so a missing key makes this return
            ' False.
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, True)
            If Not IsNothing(regKey) Then
                ' The kind defaults to String, so the value must be convertible to the chosen kind
                ' or the Catch returns False.
                regKey.SetValue(name, value, valueKind)
                ret = True
            End If

        Catch ex As Exception
            ret = False

        Finally
            If Not IsNothing(regKey) Then
                regKey.Close()
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' レジストリの単一値削除
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteRegValue(ByVal key As String, ByVal name As String) As Boolean
        Dim ret As Boolean = False
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Try
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, True)
            If Not IsNothing(regKey) Then
                ' DeleteValue with one argument throws when the name does not exist, so a missing
                ' value returns False.
                regKey.DeleteValue(name)
                ret = True
            End If

        Catch ex As Exception
            ret = False

        Finally
            If Not IsNothing(regKey) Then
                regKey.Close()
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' ユーザ設定XMLから設定読込
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <param name="elementName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReadUserSettingsXml(ByVal filePath As String _
                                                   , ByVal elementName As String) As String

        ' Every logging call in this class uses the same "LC01" logger.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC01")
        Dim xmlDoc As XmlDocument = Nothing
        Dim isExist As Boolean = False
        Dim ret As String = ""

        Try
            xmlDoc = clsXml.LoadXml(filePath, True)

            Dim rootNode As XmlNode = clsXml.GetRootNode(xmlDoc)
            ' Existence is tested among the root's direct children only, and names are compared
            ' case-sensitively.
            For Each node As XmlNode In rootNode
                If node.Name = elementName Then
                    isExist = True
                    Exit For
                End If

            Next

            If isExist Then
                ' GetElementsByTagName searches the whole document and the first match in document
                ' order is read. Only an element that is also a direct child of the root reaches
                ' this point.
                Dim nodes As XmlNodeList = xmlDoc.GetElementsByTagName(elementName)
                ret = nodes.Item(0).InnerText
            End If

        Catch ex As XmlException
            logger.Error(ex.ToString)

        End Try

        ' An empty string is returned for a missing element, so a stored empty value cannot be
        ' told apart from an absent one.
        Return ret

    End Function

    ''' <summary>
    ''' ユーザ設定XMLへ設定書込
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <param name="elementName"></param>
    ''' <param name="elementValue">書込値</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function WriteUserSettingsXml(ByVal filePath As String _
                                                   , ByVal elementName As String _
                                                   , ByVal elementValue As Object) As Boolean
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC01")
        Dim ret As Boolean = True
        Dim value As String = ""

        Dim xmlDoc As XmlDocument = Nothing

        Dim isExist As Boolean = False

        Try
            ' Nothing becomes an empty string. Any other object is converted to String implicitly.
            If Not IsNothing(elementValue) Then
                value = elementValue
            End If

            xmlDoc = clsXml.LoadXml(filePath, True)

            Dim rootNode As XmlNode = clsXml.GetRootNode(xmlDoc)
            ' A document without a root node gets a new "root" element, so the first write can
            ' start a settings file.
            If IsNothing(rootNode) Then
                rootNode = xmlDoc.CreateElement("root")
                xmlDoc.AppendChild(rootNode)
            End If

            For Each node As XmlNode In rootNode
                If node.Name = elementName Then
                    isExist = True
                    Exit For
                End If

            Next

            ' Updates the first element with that name in document order, or otherwise appends a
            ' new child at the end of the root.
            If isExist Then
                Dim nodes As XmlNodeList = xmlDoc.GetElementsByTagName(elementName)
                nodes.Item(0).InnerText = value

            Else
                Dim newElm As XmlElement = xmlDoc.CreateElement(elementName)
                newElm.InnerText = value
                rootNode.AppendChild(newElm)

            End If

            ' The whole document is rewritten on every call.
            xmlDoc.Save(filePath)

        Catch ex As XmlException
            logger.Error(ex.ToString)
            ' Only XmlException gives False. Other failures, such as I/O errors during Save,
            ' propagate.
            ret = False

        End Try


        Return ret

    End Function

    ''' <summary>
    ''' デスクトップの場所がOneDrive配下にあるかどうか確認する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsOneDrivePath() As Boolean

        Dim desktopfolder As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

        Return desktopfolder.Contains("OneDrive")

    End Function

    ''' <summary>
    ''' ログローテート処理（ファイル数が10を超えた場合は超えたファイル（古いもの）から順に削除）
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub LogRotate()
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC01")

        ' An empty path, returned when the appender is not found, fails the FileExists test below,
        ' so nothing is deleted.
        Dim logFilePath As String = getLogFilePath()

        Try

            If FileIO.FileSystem.FileExists(logFilePath) Then
                Dim logFileInfo As IO.FileInfo = New IO.FileInfo(logFilePath)
                Dim logDir As IO.DirectoryInfo = New IO.DirectoryInfo(logFileInfo.DirectoryName)

                ' Takes every *.log file in the current log file's folder, not only this
                ' appender's files, and the current file is included in the count.
                Dim logFileList As List(Of IO.FileInfo) = New List(Of IO.FileInfo)(logDir.GetFiles("*.log", IO.SearchOption.TopDirectoryOnly))

                Dim orderedLogFileList = From x In logFileList Order By x.LastWriteTime Descending

                Dim cnt As Integer = 0
                For Each fInfo As IO.FileInfo In orderedLogFileList
                    ' Files are sorted newest first, and indexes 0 to 9 are kept, so from the 11th
                    ' newest file on each one is deleted.
                    If cnt > 9 Then
                        Try
                            FileIO.FileSystem.DeleteFile(fInfo.FullName)
                        Catch ex As IO.IOException
                            logger.Warn(fInfo.FullName & ":削除失敗")
                        End Try
                    End If
                    cnt = cnt + 1
                Next
            End If
        Catch ex As Exception
            logger.Error(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 現在設定されているログファイルのパスを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getLogFilePath() As String
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC01")

        Try
            For Each appender As log4net.Appender.IAppender In logger.Logger.Repository.GetAppenders()
                '「DailyFileAppender」であればキャストする
                If appender.Name = "DailyFileAppender" Then
                    ' The appender with this name is assumed to be a RollingFileAppender. If it is
                    ' not, the cast throws and the Catch returns an empty string.
                    Dim fileAppender As log4net.Appender.RollingFileAppender = CType(appender, log4net.Appender.RollingFileAppender)
                    ' Returns the first matching appender's configured file path.
                    Return fileAppender.File
                End If
            Next

            Return ""
        Catch ex As Exception
            logger.Error(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' ログに基本情報を出力
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub putLogBaseInfo()
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC01")

        Using searcher As New System.Management.ManagementClass("Win32_OperatingSystem")
            Using queryCollection As System.Management.ManagementObjectCollection = searcher.GetInstances()
                ' Logs one set of lines for each instance returned for the Win32_OperatingSystem
                ' class.
                For Each management As System.Management.ManagementObject In queryCollection
                    Dim bit As String = "32bit"

                    ' The bitness comes from Environment, not from the management object.
                    If Environment.Is64BitOperatingSystem = True Then
                        bit = "64bit"
                    End If

                    logger.InfoFormat("OS: {0} {1}", management("Caption"), bit)
                    logger.InfoFormat("OS-Ver: {0}", management("Version"))
                    logger.InfoFormat("OS-Pt: {0}", management("ProductType"))
                    ' Win32_OperatingSystem reports these two memory values in kilobytes, hence
                    ' the KB suffix.
                    logger.InfoFormat("Total-Memory: {0}KB", management("TotalVisibleMemorySize"))
                    logger.InfoFormat("Free-Memory: {0}KB", management("FreePhysicalMemory"))
                Next
            End Using
        End Using

        Dim curDpi As clsCommon.Dpi = GetDpi()
        ' Percentage of the 96 baseline. For example, x = 120 logs 125.
        Dim dpiValue As Double = curDpi.x / 96 * 100

        ' The primary screen's bounds only, in the pixels seen by this process.
        Dim Right As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim Bottom As Integer = Screen.PrimaryScreen.Bounds.Height

        logger.InfoFormat("Display: {0} x {1} : {2}%", Right, Bottom, dpiValue)

    End Sub

    ''' <summary>
    ''' 文字サイズの調整処理
    ''' </summary>
    ''' <param name="myForm">対象フォーム</param>
    ''' <param name="ignoreList">名称がマッチする場合は対象外</param>
    ''' <remarks>byrefでコントロールを渡しているため呼び出し側は直接オブジェクトを参照する</remarks>
    Public Shared Sub AdjustFont(ByRef myForm As Object, Optional ByVal ignoreList As List(Of String) = Nothing)
        Dim curDpi As clsCommon.Dpi = GetDpi()
        ' Scale factor relative to 96: 1.0 at 96 and 1.5 at 144. It is passed on as a divisor.
        Dim adjustLv As Double = curDpi.x / 96
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC01")

        logger.Debug("dpi:x:" & curDpi.x.ToString)
        logger.Debug("dpi:y:" & curDpi.y.ToString)
        logger.Debug("adjustLv:" & adjustLv.ToString)

        AdjustFontSize(adjustLv, myForm, ignoreList)
    End Sub

    Private Shared Sub AdjustFontSize(ByVal adjustLv As Double, ByRef ctls As Object, Optional ByVal ignoreList As List(Of String) = Nothing)

        ' ctlsがコントロールコレクションを持っていない場合、処理を終了
        Dim controlsProp As Reflection.PropertyInfo = ctls.GetType().GetProperty("Controls")
        If controlsProp Is Nothing Then
            Return
        End If

        ' The value is converted implicitly to ControlCollection. Members found only through a
        ' property named "Controls" on other types are outside this walk.
        Dim controlsList As System.Windows.Forms.Control.ControlCollection = controlsProp.GetValue(ctls, Nothing)
        If controlsList Is Nothing Then
            Return
        End If

        ' Reflection lets the walk accept any object with Font, Name and Controls properties, not
        ' only Control instances.
        For Each ctl As Object In controlsList
            ' コントロールのフォントプロパティを取得
            Dim fontProp As Reflection.PropertyInfo = ctl.GetType().GetProperty("Font")
            If fontProp IsNot Nothing Then
                ' Read before the recursion, so this control's later resize uses its own original
                ' font.
                Dim fontInfo As System.Drawing.Font = fontProp.GetValue(ctl, Nothing)

                If fontInfo IsNot Nothing Then

                    ' 除外リストに名称が含まれるコントロールは対象外
                    Dim nameProp As Reflection.PropertyInfo = ctl.GetType().GetProperty("Name")
                    If nameProp IsNot Nothing Then
                        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC01")
                        ' Throws if the Name value is Nothing. Form controls return an empty
                        ' string here, not Nothing.
                        logger.Debug("ctl:" & nameProp.GetValue(ctl, Nothing).ToString)
                        ' Returning here also skips the recursive call below, so the children of
                        ' an excluded control keep their fonts too. A control without a Name
                        ' property is never excluded.
                        If (Not (ignoreList Is Nothing)) AndAlso ignoreList.Contains(nameProp.GetValue(ctl, Nothing).ToString) Then
                            Continue For
                        End If
                    End If

                    ' Children first: one that inherits this control's font must read it before it is scaled.
                    AdjustFontSize(adjustLv, ctl, ignoreList)

                    ' ボタン用にフォントサイズの調整を行う
                    If ctl.GetType.Name = "Button" Then
                        ' The type name is matched exactly, so subclasses of Button take the Else
                        ' branch. Passing Size * adjustLv / 9 as the divisor makes the result
                        ' floor(9 / adjustLv): 6 at 1.5 and 9 at 1.0, whatever the original button
                        ' font size.
                        fontProp.SetValue(ctl, CreateNewFontSize(fontInfo, fontInfo.Size * adjustLv / 9), Nothing)
                    Else
                        ' The other controls get floor(size / adjustLv). For example, 12 at 1.5
                        ' becomes 8.
                        fontProp.SetValue(ctl, CreateNewFontSize(fontInfo, adjustLv), Nothing)
                    End If
                End If
            End If
        Next
    End Sub

    Private Shared Function CreateNewFontSize(ByVal baseFont As System.Drawing.Font, ByVal adjustLv As Double) As System.Drawing.Font
        ' Floor always rounds down, so at adjustLv 1.25 a size of 9 becomes 7, not 7.2.
        Dim setVal As Single = Math.Floor(baseFont.Size / adjustLv)
        ' Ensures a size of at least 1, so a large divisor still yields a valid font size.
        If setVal < 1 Then
            setVal = 1
        End If

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger("LC01")

        logger.Debug("Size:" & baseFont.Size.ToString)
        logger.Debug("setsize:" & setVal.ToString)

        ' Keeps the family, style, unit and GDI settings, so only the size changes.
        Return New System.Drawing.Font(baseFont.FontFamily, setVal, baseFont.Style, baseFont.Unit, baseFont.GdiCharSet, baseFont.GdiVerticalFont)
    End Function

    ''' <summary>
    ''' ウィンドウの位置を揃える種別
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ArrangePositionStyle
        ''' <summary>
        ''' Numbering starts at 1, so the default value 0 of this enum is none of the styles.
        ''' </summary>
        Full = 1
        HorizontalTop
        HorizontalBottom
        VerticalLeft
        VerticalRight
    End Enum

    ''' <summary>
    ''' 一般ユーザでもHKCUにレジストリ設定するために使用するクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class EscapeRegValue
        ' コピー保持用の値
        Private _tmpKey As String
        ''' <summary>
        ''' The saved key, name, kind and value stay Nothing until Clear or Escape sets them.
        ''' </summary>
        Private _tmpName As String
        Private _tmpKind As Microsoft.Win32.RegistryValueKind
        Private _tmpValue As Object = Nothing

        Public ReadOnly Property EscapeKey() As String
            Get
                Return _tmpKey
            End Get
        End Property

        Public ReadOnly Property EscapeName() As String
            Get
                Return _tmpName
            End Get
        End Property

        Public ReadOnly Property EscapeValue() As Object
            Get
                Return _tmpValue
            End Get
        End Property

        Public ReadOnly Property EscapeValueKind() As Microsoft.Win32.RegistryValueKind
            Get
                Return _tmpKind
            End Get
        End Property

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Clear()
            ' Resets to an empty key and name. A Restore after Clear goes to the delete path with
            ' an empty name.
            _tmpKey = ""
            _tmpName = ""
            _tmpValue = Nothing
            _tmpKind = Microsoft.Win32.RegistryValueKind.Unknown
        End Sub

        ''' <summary>
        ''' 値の退避処理
        ''' </summary>
        ''' <param name="key">レジストリキー</param>
        ''' <param name="name">エントリ名</param>
        ''' <param name="valueKind">値の型</param>
        ''' <returns>退避した値</returns>
        ''' <remarks></remarks>
        Public Function Escape(ByVal key As String, ByVal name As String, ByVal valueKind As Microsoft.Win32.RegistryValueKind) As Object
            ' Must be called before Restore. It records the location and kind and reads the
            ' current value through GetRegValue.
            _tmpKey = key
            _tmpName = name
            _tmpKind = valueKind
            ' Nothing here means the value was absent or could not be read, and Restore then
            ' deletes the value instead of writing it.
            _tmpValue = clsCommon.GetRegValue(_tmpKey, _tmpName)
            Return _tmpValue
        End Function

        ''' <summary>
        ''' 値の書き戻し処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Function Restore() As Boolean
            Dim isOk As Boolean = False

            ' Writes the saved value back with the kind given to Escape, not the kind the value
            ' originally had.
            If Not IsNothing(_tmpValue) Then
                isOk = clsCommon.SetRegValue(_tmpKey, _tmpName, _tmpValue, _tmpKind)
            End If

            ' A failed write or an originally absent value both lead to deletion. If the value was
            ' absent and is still absent, the delete fails and False is returned.
            If isOk = False Then
                isOk = clsCommon.DeleteRegValue(_tmpKey, _tmpName)
            End If

            Return isOk
        End Function
    End Class

    ''' <summary>
    ''' オブジェクトの位置を変更するためのクラス
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <remarks></remarks>
    Public Class AdjustCtrl(Of T)
        ''' <summary>
        ''' DPI変更に応じたサイズ変更を行う
        ''' </summary>
        ''' <param name="obj">Formかコントロール</param>
        ''' <remarks></remarks>
        Public Sub AdjustSize(ByRef obj As T)
            ' T is unconstrained, so the runtime type is examined by reflection. An object without
            ' a Size property is left unchanged.
            Dim curDpi As Dpi = GetDpi()
            Dim rateW As Double = curDpi.x / 96
            Dim rateH As Double = curDpi.y / 96

            Dim sizeProp As Reflection.PropertyInfo = obj.GetType().GetProperty("Size")
            If sizeProp IsNot Nothing Then
                Dim objSize As Size = DirectCast(sizeProp.GetValue(obj, Nothing), Size)
                ' A 0 x 0 size is skipped. Other sizes are divided by the DPI ratio and floored:
                ' 300 x 200 at 120 DPI, a ratio of 1.25, becomes 240 x 160.
                If objSize.IsEmpty = False Then
                    objSize.Width = Math.Floor(objSize.Width / rateW)
                    objSize.Height = Math.Floor(objSize.Height / rateH)
                    sizeProp.SetValue(obj, objSize, Nothing)
                End If
            End If
        End Sub

        ''' <summary>
        ''' オブジェクトのサイズを返す
        ''' </summary>
        ''' <param name="baseSize"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetAdjustSize(ByVal baseSize As Size) As Size

            Dim curDpi As Dpi = GetDpi()
            Dim rateW As Double = curDpi.x / 96
            Dim rateH As Double = curDpi.y / 96

            ' The Double quotients are converted to Integer by implicit conversion, which rounds
            ' to the nearest value with ties to even instead of flooring. For example, a width of
            ' 301 at ratio 1.25 gives 241 here, while AdjustSize gives 240.
            Dim newSize As Size = New Size(baseSize.Width / rateW, baseSize.Height / rateH)
            Return newSize

        End Function

    End Class

End Class
