' Keeps the exam window's Office settings and question text working. One path saves four Office
' registry values to the XML file at _FilePath, moves named theme, font, color and chart templates
' into the history folder's userSettings backup, and writes fixed exam values. A second path
' writes the saved values back, deletes the XML and moves the templates home. The question text is
' parsed for {US}…{UE} markers and rebuilt as a WPF TextBlock inside a ScrollViewer, with dashed
' underlines that copy their word when clicked. The TextBlock's Tag holds a labelConfig that
' carries the size level (1–5) and underline positions between rebuilds.
Option Explicit On
Option Strict On
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Forms.Integration

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public entry point for restoring the saved settings. It relies on _userSettingsEvacute
    ''' having run earlier in the session, since it reads the XML and backup folders that method
    ''' fills.
    ''' </summary>
    Public Sub userSettingsRecovery()
        _userSettingsRecovery()
    End Sub

    ''' <summary>
    ''' 現在のレジストリ値とテーマ・グラフのファイルを退避する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _userSettingsEvacute()
        ' Each registry value is written to the XML under its own name, which is the name
        ' _settingXMLtoRegistry later reads back. This must run before _mosSettingsReflect
        ' overwrites the values.
        clsCommon.WriteUserSettingsXml(_FilePath, "DeveloperTools", clsCommon.GetRegValue(clsMos.OfficeOptionsKey, "DeveloperTools"))
        clsCommon.WriteUserSettingsXml(_FilePath, "NumberAsText", clsCommon.GetRegValue(clsMos.OfficeErrorCheckingKey, "NumberAsText"))
        clsCommon.WriteUserSettingsXml(_FilePath, "VBAWarnings", clsCommon.GetRegValue(clsMos.OfficeSecurityKey, "VBAWarnings"))
        clsCommon.WriteUserSettingsXml(_FilePath, "AccessVBOM", clsCommon.GetRegValue(clsMos.OfficeSecurityKey, "AccessVBOM"))
        clsCommon.WriteUserSettingsXml(_FilePath, "DeveloperTools", clsCommon.GetRegValue(clsMos.OfficeOptionsKey, "DeveloperTools"))

        'テーマとグラフフォルダを操作ログへバックアップ
        Dim sourceFolderPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes")
        ' The font and color folders sit inside Document Themes, so they are only processed when
        ' that parent folder exists.
        Dim sourceFontFolderPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes", "Theme Fonts")
        Dim sourceColorFolderPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes", "Theme Colors")
        Dim sourceChartsFolderPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Charts")
        ' The backup root lives under the history folder. _userSettingsRecovery rebuilds the same
        ' four subfolder paths, so the names must match in both methods.
        Dim toFolderPath As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath, "userSettings")
        If IO.Directory.Exists(toFolderPath) = False Then
            IO.Directory.CreateDirectory(toFolderPath)
        End If
        Dim toThemeFolderPath As String = IO.Path.Combine(toFolderPath, "Theme")
        Dim toFontFolderPath As String = IO.Path.Combine(toFolderPath, "Theme Fonts")
        Dim toColorFolderPath As String = IO.Path.Combine(toFolderPath, "Theme Colors")
        Dim toChartFolderPath As String = IO.Path.Combine(toFolderPath, "Charts")
        Dim sourceFiles() As String
        Dim buf As String
        Dim fileName As String

        ' All four backup subfolders are created up front, even when nothing will be moved into
        ' them, so the File.Copy calls below always have a destination.
        If IO.Directory.Exists(toThemeFolderPath) = False Then
            IO.Directory.CreateDirectory(toThemeFolderPath)
        End If
        If IO.Directory.Exists(toFontFolderPath) = False Then
            IO.Directory.CreateDirectory(toFontFolderPath)
        End If
        If IO.Directory.Exists(toColorFolderPath) = False Then
            IO.Directory.CreateDirectory(toColorFolderPath)
        End If
        If IO.Directory.Exists(toChartFolderPath) = False Then
            IO.Directory.CreateDirectory(toChartFolderPath)
        End If

        ' Only files whose names match are taken. Each one is copied to the backup and then
        ' deleted from the template folder, so the file is moved and no longer sits in the user's
        ' folder during the exam.
        If IO.Directory.Exists(sourceFolderPath) = True Then
            sourceFiles = IO.Directory.GetFiles(sourceFolderPath, "*", IO.SearchOption.TopDirectoryOnly)
            For Each sourceFile In sourceFiles
                ' Stripping the folder path plus the separator leaves the bare file name, used
                ' both for matching and as the backup file name.
                fileName = sourceFile.Replace(sourceFolderPath & "\", "")
                ' Names are compared upper-cased. The second test also drops the extension and
                ' widens the remaining characters with StrConv, so half-width spellings of that
                ' name match too.
                If fileName.ToUpper = "青緑活字.THMX" _
                OrElse StrConv(fileName.ToUpper.Replace(".THMX", ""), VbStrConv.Wide) = "レンタカー利用" Then
                    buf = IO.Path.Combine(toThemeFolderPath, fileName)
                    ' Clears any earlier backup of the same name, so the File.Copy below, which
                    ' does not overwrite, does not fail. File.Delete on a missing file is not an
                    ' error.
                    If IO.Directory.Exists(buf) = False Then
                        IO.File.Delete(buf)
                    End If
                    IO.File.Copy(sourceFile, IO.Path.Combine(toThemeFolderPath, fileName))
                    IO.File.Delete(sourceFile)
                End If
            Next
            'ファイル複製
            If IO.Directory.Exists(sourceFontFolderPath) = True Then
                ' Same copy-then-delete move as above, but only for the one named theme font file.
                sourceFiles = IO.Directory.GetFiles(sourceFontFolderPath, "*", IO.SearchOption.TopDirectoryOnly)
                For Each sourceFile In sourceFiles
                    fileName = sourceFile.Replace(sourceFontFolderPath & "\", "")
                    If fileName.ToUpper = "明瞭活字書体.XML" Then
                        buf = IO.Path.Combine(toFontFolderPath, fileName)
                        If IO.Directory.Exists(buf) = False Then
                            IO.File.Delete(buf)
                        End If
                        IO.File.Copy(sourceFile, IO.Path.Combine(toFontFolderPath, fileName))
                        IO.File.Delete(sourceFile)
                    End If
                Next
            End If

            'ファイル複製
            If IO.Directory.Exists(sourceColorFolderPath) = True Then
                ' Same move for the one named theme color file.
                sourceFiles = IO.Directory.GetFiles(sourceColorFolderPath, "*", IO.SearchOption.TopDirectoryOnly)
                For Each sourceFile In sourceFiles
                    fileName = sourceFile.Replace(sourceColorFolderPath & "\", "")
                    If fileName.ToUpper = "紅葉.XML" Then
                        buf = IO.Path.Combine(toColorFolderPath, fileName)
                        If IO.Directory.Exists(buf) = False Then
                            IO.File.Delete(buf)
                        End If
                        IO.File.Copy(sourceFile, IO.Path.Combine(toColorFolderPath, fileName))
                        IO.File.Delete(sourceFile)
                    End If
                Next
            End If
        End If
        ' Charts are checked on their own because that folder is not under Document Themes. Two
        ' named chart templates are matched here.
        If IO.Directory.Exists(sourceChartsFolderPath) = True Then
            'ファイル複製
            sourceFiles = IO.Directory.GetFiles(sourceChartsFolderPath, "*", IO.SearchOption.TopDirectoryOnly)
            For Each sourceFile In sourceFiles
                fileName = sourceFile.Replace(sourceChartsFolderPath & "\", "")
                If fileName.ToUpper = "部屋別利用人数と稼働率.CRTX" OrElse fileName.ToUpper = "月別利用料金.CRTX" Then
                    buf = IO.Path.Combine(toChartFolderPath, fileName)
                    If IO.Directory.Exists(buf) = False Then
                        IO.File.Delete(buf)
                    End If
                    IO.File.Copy(sourceFile, IO.Path.Combine(toChartFolderPath, fileName))
                    IO.File.Delete(sourceFile)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Applies the fixed exam values: DeveloperTools False, NumberAsText True, VBAWarnings 2 and
    ''' AccessVBOM False, each written as a DWORD. It overwrites the originals, so the save in
    ''' _userSettingsEvacute has to come first.
    ''' </summary>
    Private Sub _mosSettingsReflect()
        clsCommon.SetRegValue(clsMos.OfficeOptionsKey, "DeveloperTools", False, RegistryValueKind.DWord)
        clsCommon.SetRegValue(clsMos.OfficeErrorCheckingKey, "NumberAsText", True, RegistryValueKind.DWord)
        clsCommon.SetRegValue(clsMos.OfficeSecurityKey, "VBAWarnings", 2, RegistryValueKind.DWord)
        clsCommon.SetRegValue(clsMos.OfficeSecurityKey, "AccessVBOM", False, RegistryValueKind.DWord)
    End Sub

    ''' <summary>
    ''' 退避したユーザー設定をレジストリとテンプレートフォルダに戻す処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _userSettingsRecovery()
        ' Each saved value is written back, or deleted if the XML holds nothing for it. The return
        ' values are ignored, so one failed value does not stop the rest.
        _settingXMLtoRegistry(clsMos.OfficeOptionsKey, "DeveloperTools", RegistryValueKind.DWord)
        _settingXMLtoRegistry(clsMos.OfficeErrorCheckingKey, "NumberAsText", RegistryValueKind.DWord)
        _settingXMLtoRegistry(clsMos.OfficeSecurityKey, "VBAWarnings", RegistryValueKind.DWord)
        _settingXMLtoRegistry(clsMos.OfficeSecurityKey, "AccessVBOM", RegistryValueKind.DWord)
        ' The XML is deleted only after all four reads, because _settingXMLtoRegistry reads from
        ' this same file.
        IO.File.Delete(_FilePath)

        'テーマとグラフフォルダを操作ログバックアップから復元する

        Dim sourceFolderPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes")
        Dim sourceFontFolderPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes", "Theme Fonts")
        Dim sourceColorFolderPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes", "Theme Colors")
        Dim sourceChartsFolderPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Charts")
        Dim fromFolderPath As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath, "userSettings")
        Dim fromThemeFolderPath As String = IO.Path.Combine(fromFolderPath, "Theme")
        Dim fromFontFolderPath As String = IO.Path.Combine(fromFolderPath, "Theme Fonts")
        Dim fromColorFolderPath As String = IO.Path.Combine(fromFolderPath, "Theme Colors")
        Dim fromChartFolderPath As String = IO.Path.Combine(fromFolderPath, "Charts")

        ' Files are only restored when the destination template folder still exists. Missing
        ' destinations leave the backup files in place under userSettings.
        If IO.Directory.Exists(sourceFolderPath) Then
            If IO.Directory.Exists(fromThemeFolderPath) Then
                _moveFile(fromThemeFolderPath, sourceFolderPath)
            End If
            If IO.Directory.Exists(fromFontFolderPath) AndAlso IO.Directory.Exists(sourceFontFolderPath) Then
                _moveFile(fromFontFolderPath, sourceFontFolderPath)
            End If
            If IO.Directory.Exists(fromColorFolderPath) AndAlso IO.Directory.Exists(sourceColorFolderPath) Then
                _moveFile(fromColorFolderPath, sourceColorFolderPath)
            End If
        End If
        ' Charts are restored separately because their destination is not inside Document Themes.
        If IO.Directory.Exists(sourceChartsFolderPath) AndAlso IO.Directory.Exists(fromChartFolderPath) Then
            _moveFile(fromChartFolderPath, sourceChartsFolderPath)
        End If

    End Sub

    ''' <summary>
    ''' テーマフォルダの中身のテーマを本来の場所へ戻す処理
    ''' </summary>
    ''' <param name="sourceFilePath">戻す元のフォルダ</param>
    ''' <param name="toFilePath">戻す先のフォルダ</param>
    ''' <returns>戻れれば:True、失敗:False</returns>
    ''' <remarks></remarks>
    Private Function _moveFile(ByVal sourceFilePath As String, ByVal toFilePath As String) As Boolean
        ' Copies every top-level file from the source folder into the target folder, overwriting
        ' files of the same name, then deletes the source copy. Any exception ends the loop and
        ' returns False, so files already moved stay moved and the rest stay in the backup.
        Dim result As Boolean = True

        Try
            Dim thmxFiles() As String = IO.Directory.GetFiles(sourceFilePath, "*", IO.SearchOption.TopDirectoryOnly)
            Dim fileName As String
            For Each thmxFile In thmxFiles
                ' Stripping the folder path plus the separator leaves the bare name used at the
                ' destination.
                fileName = thmxFile.Replace(sourceFilePath & "\", "")
                ' A file of the same name already in the target is overwritten by the user's
                ' original.
                IO.File.Copy(thmxFile, IO.Path.Combine(toFilePath, fileName), True)
                IO.File.Delete(thmxFile)
            Next
        Catch ex As Exception
            result = False
        End Try

        Return result
    End Function

    ''' <summary>
    ''' ユーザー設定の復元ファイルから、レジストリへユーザー設定を書き込む処理
    ''' </summary>
    ''' <param name="regKey">レジストリキー</param>
    ''' <param name="regName">レジストリ値の名前</param>
    ''' <param name="regType">レジストリ値のタイプ　デフォルト：DWORD</param>
    ''' <returns>書き込めれば:True、失敗:False、書き込む値がない場合レジストリ値を削除</returns>
    ''' <remarks></remarks>
    Private Function _settingXMLtoRegistry(ByVal regKey As String, _
                                           ByVal regName As String, _
                                           Optional ByVal regType As RegistryValueKind = RegistryValueKind.DWord) As Boolean
        ' Reads one saved value by its registry name and writes it back as the given kind. An
        ' empty string from the XML deletes the registry value instead of writing one. Any
        ' exception gives False.
        Dim result As Boolean = True

        Try
            Dim settingVal As String
            settingVal = clsCommon.ReadUserSettingsXml(_FilePath, regName)
            If settingVal <> "" Then
                clsCommon.SetRegValue(regKey, regName, settingVal, regType)
            Else
                clsCommon.DeleteRegValue(regKey, regName)
            End If
        Catch ex As Exception
            result = False
        End Try

        Return result
    End Function
    ''' <summary>
    ''' マクロ警告を出すか決めるために必要なレジストリの値を取得する関数
    ''' </summary>
    Public Function GetVBAWarnings() As Integer
        ' Finds the VBAWarnings value that was saved before the exam. The value is stored in a
        ' file name under settingBackup and the timeStr subfolder. For example, a file named
        ' VBAWarnings_1 gives 1. With no such file the live registry value is used. Any failure,
        ' such as a non-numeric suffix or an unreadable registry value, gives 2.
        Dim intVal As Integer
        Try
            Dim parentFolderPath As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath, "settingBackup", timeStr)
            ' Creating the folder here means the GetFiles call below finds an empty folder rather
            ' than a missing one.
            If IO.Directory.Exists(parentFolderPath) = False Then
                IO.Directory.CreateDirectory(parentFolderPath)
            End If
            Dim userSettingFiles() As String = IO.Directory.GetFiles(IO.Path.Combine(parentFolderPath), "VBAWarnings_*")

            Dim settingVal As String
            If userSettingFiles.Length > 0 Then
                ' Only the first match is read. CreateRegeditSettingFile keeps at most one file
                ' per name.
                settingVal = IO.Path.GetFileName(userSettingFiles(0)).Replace("VBAWarnings_", "")
                intVal = CInt(settingVal)
            Else
                intVal = CInt(clsCommon.GetRegValue(clsMos.OfficeSecurityKey, "VBAWarnings"))
            End If
        Catch ex As Exception
            intVal = 2
        End Try
        Return intVal
    End Function
    ''' <summary>
    ''' VBAWarningsと同じやり方で隠された数字のバックアップファイルをつくる関数
    ''' </summary>
    ''' <param name="regName">レジストリ値の名前</param>
    Public Sub CreateRegeditSettingFile(ByVal regName As String, ByVal settingParam As String)
        ' Stores a setting as an empty file whose name carries the value. For example, regName
        ' VBAWarnings with settingParam 1 gives the file VBAWarnings_1 in settingBackup\timeStr,
        ' which is the form GetVBAWarnings parses.
        Dim parentFolderPath As String = IO.Path.Combine(clsMosBase.GetHistoyFolderPath, "settingBackup")
        Dim folderPath As String = IO.Path.Combine(parentFolderPath, timeStr)
        Dim fileName As String = regName & "_" & settingParam
        Dim filePath As String = IO.Path.Combine(folderPath, fileName)

        ' Any earlier file for the same name is removed first, so a later reader finds only the
        ' newest value.
        Dim userSettingFiles() As String = IO.Directory.GetFiles(IO.Path.Combine(folderPath), regName & "_*")
        '複数ないはず
        If userSettingFiles.Length > 0 Then
            IO.File.Delete(userSettingFiles(0))
        End If
        ' The file is created only for its name, so the stream is closed straight away without
        ' writing anything.
        Dim fileStream As IO.FileStream = IO.File.Create(filePath)
        fileStream.Close()
        fileStream.Dispose()
    End Sub


    ''' <summary>
    ''' Every change to the hidden label's text rebuilds the WPF display. After a successful
    ''' rebuild, focus goes back to dummylabel so its PreviewKeyDown keeps getting the Ctrl+plus and
    ''' Ctrl+minus keys.
    ''' </summary>
    Private Sub lblExam_TextChanged(sender As System.Object, e As System.EventArgs) Handles lblExam.TextChanged
        If setTextWithUnderLine() = True Then
            dummylabel.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the question display from lblExam.Text. Tabs are removed and each CRLF becomes a
    ''' single tab, so one line break is one character. Underline positions are then counted in that
    ''' text with the markers removed. Returns False, doing nothing, when labelBase does not
    ''' currently hold a TextBlock.
    ''' </summary>
    Private Function setTextWithUnderLine() As Boolean
        Dim buff As String = ""
        Dim qs As clsExamQuestContainer = _QuestContainerList(_QuestCurrentNum)
        buff &= lblExam.Text.Replace(vbTab, "").Replace(vbCrLf, vbTab)

        ' The size level is carried over from the current TextBlock's Tag, so a rebuild after a
        ' text change keeps the user's chosen size.
        Dim tx As TextBlock = getTextBlock(labelBase.Child)
        If tx IsNot Nothing Then
            Dim lbConfig As New labelConfig
            If TypeOf (tx.Tag) Is labelConfig Then
                lbConfig.SizeLv = CType(tx.Tag, labelConfig).SizeLv
            End If
            Dim txblock As TextBlock = createTextBlock(lbConfig.SizeLv)
            If String.IsNullOrEmpty(buff) = False Then
                lbConfig.ULPosList = getUnderLinePos(buff)
                Dim i As Integer
                ' bufStr has the markers removed, which puts its indexes in the same coordinates
                ' as the StPos values from getUnderLinePos.
                Dim bufStr As String = buff.Replace("{US}", "").Replace("{UE}", "")
                For i = 0 To bufStr.Length - 1
                    Dim cst As String = bufStr.Substring(i, 1)
                    Dim isUl As Boolean = False
                    ' A tab here can only be a former line break, because original tabs were
                    ' stripped. It is turned back into a line break Run.
                    If cst = vbTab Then
                        txblock.Inlines.Add(New Run(vbCrLf))
                    Else

                        ' When an underline starts at this index, its whole span is added as one
                        ' Underline. i is moved to the span's last character, so the For step
                        ' resumes right after it.
                        For Each ulp As ULPos In lbConfig.ULPosList
                            If ulp.StPos = i Then
                                Dim txt As String = bufStr.Substring(i, ulp.Len)
                                Dim ul As New Underline(New Run(txt))
                                ul.TextDecorations = createUnderLineStyle(lbConfig.SizeLv)
                                txblock.Inlines.Add(ul)
                                i += ulp.Len - 1
                                isUl = True
                                Exit For
                            End If
                        Next
                        If isUl = False Then
                            txblock.Inlines.Add(New Run(cst))
                        End If
                    End If
                Next

            End If
            ' A fresh ScrollViewer wraps the new TextBlock each time, so handlers are attached
            ' anew by createText and createTextBlock.
            txblock.FontSize = getSize(lbConfig.SizeLv)
            txblock.Tag = lbConfig
            labelBase.Child = createText(txblock)

            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Finds every {US}…{UE} pair and records where its text starts and how long it is, in the
    ''' string with all markers removed. Each earlier pair removed 8 characters, which is why StPos
    ''' subtracts 8 per entry already found. Example: for "ab{US}cd{UE}ef{US}g{UE}", the first pair
    ''' gives StPos 2, Len 2 and word "cd". The second is found at index 14 and gives StPos 14−8=6,
    ''' Len 1 and word "g", matching "abcdefg".
    ''' </summary>
    Private Function getUnderLinePos(ByVal txt As String) As List(Of ULPos)
        Dim ulps As New List(Of ULPos)
        Dim i As Integer
        For i = 0 To txt.Length - 1
            Dim tx As String = txt.Substring(i)
            If tx.IndexOf("{US}") = 0 Then
                Dim ep As Integer = tx.IndexOf("{UE}")
                If ep > -1 Then
                    Dim ulp As New ULPos
                    ulp.StPos = i - (ulps.Count * 8)
                    ulp.Len = ep - 4
                    ulp.CopyWord = tx.Substring(4, ep - 4)
                    ulps.Add(ulp)
                    ' The jump lands on the closing brace of {UE}, and the For step moves past it.
                    ' In the example above, i becomes 2+6+3=11, so the next index checked is 12,
                    ' the "e".
                    i = i + ep + 3 '{US}でサイズがあるからつじつま合わせ
                End If
            End If
        Next
        Return ulps
    End Function

    ''' <summary>
    ''' Keeps keyboard focus on dummylabel whenever the form is activated, so size shortcuts work at
    ''' once.
    ''' </summary>
    Private Sub velrovikExam_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        dummylabel.Focus()
    End Sub

    ''' <summary>
    ''' Ctrl with plus raises the size level by one only from levels 1–4, and Ctrl with minus lowers
    ''' it only from levels 2–5, so the level stays within 1–5. lbConfig is the Tag object itself,
    ''' so changing SizeLv before calling setTextWithUnderLine makes the rebuild use the new level
    ''' for font, line height and underline offset.
    ''' </summary>
    Private Sub dummylabel_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles dummylabel.PreviewKeyDown
        Dim tx As TextBlock = getTextBlock(labelBase.Child)
        If tx Is Nothing Then
            Exit Sub
        End If
        If TypeOf (tx.Tag) Is labelConfig Then
            Dim sizelv As Integer
            Dim lbConfig As labelConfig = CType(tx.Tag, labelConfig)
            sizelv = lbConfig.SizeLv
            If e.Control = True Then
                If e.KeyCode = System.Windows.Forms.Keys.Add Or e.KeyCode = Keys.Oemplus Then
                    If sizelv > 0 And sizelv < 5 Then
                        sizelv += 1
                        lbConfig.SizeLv = sizelv
                        tx.FontSize = getSize(sizelv)
                        setTextWithUnderLine()
                    End If
                ElseIf e.KeyCode = System.Windows.Forms.Keys.Subtract Or e.KeyCode = Keys.OemMinus Then
                    If sizelv > 1 And sizelv < 6 Then
                        sizelv -= 1
                        lbConfig.SizeLv = sizelv
                        tx.FontSize = getSize(sizelv)
                        setTextWithUnderLine()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets any level with no range check. Levels outside 1–5 give font size 1 through getSize. The
    ''' Tag is changed first so the rebuild picks the level up.
    ''' </summary>
    Public Sub setTextSize(ByVal sizelv As Integer)
        Dim tx As TextBlock = getTextBlock(labelBase.Child)
        If tx Is Nothing Then
            Exit Sub
        End If
        If TypeOf (tx.Tag) Is labelConfig Then
            Dim lbConfig As labelConfig = CType(tx.Tag, labelConfig)
            lbConfig.SizeLv = sizelv
            tx.FontSize = getSize(sizelv)
            setTextWithUnderLine()
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when there is no TextBlock or no labelConfig Tag, the same level createTextBlock
    ''' uses by default.
    ''' </summary>
    Public Function getTextSize() As Integer
        Dim tx As TextBlock = getTextBlock(labelBase.Child)
        If tx Is Nothing Then
            Return 1
        End If
        If TypeOf (tx.Tag) Is labelConfig Then
            Dim lbConfig As labelConfig = CType(tx.Tag, labelConfig)
            Return lbConfig.SizeLv
        End If
        Return 1
    End Function

    ''' <summary>
    ''' On a single left click, the text from the start of the block to the click point is measured.
    ''' CRLF is counted as one character, to match the coordinates used by getUnderLinePos. If that
    ''' length falls in an underline's range, both ends included, its word is put on the clipboard.
    ''' Example: StPos 2 and Len 2 copy on lengths 2 to 4.
    ''' </summary>
    Private Sub label_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If e.LeftButton = Input.MouseButtonState.Pressed And e.ClickCount = 1 Then
            Dim tx As TextBlock = getTextBlock(sender)
            If tx IsNot Nothing Then
                Dim tp As TextPointer = tx.GetPositionFromPoint(e.GetPosition(tx), False)

                If tp IsNot Nothing Then
                    Dim tr As New TextRange(tx.ContentStart, tp)
                    If TypeOf (tx.Tag) Is labelConfig Then
                        Dim lbconfig As labelConfig = CType(tx.Tag, labelConfig)
                        For Each ulp As ULPos In lbconfig.ULPosList
                            Dim item As Integer
                            item = ulp.StPos + ulp.Len
                            Dim clickLen As Integer = tr.Text.Replace(vbCrLf, vbTab).Length
                            If ulp.StPos <= clickLen And clickLen <= item Then
                                System.Windows.Forms.Clipboard.SetText(ulp.CopyWord)
                                Return
                            End If
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any keyboard focus the ScrollViewer takes is handed back to dummylabel, so key presses keep
    ''' reaching its PreviewKeyDown handler.
    ''' </summary>
    Private Sub label_GetFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        dummylabel.Focus()
    End Sub

    ''' <summary>
    ''' Runs on every layout pass. When the WPF viewer needs a vertical scroll bar, the WinForms
    ''' VScrollBar1 is shown at labelBase's height and right edge, with a width of 18 scaled by DPI.
    ''' At 120 DPI that is CInt(22.5), which rounds to 22.
    ''' </summary>
    Private Sub scrollLayoutChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim sv As ScrollViewer = getScrollViewer(labelBase.Child)
        If sv Is Nothing Then
            Exit Sub
        End If
        If sv.ComputedVerticalScrollBarVisibility = Visibility.Visible Then
            Dim lblOffsetPer As Double
            Dim lblOffset As Integer
            lblOffset = PanelLeft.Width - 60
            VScrollBar1.Visible = True
            VScrollBar1.Height = labelBase.Height
            VScrollBar1.Width = CInt(clsCommon.GetDpi().x / 96 * 18)
            VScrollBar1.Top = labelBase.Top
            lblOffsetPer = Math.Truncate(clsCommon.GetDpi().x / 96 * 100.0) / 100.0
            VScrollBar1.Left = labelBase.Location.X + labelBase.Width - VScrollBar1.Width
        Else
            VScrollBar1.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' ScrollViewerのオブジェクトを作成
    ''' </summary>
    ''' <param name="obj">ScrollViewerのcontentオブジェクト</param>
    ''' <returns>ScrollViewerオブジェクト</returns>
    ''' <remarks></remarks>
    Private Function createText(ByVal obj As Object) As ScrollViewer
        ' The horizontal bar is hidden because the TextBlock wraps. The focus handler keeps the
        ' keyboard on dummylabel, and the layout handler keeps VScrollBar1 in step with the
        ' viewer.
        Dim sv As New ScrollViewer
        sv.HorizontalScrollBarVisibility = ScrollBarVisibility.Hidden
        sv.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
        sv.CanContentScroll = True
        sv.Content = obj
        AddHandler sv.GotKeyboardFocus, AddressOf label_GetFocus
        AddHandler sv.LayoutUpdated, AddressOf scrollLayoutChanged

        Return sv
    End Function

    ''' <summary>
    ''' TextBlockオブジェクトを作成する
    ''' </summary>
    ''' <param name="lv">文字サイズのレイアウト</param>
    ''' <returns>TextBlockオブジェクト</returns>
    ''' <remarks></remarks>
    Private Function createTextBlock(Optional ByVal lv As Integer = 1) As TextBlock
        ' The width takes 98% of labelBase's width, divided by the DPI scale truncated to two
        ' decimals. Example: at 144 DPI the scale is 1.5, so a 600-pixel label gives a width of
        ' 392. The line height follows the size level. The mouse handler enables click-to-copy on
        ' underlined words.
        Dim txt As New TextBlock
        txt.Foreground = New SolidColorBrush(Colors.Black)
        txt.Cursor = Input.Cursors.Arrow
        txt.ForceCursor = True
        txt.TextWrapping = TextWrapping.Wrap
        txt.LineHeight = getLineHeight(lv)
        Dim lblOffsetPer As Double
        lblOffsetPer = Math.Truncate(clsCommon.GetDpi().x / 96 * 100.0) / 100.0
        txt.Width = labelBase.Width * (98 / 100 / lblOffsetPer)
        txt.HorizontalAlignment = Windows.HorizontalAlignment.Left
        txt.UseLayoutRounding = False
        txt.SetValue(TextOptions.TextRenderingModeProperty, TextRenderingMode.ClearType)
        txt.SetValue(TextOptions.TextFormattingModeProperty, TextFormattingMode.Display)
        txt.SetValue(RenderOptions.EdgeModeProperty, EdgeMode.Aliased)
        txt.SetValue(RenderOptions.BitmapScalingModeProperty, BitmapScalingMode.NearestNeighbor)
        AddHandler txt.MouseDown, AddressOf label_MouseDown
        Return txt
    End Function

    ''' <summary>
    ''' 線の形状や位置を設定した下線オブジェクトを作成する
    ''' </summary>
    ''' <param name="lv">文字サイズのレイアウト</param>
    ''' <returns>TextDecorationCollectionオブジェクト</returns>
    ''' <remarks></remarks>
    Private Function createUnderLineStyle(Optional ByVal lv As Integer = 1) As TextDecorationCollection
        ' Builds a black dashed underline. DashStyle lengths are multiples of the pen thickness,
        ' so {2, 4} draws a 2-unit dash with a 4-unit gap. The pen is frozen after setup, so it
        ' can no longer be changed.
        Dim tdca As New TextDecorationCollection
        Dim td As New TextDecoration
        td.Pen = New Pen
        td.Pen.Brush = New SolidColorBrush(Colors.Black)
        td.Pen.Brush.Opacity = 1
        td.Location = TextDecorationLocation.Underline
        td.PenOffset = getPenOffset(lv)
        Dim darg As New DashStyle(New Double() {2, 4}, 0)
        td.Pen.DashCap = PenLineCap.Square
        td.Pen.DashStyle = darg
        td.Pen.Freeze()
        tdca.Add(td)

        Return tdca
    End Function

    ''' <summary> TextBlockオブジェクトを返す </summary>
    ''' <param name="obj">取得元のオブジェクト</param>
    ''' <returns>TextBlockオブジェクト</returns>
    ''' <remarks></remarks>
    Private Function getTextBlock(ByVal obj As Object) As TextBlock
        ' Accepts either a ScrollViewer that wraps a TextBlock or a bare TextBlock. Anything else,
        ' including Nothing, gives Nothing.
        If TypeOf (obj) Is ScrollViewer Then
            Dim sv As ScrollViewer = CType(obj, ScrollViewer)
            If TypeOf (sv.Content) Is TextBlock Then
                Return CType(sv.Content, TextBlock)
            End If
        ElseIf TypeOf (obj) Is TextBlock Then
            Return CType(obj, TextBlock)
        End If
        Return Nothing
    End Function

    ''' <summary> scrollViewerオブジェクトを返す </summary>
    ''' <param name="obj">取得元のオブジェクト</param>
    ''' <returns>ScrollViewerオブジェクト</returns>
    ''' <remarks></remarks>
    Private Function getScrollViewer(ByVal obj As Object) As ScrollViewer
        ' Gives Nothing unless labelBase's child is a ScrollViewer, which callers treat as "no
        ' display yet".
        If TypeOf (obj) Is ScrollViewer Then
            Return CType(obj, ScrollViewer)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' サイズモードから設定するフォントサイズの値を求めて返す
    ''' </summary>
    ''' <param name="lv">文字サイズのレイアウト</param>
    ''' <returns>設定するフォントサイズ</returns>
    ''' <remarks></remarks>
    Private Function getSize(ByVal lv As Integer) As Double
        ' Levels 1–5 map to 12, 15, 18, 21 and 24, a step of 3. Any other level gives 1.
        Dim sizev As Double = 1
        If lv = 1 Then
            sizev = 12
        ElseIf lv = 2 Then
            sizev = 15
        ElseIf lv = 3 Then
            sizev = 18
        ElseIf lv = 4 Then
            sizev = 21
        ElseIf lv = 5 Then
            sizev = 24
        End If
        Return sizev
    End Function

    ''' <summary>
    ''' サイズモードから設定する行の間隔の値を求めて返す
    ''' </summary>
    ''' <param name="lv">文字サイズのレイアウト</param>
    ''' <returns>設定する行の間隔</returns>
    ''' <remarks></remarks>
    Private Function getLineHeight(ByVal lv As Integer) As Double
        ' Each level's line height is its font size plus 3, for example 18 for level 2. Any other
        ' level gives 1.
        Dim sizev As Double = 1
        If lv = 1 Then
            sizev = 15
        ElseIf lv = 2 Then
            sizev = 18
        ElseIf lv = 3 Then
            sizev = 21
        ElseIf lv = 4 Then
            sizev = 24
        ElseIf lv = 5 Then
            sizev = 27
        End If
        Return sizev
    End Function

    ''' <summary>
    ''' サイズモードから設定する線の間隔の値を求めて返す
    ''' </summary>
    ''' <param name="lv">文字サイズのレイアウト</param>
    ''' <returns>設定する線の間隔</returns>
    ''' <remarks></remarks>
    Private Function getPenOffset(ByVal lv As Integer) As Double
        ' The underline sits 2 below the text for levels 1–4 and 1.6 for level 5. Any other level
        ' gives 1.
        Dim sizev As Double = 1
        If lv = 1 Then
            sizev = 2
        ElseIf lv = 2 Then
            sizev = 2
        ElseIf lv = 3 Then
            sizev = 2
        ElseIf lv = 4 Then
            sizev = 2
        ElseIf lv = 5 Then
            sizev = 1.6
        End If
        Return sizev
    End Function

    ''' <summary>
    ''' Toggles between a collapsed height of 28 and an expanded height of 126, both scaled by DPI.
    ''' The button images are swapped only when the scale is exactly 1, 1.25 or 1.5. At other scales
    ''' the previous images stay. TileWindowSize is called after the height change.
    ''' </summary>
    Private Sub UcpictureButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UcPictureButtonPanel1.Click

        If bUcpicture Then
            bUcpicture = False
        Else
            bUcpicture = True
        End If

        Dim sr As Rectangle
        sr = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea

        If bUcpicture = True Then
            Me.Height = CInt(clsCommon.GetDpi().x / 96 * 28)

            If clsCommon.GetDpi().x / 96 = 1 Then
                UcPictureButtonPanel1.SetImageFiles("button_up.png", "button_up_off.png", False)
            ElseIf clsCommon.GetDpi().x / 96 = 1.25 Then
                UcPictureButtonPanel1.SetImageFiles("button_up_125.png", "button_up_off_125.png", False)
            ElseIf clsCommon.GetDpi().x / 96 = 1.5 Then

                UcPictureButtonPanel1.SetImageFiles("button_up_150.png", "button_up_off_150.png", False)
            End If

        Else
            Me.Height = CInt(clsCommon.GetDpi().x / 96 * 126)

            If clsCommon.GetDpi().x / 96 = 1 Then
                UcPictureButtonPanel1.SetImageFiles("button_down.png", "button_down_on.png", False)
            ElseIf clsCommon.GetDpi().x / 96 = 1.25 Then
                UcPictureButtonPanel1.SetImageFiles("button_down_125.png", "button_down_on_125.png", False)
            ElseIf clsCommon.GetDpi().x / 96 = 1.5 Then

                UcPictureButtonPanel1.SetImageFiles("button_down_150.png", "button_down_on_150.png", False)
            End If

        End If

        Me.AutoScroll = False
        _OfcApp.TileWindowSize()

    End Sub

    ''' <summary>
    ''' Only the direction of the change is used. Each scroll event moves the WPF viewer by one
    ''' line, whatever the distance the scroll bar moved.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(sender As System.Object, e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
            Dim sv As ScrollViewer = getScrollViewer(labelBase.Child)
            If sv Is Nothing Then
                Exit Sub
            End If
            If e.OldValue < e.NewValue Then
                sv.LineDown()
            ElseIf e.OldValue > e.NewValue Then
                sv.LineUp()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the size settings form without blocking and passes this form to it.
    ''' </summary>
    Private Sub FontSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FontSet.Click
        Dim frm As New velrovikSizeConfig(Me)
        frm.Show()
    End Sub
End Class
