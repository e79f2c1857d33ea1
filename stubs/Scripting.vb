' Stand-in for the Microsoft Scripting Runtime (scrrun.dll, namespace Scripting): FileSystemObject with
' the drive, file, text stream and folder members the program calls, working on the real file system
' through System.IO. It is not the Scripting Runtime.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Scripting

    Public Enum IOMode
        ForWriting = 2
    End Enum

    Public Enum Tristate
        TristateFalse = 0
    End Enum

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        ''' <summary>パスのドライブ部分（Windows では "C:"、Unix では "/"）。なければ ""</summary>
        Public Function GetDriveName(Path As String) As String
            Return IO.Path.GetPathRoot(Path).TrimEnd("\"c)
        End Function

        Public Function GetDrive(DriveSpec As String) As Drive
            Return New Drive(New DriveInfo(DriveSpec))
        End Function

        Public Function FileExists(FileSpec As String) As Boolean
            Return IO.File.Exists(FileSpec)
        End Function

        ''' <summary>ファイルを書き込み用に開く（元の内容は置き換える）。TristateFalse は ANSI、-1 は Unicode</summary>
        Public Function OpenTextFile(FileName As String, Optional mode As IOMode = IOMode.ForWriting, Optional Create As Boolean = False, Optional Format As Tristate = Tristate.TristateFalse) As TextStream
            If Not Create AndAlso Not IO.File.Exists(FileName) Then Throw New FileNotFoundException("File not found", FileName)
            Dim encoding As Text.Encoding = If(CInt(Format) = -1, Text.Encoding.Unicode, Text.Encoding.Default)
            ' The mode argument is not read: the file is always opened for writing and its old
            ' content replaced, whereas the Scripting Runtime's OpenTextFile can also open a file
            ' for reading or appending.
            Return New TextStream(New StreamWriter(FileName, False, encoding))
        End Function

        Public Function GetFolder(FolderPath As String) As Folder
            If Not Directory.Exists(FolderPath) Then Throw New DirectoryNotFoundException("Path not found: " & FolderPath)
            Return New Folder(FolderPath)
        End Function
    End Class

    Public Class Drive
        Private ReadOnly _Info As DriveInfo

        Friend Sub New(info As DriveInfo)
            _Info = info
        End Sub

        ''' <summary>ドライブの実際のファイルシステム（"NTFS"、"ext4" など）</summary>
        Public ReadOnly Property FileSystem As String
            Get
                Return _Info.DriveFormat
            End Get
        End Property
    End Class

    Public Class TextStream
        Private ReadOnly _Writer As StreamWriter

        Friend Sub New(writer As StreamWriter)
            _Writer = writer
        End Sub

        Public Sub Write(Text As String)
            _Writer.Write(Text)
        End Sub

        Public Sub Close()
            _Writer.Close()
        End Sub
    End Class

    Public Class Folder
        Private ReadOnly _Path As String

        Friend Sub New(path As String)
            _Path = path
        End Sub

        Public ReadOnly Property Files As Files
            Get
                Return New Files(_Path)
            End Get
        End Property
    End Class

    ''' <summary>フォルダーのファイル（For Each 用）</summary>
    Public Class Files
        Implements IEnumerable

        Private ReadOnly _Path As String

        Friend Sub New(path As String)
            _Path = path
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Directory.GetFiles(_Path).Select(Function(f) New File(f)).ToList.GetEnumerator
        End Function
    End Class

    Public Class File
        Private ReadOnly _Path As String

        Friend Sub New(path As String)
            _Path = path
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(_Path)
            End Get
        End Property
    End Class

End Namespace
