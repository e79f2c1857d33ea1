' Drives a Word instance through COM for the clsOfficeWindow lifecycle. It starts Word and finds
' its main window, opens and saves the answer file, quits and releases the application, and
' locates Word dialog windows. Around the session it stashes two Office option values from the
' registry, then writes a zoom setting and a window rectangle fitted to the primary screen. The
' stashed values are written back after close, so _EscapePropertiesBeforeOpen must run before
' _RestorePropertiesAfterClose. OpenFile also snapshots the building block IDs of loaded
' templates, which GetInitialbuildingBlockId serves later.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Office = Microsoft.Office.Core

Public Class clsWordWindow
    Inherits clsOfficeWindow

#Region "Win32API関数(Word専用)"

#End Region

#Region "追加のWord操作用共通変数"
#End Region

#Region "Private変数"
    ''' <summary>
    ''' The COM application object, assigned in _OpenOffice and set to Nothing in _Release.
    ''' </summary>
    Private _Word As Word.Application

    ''' <summary>
    ''' Handle of the main Word window. It stays IntPtr.Zero if no matching window was found at
    ''' start, and _Quit resets it to zero.
    ''' </summary>
    Private _Hwnd As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' Registry values saved before the session. If one is Nothing, _RestorePropertiesAfterClose
    ''' deletes that value instead of rewriting it.
    ''' </summary>
    Private _EscZoomApp As Object
    Private _EscAppWindowPos As Object

    ''' <summary>
    ''' Maps each template name to its building block names and their IDs; rebuilt on each
    ''' successful OpenFile.
    ''' </summary>
    Private _InitialBuildingBlockIdList As New Dictionary(Of String, Dictionary(Of String, String))
#End Region

#Region "Word操作用Property"
    ''' <summary>
    ''' アプリケーションオブジェクト
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property App() As Word.Application
        Get
            App = _Word
        End Get
    End Property


    ''' <summary>
    ''' メインウィンドウのウィンドウハンドルを取得する(Publicオーバーライドメソッド)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Hwnd() As IntPtr
        Get
            Hwnd = _Hwnd
        End Get
    End Property

#End Region

#Region "タスクリスト"
    Protected Overloads Overrides Sub _Quit()
        Try
            ' The handle is cleared before Quit so Hwnd reads zero even when Quit throws.
            ' Documents are closed without saving, and any exception is swallowed.
            _Hwnd = IntPtr.Zero

            _Word.Quit(SaveChanges:=Word.WdSaveOptions.wdDoNotSaveChanges)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' アプリケーションオブジェクトを開放する(Protectedオーバーライドメソッド)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Function _Release() As Integer
        Dim result As Integer = MyBase._Release(_Word)
        _Word = Nothing

        Return result
    End Function

#End Region

#Region "Publicメソッド"
    ''' <summary>
    ''' アプリケーションオブジェクトを生成する(Protectedオーバーライドメソッド)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function _OpenOffice() As Boolean
        Try
            ' The version-specific ProgID asks COM for Word 16 in particular. If it is not
            ' registered, CreateObject throws and the method returns False.
            _Word = CreateObject("Word.Application.16")
            _Word.Visible = True

            Dim hwndList As New List(Of IntPtr)
            _RefreshWindowHandleList(hwndList, clsMos.WindowClassName, clsMos.InnerWindowTitle)
            ' Only the first window matching the class name and title is kept. If none is found
            ' the method still returns True, with _Hwnd left at zero.
            If 0 < hwndList.Count Then
                _Hwnd = hwndList(0)
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' 回答対象ファイルを開く(Publicオーバーライドメソッド)
    ''' </summary>
    ''' <param name="fileName">開くファイルのパス</param>
    ''' <returns>回答対象ファイルの操作が可能な場合はTrue、そうでない場合はFalseを返す</returns>
    ''' <remarks></remarks>
    Public Overrides Function OpenFile(ByVal fileName As String) As Boolean
        Dim result As Boolean = True

        If (File.Exists(fileName)) Then
            Try
                _Word.Documents.Open(fileName)
            Catch ex As Exception
                result = False
            End Try
        Else
            result = False
        End If

        ' The snapshot is taken only after a successful open, so a failed open leaves the previous
        ' snapshot in place.
        If result Then
            Dim template As Word.Template
            Dim buildingBlockEntries As Word.BuildingBlockEntries
            Dim buildingBlock As Word.BuildingBlock

            _InitialBuildingBlockIdList.Clear()
            _Word.Templates.LoadBuildingBlocks()
            For Each template In _Word.Templates
                ' Normal.dotm and the built-in building blocks template are left out, so the
                ' snapshot holds only the other templates.
                If ((template.Name <> "Normal.dotm") And (template.Name <> "Built-In Building Blocks.dotx")) Then


                    _InitialBuildingBlockIdList.Add(template.Name, New Dictionary(Of String, String))
                    buildingBlockEntries = template.BuildingBlockEntries
                    For i As Integer = 1 To buildingBlockEntries.Count
                        buildingBlock = buildingBlockEntries.Item(i)
                        ' When two entries share a name, the first one's ID is kept.
                        If (Not (_InitialBuildingBlockIdList(template.Name).ContainsKey(buildingBlock.Name))) Then
                            _InitialBuildingBlockIdList(template.Name).Add(buildingBlock.Name, buildingBlock.ID)
                        End If
                    Next
                End If
            Next

        End If

        Return result
    End Function

    ''' <summary>
    ''' 回答対象ファイルを保存する(Publicオーバーライドメソッド)
    ''' </summary>
    ''' <returns>回答対象ファイルの保存が可能な場合はTrue、そうでない場合はFalseを返す</returns>
    ''' <remarks></remarks>
    Public Overrides Function SaveFile() As Boolean

        Dim result As Boolean = True

        Try
            ' Documents.Save saves every open document without prompting and in its original
            ' format; any failure turns into False.
            _Word.Documents.Save(NoPrompt:=True, OriginalFormat:=Word.WdOriginalFormat.wdOriginalDocumentFormat)
        Catch ex As Exception
            result = False
        End Try

        Return result

    End Function


