Imports System.Xml
Imports MOS2019

''' <summary>
''' 学習者の文書を Word の代役のファイル形式で学習フォルダに書き、試験画面と同じく clsWordWindow で開いて、
''' 問題クラスで採点する。
''' </summary>
Public Module WordTestSupport

    ''' <summary>
    ''' 学習フォルダ（デスクトップの VELROVIK Shuppan Documents\MOS-Word 365 2019(2)）。無ければ作る。
    ''' </summary>
    Public Function StudyFolderPath() As String
        Dim studyFolder As New clsMosBase.clsStudyFolder()
        studyFolder.Open()
        Return studyFolder.Path
    End Function

    ''' <summary>
    ''' 文書の本文（&lt;p&gt;、&lt;table&gt; などの要素）を &lt;document&gt; に入れて学習フォルダに書く
    ''' </summary>
    ''' <returns>書いたファイルのパス</returns>
    Public Function WriteDocument(ByVal fileName As String, ByVal body As String) As String
        Dim filePath As String = Path.Combine(StudyFolderPath(), fileName)
        File.WriteAllText(filePath, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<document>" & body & "</document>")
        Return filePath
    End Function

    ''' <summary>
    ''' 試験画面と同じく Word を起動してファイルを開く。Mono ではウィンドウの検索に失敗するため
    ''' OpenOffice は False を返すが、Word は起動している。
    ''' </summary>
    Public Function OpenWord(ByVal filePath As String) As clsWordWindow
        ' Mono の VB ランタイムは MOS2019 から呼ばれた CreateObject の ProgId を探すときに MOS2019.exe の型を
        ' 調べ、それ以後は WPF を持つフォームの型が読めないため My.Forms を作れなくなる。プログラムでは
        ' Word の起動前に My.Forms ができているので、ここでも先に作っておく。
        MyForms()

        Dim word As clsWordWindow = Activator.CreateInstance(clsMos.GetOfficeType())
        word.OpenOffice(StudyFolderPath(), False)
        Assert.True(word.OpenFile(filePath))
        Return word
    End Function

    ''' <summary>
    ''' プログラムの My.Forms（既定のフォームのインスタンス。Friend なのでリフレクションで取る）
    ''' </summary>
    Public Function MyForms() As Object
        Return GetType(clsMos).Assembly.GetType("MOS2019.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
    End Function

    ''' <summary>
    ''' 試験データの examItem から clsExamQuest が問題クラスを作るのと同じく出題情報を作る
    ''' </summary>
    Public Function CreateQuest(ByVal examNo As Short, ByVal questNo As Short) As clsExamQuest
        Dim xml As New XmlDocument()
        xml.LoadXml(String.Format("<examItem idx=""{0}"" project=""1"" task=""1"" standard=""1"" keyword=""""><title/><text/></examItem>", questNo))
        Dim quest As New clsExamQuest With {.ExamNo = examNo}
        Assert.True(quest.SetQuestXml(xml.DocumentElement, Nothing))
        Return quest
    End Function

    ''' <summary>
    ''' 開いている文書を採点する。試験画面と同じく Initialize、BeforeProject、SetMark の順に呼ぶ。
    ''' </summary>
    ''' <returns>採点した出題情報（Result、ReviewResult、IsTimeOut）</returns>
    Public Function Grade(ByVal word As clsWordWindow, ByVal examNo As Short, ByVal questNo As Short,
                          Optional ByVal isTask As Boolean = True, Optional ByVal isReview As Boolean = False,
                          Optional ByVal isTimeOut As Boolean = False) As clsExamQuest
        Dim quest As clsExamQuest = CreateQuest(examNo, questNo)
        quest.OfficeResult.Initialize(Nothing, word, StudyFolderPath(), quest, isReview, False, False)
        quest.OfficeResult.BeforeProject(isTask)
        quest.OfficeResult.SetMark(isTimeOut)
        Return quest
    End Function

    ''' <summary>
    ''' 文書を学習フォルダに書き（名前は試験画面の問題ごとのファイル名 mogi試験-問題.docx）、
    ''' Word で開いて採点し、Word を閉じてファイルを消し、結果を返す
    ''' </summary>
    Public Function GradeDocument(ByVal examNo As Short, ByVal questNo As Short, ByVal body As String,
                                  Optional ByVal isTask As Boolean = True) As clsResult.ResultTypes
        Dim filePath As String = WriteDocument(clsMosBase.ExamFileName(".docx", examNo, questNo), body)
        Dim word As clsWordWindow = OpenWord(filePath)
        Try
            Return Grade(word, examNo, questNo, isTask).Result
        Finally
            word.CloseOffice(False)
            File.Delete(filePath)
        End Try
    End Function

End Module
