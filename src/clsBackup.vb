Imports System.IO
Imports System.Xml

''' <summary>
''' 試験中の状態を履歴フォルダ\exambackup.xml にバックアップし、異常終了の後に復元するクラスです。
''' </summary>
Public Class clsBackup
    ''' <summary>
    ''' The shared logger records exceptions that the read and write methods swallow.
    ''' </summary>
    Private Shared logger As log4net.ILog = log4net.LogManager.GetLogger("LC06")

    ''' <summary>
    ''' ReadBackupXml で復元した見直しモード
    ''' </summary>
    Public ReviewMode As velrovikExam.ReviewModes = velrovikExam.ReviewModes.None

    ''' <summary>
    ''' ReadBackupXml で復元した、再開する問題コンテナの位置
    ''' </summary>
    Public QuestIndex As Integer = 0

    ''' <summary>
    ''' ReadBackupXml で復元した問題コンテナ（復元した試験の問題を指す）
    ''' </summary>
    Public QuestContainerList As New List(Of clsExamQuestContainer)

    ''' <summary>
    ''' バックアップファイルのパス
    ''' </summary>
    Private Shared Function _GetFilePath() As String
        ' There is one fixed file in the history folder, so each write replaces the previous
        ' backup.
        Return Path.Combine(clsMosBase.GetHistoyFolderPath(), "exambackup.xml")
    End Function

    ''' <summary>
    ''' バックアップがあるか
    ''' </summary>
    Public Shared ReadOnly Property IsExist As Boolean
        Get
            Return File.Exists(_GetFilePath())
        End Get
    End Property

    ''' <summary>
    ''' 試験中の状態を書き込む
    ''' </summary>
    ''' <param name="exam">試験</param>
    ''' <param name="questContainers">出題中の問題コンテナ</param>
    ''' <param name="reviewMode">見直しモード</param>
    ''' <param name="questIndex">再開する問題コンテナの位置</param>
    Public Sub WriteBackupXml(ByVal exam As clsExam, ByVal questContainers As List(Of clsExamQuestContainer), ByVal reviewMode As velrovikExam.ReviewModes, ByVal questIndex As Integer)
        Try
            Dim doc As New XmlDocument
            Dim root As XmlElement = doc.CreateElement("backup")

            ' The review mode is stored as its integer value and converted back with CType in
            ' ReadBackupXml.
            root.SetAttribute("reviewMode", CInt(reviewMode))
            root.SetAttribute("questIndex", questIndex)
            doc.AppendChild(root)

            ' 見直し中の結果と時間も残すため、見直し用の内容で書く
            root.AppendChild(exam.GetResultXml(doc, True))
            ' Containers are written as sibling elements in list order. ReadBackupXml rebuilds the
            ' list in that same order, which keeps QuestIndex pointing at the same container.
            For Each container As clsExamQuestContainer In questContainers
                root.AppendChild(container.GetResultXml(doc))
            Next

            ' CreateDirectory does nothing when the folder already exists, but it is required
            ' before the first save.
            Directory.CreateDirectory(clsMosBase.GetHistoyFolderPath())
            doc.Save(_GetFilePath())
        Catch ex As Exception
            ' A failed backup is logged and ignored, so the exam continues. Any earlier backup
            ' file may remain on disk.
            logger.Error(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' バックアップから試験を復元する（失敗したら Nothing）。
    ''' 見直しモード、再開位置、問題コンテナはこのインスタンスに復元する
    ''' </summary>
    Public Function ReadBackupXml() As clsExam
        Try
            Dim root As XmlNode = clsXml.GetRootNode(clsXml.LoadXml(_GetFilePath(), False))
            Dim exam As clsExam = clsHistory.ReadResultXml(root("exam"))

            If IsNothing(exam) Then
                Return Nothing
            End If
            ' A missing startQuestIndex element throws. The Catch block below then turns the whole
            ' restore into Nothing.
            exam.StartQuestIndex = CInt(root("exam")("startQuestIndex").InnerText)

            Me.ReviewMode = CType(CInt(root.Attributes("reviewMode").Value), velrovikExam.ReviewModes)
            Me.QuestIndex = CInt(root.Attributes("questIndex").Value)
            ' ReviewMode and QuestIndex are already set by this point. If a later container fails,
            ' those fields and a partly filled list stay on the instance, so use them only when an
            ' exam is returned.
            Me.QuestContainerList = New List(Of clsExamQuestContainer)
            For Each node As XmlNode In root.SelectNodes("container")
                Dim container As New clsExamQuestContainer

                ' A single container that cannot be rebuilt rejects the entire backup.
                If container.SetQuestXml(exam, node) = False Then
                    Return Nothing
                End If
                Me.QuestContainerList.Add(container)
            Next

            Return exam
        Catch ex As Exception
            logger.Error(ex.ToString())
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' バックアップを削除する
    ''' </summary>
    Public Shared Sub DeleteBackupXml()
        ' The existence check keeps a missing file or history folder away from File.Delete.
        If IsExist Then
            File.Delete(_GetFilePath())
        End If
    End Sub

End Class