#End Region

    Private Sub _EndMacro()
    End Sub

#Region "アプリケーションのプロパティエスケープ処理(Protectedオーバーライドメソッド)"
    Protected Overrides Sub _EscapePropertiesBeforeOpen(ByVal isRestore As Boolean)

        ' The current values are read before they are overwritten so that
        ' _RestorePropertiesAfterClose can put them back.
        _EscZoomApp = clsCommon.GetRegValue(clsMos.OfficeOptionsKey, "ZoomApp")
        _EscAppWindowPos = clsCommon.GetRegValue(clsMos.OfficeOptionsKey, "AppWindowPos")


        Dim workArea As Rectangle
        Dim bAppWindowPos As List(Of Byte)

        workArea = Screen.PrimaryScreen.WorkingArea

        '作成するファイルのタイトルバーの高さを60px、選択肢ウィンドウの高さを200pxとして実施しているため
        'ウィンドウの下部にタスクバーがない場合選択肢ウィンドウのタイトルが隠れる可能性を考慮する
        bAppWindowPos = New List(Of Byte)
        ' AppWindowPos is written as four 32-bit integers in a row (left, top, width and height),
        ' each low byte first by getByteList, for 16 bytes in all.
        bAppWindowPos.AddRange(getByteList(workArea.Left - TileWindowMargin.Left))
        bAppWindowPos.AddRange(getByteList(workArea.Top - TileWindowMargin.Top))
        bAppWindowPos.AddRange(getByteList(workArea.Width - TileWindowMargin.Horizontal))
        bAppWindowPos.AddRange(getByteList(workArea.Height - TileWindowMargin.Vertical + 4))

        clsCommon.SetRegValue(clsMos.OfficeOptionsKey, "ZoomApp", 0, Microsoft.Win32.RegistryValueKind.DWord)
        clsCommon.SetRegValue(clsMos.OfficeOptionsKey, "AppWindowPos", bAppWindowPos.ToArray, Microsoft.Win32.RegistryValueKind.Binary)

    End Sub
#End Region

#Region "アプリケーションのプロパティ エスケープ後処理(Protectedオーバーライドメソッド)"
    Protected Overrides Sub _EscapePropertiesAfterOpen(ByVal isRestore As Boolean)
        If IsNothing(_Word) Then

        End If

    End Sub
#End Region

#Region "アプリケーションのプロパティリストア処理(終了時)(Protectedオーバーライドメソッド)"
    Protected Overrides Sub _RestorePropertiesBeforeClose()

        If Not IsNothing(_Word) Then
            If 0 < _Word.Windows.Count Then

            End If
        End If
    End Sub
#End Region

