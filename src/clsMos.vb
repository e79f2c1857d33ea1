' Holds the fixed settings for one Word practice product as shared read-only fields: display
' names, folder names, the Word executable and window identifiers, registry key paths for Word's
' settings, XML namespace prefixes and exam domain titles. The shared functions build folder paths
' by joining fixed segments under the current user's roaming application data folder with
' Path.Combine, so they need no instance and keep no state. GetOfficeType and OfficeAppClassName
' both refer to clsWordWindow, one as a Type and one as a name string, so a rename has to update
' both.
Option Strict On
Option Explicit On

Public Class clsMos
	Inherits clsMosBase

#Region "Public Constants"

    '共通定数群
    Public Shared ReadOnly VersionCode As String = "01-001"
    Public Shared ReadOnly ModelNumber As String = "FPT1913"
    Public Shared ReadOnly AppConstName As String = "MOS Word 365&2019"
    Public Shared ReadOnly CourseName As String = "Word 365＆2019"
    Public Shared ReadOnly TextName As String = "Word 365＆2019"
    Public Shared ReadOnly LevelName As String = "一般(アソシエイト)"
    Public Shared ReadOnly CdRomVolumeLabel As String = "WD2019S"
    ''' <summary>
    ''' Each of these three names contains a backslash, so each names a folder nested one level
    ''' inside a parent folder rather than a single folder.
    ''' </summary>
    Public Shared ReadOnly HistoryFolderName As String = "VELROVIK Shuppan History\MOS-Word365＆2019"
    Public Shared ReadOnly AuthFolderName As String = "VELROVIK Shuppan Auth\MOS-Word365＆2019"
    Public Shared ReadOnly ProfilesFolderName As String = "VELROVIK Shuppan Profiles\MOS-Word365＆2019"
	Public Shared ReadOnly SerialKey As String = "YOUR_SERIAL_KEY"

	'内部用
	Friend Shared ReadOnly _StudyDocumentsFolderName As String = "VELROVIK Shuppan Documents"
	''' <summary>
	''' Unlike the neighbouring folder names, this value is a full path rooted at drive C, not a
	''' bare folder name.
	''' </summary>
	Friend Shared ReadOnly _StudyDataFolderName As String = "C:\VELROVIK Shuppan Program"
	Friend Shared ReadOnly _3DObjectFolderName As String = "3D Objects"
	Friend Shared ReadOnly _StudyFolderName As String = "MOS-Word 365 2019(2)"

    '内部用
    Public Shared ReadOnly PrintTitleName As String = "MOS Word 365＆2019"
	Friend Shared ReadOnly _IconName As String = "MOS2019.icon.ico"
	Public Shared ReadOnly OfficeAppClassName As String = "clsWordWindow"
    ''' <summary>
    ''' The registry key paths below spell out 16.0 themselves and do not read this field, so a
    ''' version change has to be made in both places.
    ''' </summary>
    Friend Shared ReadOnly _OfficeVersion As String = "16.0"
    ''' <summary>
    ''' Six domain titles, kept in a fixed order, so code that reads this array by position gets
    ''' them in this sequence.
    ''' </summary>
    Public Shared ReadOnly StandardList() As String = {
        "文書の管理",
        "文字、段落、セクションの挿入と書式設定",
        "表やリストの管理",
        "参考資料の作成と管理",
        "グラフィック要素の挿入と書式設定",
        "文書の共同作業の管理"
    }
    Public Shared ReadOnly InstructionFormLineColor As System.Drawing.Color = Color.FromArgb(43, 87, 154)
    Public Shared ReadOnly OfficeAppName As String = "MOS Word 365&2019"
    Public Shared ReadOnly OfficeFileName As String = "WINWORD.EXE"
	Public Shared ReadOnly WindowClassName As String = "OpusApp"
	Public Shared ReadOnly InnerWindowTitle As String = "Word"

	''' <summary>
	''' These paths carry no hive prefix, so whoever opens them decides which root key they are
	''' resolved under.
	''' </summary>
	Public Shared ReadOnly OfficeInstallRootKey As String = "Software\Microsoft\Office\16.0\Word\InstallRoot"
	Public Shared ReadOnly OfficeOptionsKey As String = "Software\Microsoft\Office\16.0\Word\Options"
	Public Shared ReadOnly OfficeStatusBarKey As String = "Software\Microsoft\Office\16.0\Word\StatusBar"

	Public Shared ReadOnly OfficeReadingLocationsKey As String = "Software\Microsoft\Office\16.0\Word\Reading Locations"
	Public Shared ReadOnly OfficeSecurityKey As String = "Software\Microsoft\Office\16.0\Word\Security"
	Public Shared ReadOnly OfficeErrorCheckingKey As String = "Software\Microsoft\Office\16.0\Word\Error Checking"
	''' <summary>
	''' Unlike the other keys, this one points into the shared Common\General area rather than the
	''' Word subtree.
	''' </summary>
	Public Shared ReadOnly OfficeSymbolKey As String = "Software\Microsoft\Office\16.0\Common\General"

	''' <summary>
	''' Each inner array holds a prefix at index 0 and its namespace URI at index 1.
	''' </summary>
	Public Shared ReadOnly XmlNamespaceList As String()() = {
		New String() {"pkg", "http://schemas.microsoft.com/office/2006/xmlPackage"},
		New String() {"mc", "http://schemas.openxmlformats.org/markup-compatibility/2006"},
		New String() {"r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships"},
		New String() {"o", "urn:schemas-microsoft-com:office:office"},
		New String() {"v", "urn:schemas-microsoft-com:vml"},
		New String() {"w", "http://schemas.openxmlformats.org/wordprocessingml/2006/main"},
		New String() {"wp", "http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing"},
		New String() {"a", "http://schemas.openxmlformats.org/drawingml/2006/main"},
		New String() {"c", "http://schemas.openxmlformats.org/drawingml/2006/chart"},
		New String() {"dgm", "http://schemas.openxmlformats.org/drawingml/2006/diagram"},
		New String() {"pic", "http://schemas.openxmlformats.org/drawingml/2006/picture"},
		New String() {"xdr", "http://schemas.openxmlformats.org/drawingml/2006/spreadsheetDrawing"},
		New String() {"a14", "http://schemas.microsoft.com/office/drawing/2010/main"},
		New String() {"wps", "http://schemas.microsoft.com/office/word/2010/wordprocessingShape"}
	}
	''' <summary>
	''' Each inner array holds an identifier at index 0 and a Japanese label at index 1; the two
	''' Acrobat identifiers share one label.
	''' </summary>
	Public Shared ReadOnly SubWindowHandleList As String()() = {
		New String() {"IEFrame", "Internet Explorer"},
		New String() {"AdobeAcrobat", "Adobe ReaderまたはAdobe Acrobat"},
		New String() {"AcrobatSDIWindow", "Adobe ReaderまたはAdobe Acrobat"},
		New String() {"MUSHYBAR", "XPSビューアー"},
		New String() {"CLViewServer12", "ヘルプウィンドウ"}
	}

#End Region

#Region "Public Shared Functions"

	''' <summary>
	''' Returns the type itself, while OfficeAppClassName carries the same class as a string.
	''' </summary>
	Public Shared Function GetOfficeType() As Type
		Return GetType(clsWordWindow)
	End Function

	''' <summary>
	''' ApplicationData is the roaming per-user folder, so the result ends in
	''' Microsoft\Templates\Charts beneath it.
	''' </summary>
	Public Shared Function GetTemplatesChartsFolderPath() As String
		Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Charts")
	End Function

	Public Shared Function GetTemplatesDocumentThemesFolderPath() As String
		Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes")
	End Function

	Public Shared Function GetDocumentBuildingBlocksFolderPath() As String
		' Unlike the other helpers, this path ends in two fixed numeric folders, so it points at
		' one specific subfolder.
		Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Document Building Blocks", "1041", "16")
	End Function

	''' <summary>
	''' Nested under the path from GetDocumentThemesPath, with Theme Colors appended; the fonts
	''' variant below works the same way.
	''' </summary>
	Public Shared Function GetDocumentThemesThemeColorsPath() As String
		Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes", "Theme Colors")
	End Function

	Public Shared Function GetDocumentThemesThemeFontsPath() As String
		Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes", "Theme Fonts")
	End Function

	Public Shared Function GetQuickStylesPath() As String
		Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "QuickStyles")
	End Function

	''' <summary>
	''' Produces the same path as GetTemplatesDocumentThemesFolderPath.
	''' </summary>
	Public Shared Function GetDocumentThemesPath() As String
		Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Templates", "Document Themes")
	End Function

	Public Shared Function GetDocumentWordPath() As String
		Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Word")
	End Function

#End Region

End Class
