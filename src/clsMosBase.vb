Imports System.IO

''' <summary>
''' 模擬試験プログラム共通の定数、フォルダとファイル名
''' </summary>
Public Class clsMosBase
    Inherits clsCommon

#Region "Public Constants"

    ''' <summary>模擬試験の回数</summary>
    Public Const ExamQty As Integer = 5
    ''' <summary>ランダム試験の試験番号（1～ExamQty の外）</summary>
    Public Const ExamRandomNo As Short = 99
    ''' <summary>解答アニメの最終ステップのファイル番号</summary>
    Public Const FinalAnswerNo As Short = 99
    ''' <summary>必要な画面の大きさ</summary>
    Public Const MinScreenWidth As Integer = 1280
    ''' <summary>
    ''' Together with MinScreenWidth, this gives the minimum screen size the program needs.
    ''' </summary>
    Public Const MinScreenHeight As Integer = 768

#End Region

#Region "フォルダ"

    ''' <summary>
    ''' 学習履歴フォルダ（AppData\VELROVIK Shuppan History\…）
    ''' </summary>
    Public Shared Function GetHistoyFolderPath() As String
        ' The per-user application data folder is the base for history, backup and temp paths.
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), clsMos.HistoryFolderName)
    End Function

    ''' <summary>
    ''' プログラムと共に配布する試験データのフォルダ（exe\data\試験番号）
    ''' </summary>
    Private Shared Function _GetExamDataFolderPath(ByVal examNo As Integer) As String
        ' The path is based on the application's base directory, not the current directory. This
        ' matters because OpenOffice changes the current directory to the study folder.
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", examNo.ToString())
    End Function

    Public Shared Function GetResourcesFolderPath(ByVal examNo As Integer) As String
        Return Path.Combine(_GetExamDataFolderPath(examNo), "resources")
    End Function

    ''' <summary>
    ''' 問題ファイルの一時コピー先（履歴フォルダ\temp\試験番号\問題番号）
    ''' </summary>
    Public Shared Function ExamTempFolderPath(ByVal examNo As Short, ByVal questNo As Short) As String
        ' For example, examNo 2 and questNo 5 give history\temp\2\5.
        Return Path.Combine(GetHistoyFolderPath(), "temp", examNo.ToString(), questNo.ToString())
    End Function

#End Region

#Region "試験ファイル"

    Public Shared Function GetExamTextFilePath(ByVal examNo As Short) As String
        Return Path.Combine(_GetExamDataFolderPath(examNo), "exam.xml")
    End Function

    Public Shared Function GetExamCategoryFilePath(ByVal examNo As Short) As String
        Return Path.Combine(_GetExamDataFolderPath(examNo), "category.xml")
    End Function

    ''' <summary>問題の開始ファイル</summary>
    Public Shared Function GetExamFilePath(ByVal examNo As Short, ByVal fileName As String) As String
        ' This builds the same files-folder path as GetExamImageFilePath. Only the parameter name
        ' differs.
        Return Path.Combine(_GetExamDataFolderPath(examNo), "files", fileName)
    End Function

    ''' <summary>プロジェクトの開始ファイル</summary>
    Public Shared Function GetExamImageFilePath(ByVal examNo As Short, ByVal templateName As String) As String
        Return Path.Combine(_GetExamDataFolderPath(examNo), "files", templateName)
    End Function

    ''' <summary>
    ''' 問題ごとの学習ファイル名（mogi試験番号-問題番号.拡張子）
    ''' </summary>
    Public Shared Function ExamFileName(ByVal fileName As String, ByVal examNo As Short, ByVal no As Short) As String
        ' For example, "start.docx" with examNo 3 and no 4 gives "mogi3-4.docx". The extension
        ' keeps its dot, and a name without an extension gets none.
        Return String.Format("mogi{0}-{1}{2}", examNo, no, Path.GetExtension(fileName))
    End Function

    ''' <summary>
    ''' プロジェクトごとの学習ファイル名（mogi試験番号-projectプロジェクト番号.拡張子）
    ''' 学習フォルダに .docx で保存し直したファイルがあればその名前を返す
    ''' </summary>
    Public Shared Function ExamFileNameNew(ByVal studyFolderPath As String, ByVal fileName As String, ByVal examNo As Short, ByVal no As Short) As String
        Dim name As String = String.Format("mogi{0}-project{1}", examNo, no)
        ' A .docx the learner saved takes precedence. For examNo 2, no 1 and fileName "a.dotx",
        ' the result is "mogi2-project1.docx" if that file exists, otherwise
        ' "mogi2-project1.dotx".
        If File.Exists(Path.Combine(studyFolderPath, name & ".docx")) Then
            Return name & ".docx"
        End If
        Return name & Path.GetExtension(fileName)
    End Function

    ''' <summary>
    ''' 試験終了時に履歴へ残すプロジェクトのファイル名
    ''' </summary>
    Public Shared Function ExamReviewFileName(ByVal examNo As Short, ByVal projectNo As Short, ByVal timeStr As String) As String
        ' The name is always .docx. For example, examNo 1, projectNo 3 and timeStr T give
        ' "mogi1-project3_T.docx".
        Return String.Format("mogi{0}-project{1}_{2}.docx", examNo, projectNo, timeStr)
    End Function

#End Region

    ''' <summary>
    ''' 埋め込みリソースのアイコン
    ''' </summary>
    Public Shared Function GetMainIcon() As Icon
        ' If the resource name is not found, the stream is Nothing and creating the Icon fails.
        Using stream As Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(clsMos._IconName)
            Return New Icon(stream)
        End Using
    End Function

    ''' <summary>
    ''' デスクトップの学習用フォルダ
    ''' </summary>
    Public Class clsStudyFolder

        Public ReadOnly Property Path As String
            Get
                ' The path is recomputed on every access, under the desktop.
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), clsMos._StudyDocumentsFolderName, clsMos._StudyFolderName)
            End Get
        End Property

        ''' <summary>
        ''' フォルダを作成する
        ''' </summary>
        Public Function Open() As Boolean
            Try
                ' CreateDirectory also creates missing parent folders and does nothing if the
                ' folder already exists. Any error is logged and reported as False.
                Directory.CreateDirectory(Me.Path)
                Return True
            Catch ex As Exception
                log4net.LogManager.GetLogger("LC01").Error(ex.ToString)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' フォルダの中身を削除する（使用中のファイルがあれば False）
        ''' </summary>
        Public Function Clear() As Boolean
            Dim ret As Boolean = True
            ' A missing folder counts as empty, so the result is whether it could be created.
            If Not Directory.Exists(Me.Path) Then
                Return Me.Open()
            End If
            For Each fileName As String In Directory.GetFiles(Me.Path)
                ' The call is placed before ret and joined with And rather than AndAlso, so every
                ' file is attempted even after an earlier failure.
                ret = clsCommon.DeleteFile(fileName) And ret
            Next
            For Each folderName As String In Directory.GetDirectories(Me.Path)
                ' A subfolder that cannot be deleted marks the result False but does not stop the
                ' others.
                Try
                    Directory.Delete(folderName, True)
                Catch ex As Exception
                    ret = False
                End Try
            Next
            Return ret
        End Function

        ''' <summary>
        ''' 終了時に学習用フォルダを空にする
        ''' </summary>
        Public Function Close() As Boolean
            ' Closing only empties the folder, and the folder itself remains.
            Return Me.Clear()
        End Function

    End Class

End Class