#Region "アプリケーションのプロパティリストア処理(終了後)(Protectedオーバーライドメソッド)"
    Protected Overrides Sub _RestorePropertiesAfterClose()
        ' Each value is restored with the same registry kind it is written with in
        ' _EscapePropertiesBeforeOpen, or deleted when nothing was saved.
        If Not (IsNothing(_EscZoomApp)) Then
            clsCommon.SetRegValue(clsMos.OfficeOptionsKey, "ZoomApp", _EscZoomApp, Microsoft.Win32.RegistryValueKind.DWord)
        Else
            clsCommon.DeleteRegValue(clsMos.OfficeOptionsKey, "ZoomApp")
        End If
        If Not (IsNothing(_EscAppWindowPos)) Then
            clsCommon.SetRegValue(clsMos.OfficeOptionsKey, "AppWindowPos", _EscAppWindowPos, Microsoft.Win32.RegistryValueKind.Binary)
        Else
            clsCommon.DeleteRegValue(clsMos.OfficeOptionsKey, "AppWindowPos")
        End If
    End Sub
#End Region


    Public Overrides Function GetDialogBox() As IntPtr

        ' A window already found by the base class takes priority. Otherwise Word's own dialog
        ' class is searched for within the main window's process.
        Dim dialogHwnd As IntPtr = MyBase.GetDialogBox

        If NativeMethods.IsWindow(dialogHwnd) Then Return dialogHwnd

        If NativeMethods.IsWindow(Me.Hwnd) Then
            Try
                'Wordのメインウィンドウのプロセスを元に
                'ダイアログボックスを取得する
                Dim pId As Integer
                Dim threadId As Int32
                ' GetWindowThreadProcessId returns the thread ID and fills pId with the process
                ' ID, which is the only value the search below uses.
                threadId = NativeMethods.GetWindowThreadProcessId(Me.Hwnd, pId)
                dialogHwnd = _GetDialogBox("bosa_sdm_msword", Nothing, pId)
                If NativeMethods.IsWindow(dialogHwnd) Then
                    Return dialogHwnd
                End If
            Catch ex As Exception

            End Try
        End If

        Return IntPtr.Zero

    End Function

    Private Shared Function getByteList(ByVal value As Integer) As List(Of Byte)
        Dim result As New List(Of Byte)

        ' Example: 1920 (&H780) gives the bytes 80, 07, 00, 00. For -8 the top mask is a negative
        ' Integer, so the shift by 24 is arithmetic and yields -1. The final And &HFF turns that
        ' into 255, giving F8, FF, FF, FF.
        result.Add(CByte(((value) And &HFF) >> 0))
        result.Add(CByte(((value) And &HFF00) >> 8))
        result.Add(CByte(((value) And &HFF0000) >> 16))
        result.Add(CByte((((value) And &HFF000000) >> 24) And &HFF))

        Return result
    End Function

    Public Function IsMacroRecording() As Boolean
        Dim retValue As Boolean = False

        Try
            Dim cbControl As Office.CommandBarControl
            Dim cbTool As Office.CommandBarControl
            Dim cbBar As Office.CommandBar
            Dim cbBarPopup As Office.CommandBarPopup

            ' The legacy menu bar is walked by its Japanese captions down to the macro submenu; if
            ' any lookup fails, the exception yields False.
            cbBar = _Word.CommandBars("Menu Bar")
            cbBarPopup = cbBar.Controls("ツール(&T)")
            cbBar = cbBarPopup.CommandBar
            cbBarPopup = cbBar.Controls("マクロ(&M)")
            cbBar = cbBarPopup.CommandBar
            For Each cbControl In cbBar.Controls
                With cbControl
                    Dim mode As Boolean = .Visible
                    Select Case .Caption
                        ' The stop-recording caption contains two U+200B zero-width spaces before
                        ' the accelerator, so the string must match exactly. Finding it is taken
                        ' to mean recording is in progress.
                        Case "記録終了" & ChrW(&H200B) & ChrW(&H200B) & "(&R)"
                            retValue = True
                            Exit For
                        Case Else
                            'do nothing
                    End Select
                End With
            Next

        Catch ex As Exception
            retValue = False
        End Try

        Return retValue
    End Function

    Public Function GetInitialbuildingBlockId(ByVal templateName As String, ByVal buildingBlockName As String) As String

        ' Returns Nothing when either the template or the building block name is absent from the
        ' snapshot taken at the last successful OpenFile.
        GetInitialbuildingBlockId = Nothing

        If _InitialBuildingBlockIdList.ContainsKey(templateName) Then
            If _InitialBuildingBlockIdList(templateName).ContainsKey(buildingBlockName) Then
                GetInitialbuildingBlockId = _InitialBuildingBlockIdList(templateName)(buildingBlockName)
            End If
        End If

    End Function


End Class
