' Builds and holds one practice exam as an ordered list of clsExamQuest items, and computes its
' score from them. SetQuest loads the per-exam question XML and fills QuestList either from one
' exam's examItem nodes or, for the random exam, by drawing whole groups from every exam.
' SetQuestXml then fills each item from its question node. GetResultXml and SetResultQuestList
' write and read back a saved result in which each quest carries an idx attribute starting at 1.
' GetStandardCountList and GetAnswerRate tally results per standard skill in a shared
' _StandardList, which the QuestList builders refill first.
Imports System.Xml
Imports log4net

Public Class clsExam
    ''' <summary>
    ''' A single shared logger for all instances; every caught exception in this class is written
    ''' through it before the method returns its failure value.
    ''' </summary>
    Private Shared logger As log4net.ILog = log4net.LogManager.GetLogger("LC08")

#Region "トレーニングモード開始時にのみセットされるプロパティ"
    ''' <summary>
    ''' These flags and times are written into the result XML by GetResultXml and restored from it
    ''' by SetQuestXml, so the two must stay in step.
    ''' </summary>
    Public NoUseTimeCount As Boolean = False
    Public UseResult As Boolean = False
    Public UseAnswer As Boolean = False
    Public IsRandom As Boolean = False
    Public StartQuestIndex As Integer = 0
    ''' <summary>
    ''' Filled by SetExamXml from the readHead and read nodes of a single exam; SetQuest clears Read
    ''' first, so a random exam keeps Read empty.
    ''' </summary>
    Public ReadHead As String = ""
    Public Read As String = ""
    ''' <summary>
    ''' Saved with the format yyyy/MM/dd HH:mm:ss and parsed back with CDate when a result is
    ''' restored.
    ''' </summary>
    Public StartDate As Date = Nothing
    Public ExamTime As Date = Nothing
    Public ReviewTime As Date = Nothing
#End Region
    ''' <summary>
    ''' Order matters: the position of each item becomes its idx in the saved result, and random
    ''' mode replaces this list with a shuffled copy.
    ''' </summary>
    Public QuestList As New List(Of clsExamQuest)
#Region "セーブデータから復元されるプロパティ"
    Public StartDateStr As String
#End Region
    Public FirstBoot As Boolean = True

    ''' <summary>
    ''' For the random exam this returns the shared random exam number rather than a real exam.
    ''' Otherwise it takes the first quest's ExamNo, and it returns 0 when the list is empty.
    ''' </summary>
    Public ReadOnly Property ExamNo As Short
        Get
            Dim _rtn As Short = 0

            If Me.IsRandom = True Then
                _rtn = clsMosBase.ExamRandomNo
            Else
                If Me.QuestList.Count >= 1 Then
                    _rtn = Me.QuestList(0).ExamNo
                End If
            End If

            Return _rtn
        End Get
    End Property

    ''' <summary>
    ''' On an empty QuestList no item fails the test, so this returns True.
    ''' </summary>
    Public ReadOnly Property IsAllRight As Boolean
        Get
            Dim _Quest As clsExamQuest

            For Each _Quest In Me.QuestList
                If _Quest.IsAllRight = False Then
                    Return False
                End If
            Next

            Return True
        End Get
    End Property

    ''' <summary>
    ''' True as soon as any quest has Check False; an empty list gives False.
    ''' </summary>
    Public ReadOnly Property IsCheckOffExist As Boolean
        Get
            Dim _Quest As clsExamQuest

            For Each _Quest In Me.QuestList
                If _Quest.Check = False Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property

    Public ReadOnly Property IsCheckOnExist As Boolean
        Get
            Dim _Quest As clsExamQuest

            For Each _Quest In Me.QuestList
                If _Quest.Check = True Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property

    Public ReadOnly Property IsMarkExist As Boolean
        Get
            Dim _Quest As clsExamQuest

            For Each _Quest In Me.QuestList
                If _Quest.Mark = True Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property

    ''' <summary>
    ''' One counter entry per standard skill; entry n-1 holds the counts for quests whose Standard
    ''' is n. It is rebuilt by _SetStandardList and reused by GetStandardCountList.
    ''' </summary>
    Protected _StandardList As New List(Of clsStandard)

#Region "WBSを自動進行するタイマー"
    ''' <summary>
    ''' WBS自動保存タイマーの制御
    ''' </summary>
    ''' <remarks></remarks>
    Public SaveEnabled As Boolean

    ''' <summary>
    ''' WBS自動保存の間隔（分単位）
    ''' </summary>
    ''' <remarks></remarks>
    Public SaveInterval As Integer
#End Region
    ''' <summary>
    ''' エラーチェック有無
    ''' </summary>
    ''' <remarks></remarks>
    Public ErrCheck As Boolean
    ''' <summary>
    ''' VBAコピーワーニング無視有無
    ''' </summary>
    ''' <remarks></remarks>
    Public VbaWarning As Integer
    ''' <summary>
    ''' ボタンクリックによる採点
    ''' </summary>
    ''' <remarks></remarks>
    Public PbpSaiten_Click As Boolean
    ''' <summary>
    ''' ボタンクリックによる終了
    ''' </summary>
    ''' <remarks></remarks>
    Public ExamExit_Click As Boolean

#Region "公開Function"
    ''' <summary>
    ''' 試験をセット
    ''' </summary>
    ''' <param name="examNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetQuest(ByVal examNo As Short) As Boolean
        Dim _TextXmlList As New List(Of System.Xml.XmlNode)
        Dim _TextXml As XmlDocument
        Dim _ExamNo As Integer

        ' Keeps one list slot per exam so that slot examNo-1 always belongs to exam examNo. Exams
        ' that are not needed get an empty XmlDocument in their slot, so indexing never shifts.
        For _ExamNo = 1 To clsMosBase.ExamQty
            ' The random exam number matches every exam, so in random mode all exam files are
            ' loaded; the random draw needs them all.
            If examNo = clsMosBase.ExamRandomNo Or examNo = _ExamNo Then
                _TextXml = clsXml.LoadXml(clsMosBase.GetExamTextFilePath(CShort(_ExamNo)), False)
                _TextXmlList.Add(clsXml.GetRootNode(_TextXml))
            Else
                _TextXmlList.Add(New XmlDocument())
            End If
        Next

        ' Cleared before branching because only the single-exam path calls SetExamXml to refill
        ' it.
        Me.Read = ""
        If examNo <> clsMosBase.ExamRandomNo Then
            ' 通常試行時
            '   問題数や順序の情報を格納
            If Me._SetExamQuestNoList(examNo, _TextXmlList(examNo - 1)) = False Then
                Return False
            End If
            ' 試験情報をセット
            If Me.SetExamXml(_TextXmlList(examNo - 1)) = False Then
                ' XMLの読み込みに失敗した場合
                Return False
            End If
        Else
            ' ランダム時
            '   問題数や順序の情報を格納
            If _SetRandomQuestNoList(_TextXmlList) = False Then
                Return False
            End If
        End If

        ' Set before SetQuestXml, because that method copies IsRandom onto every quest. Passing
        ' Nothing as the result means a fresh exam with no saved header to restore.
        Me.IsRandom = IIf(examNo <> clsMosBase.ExamRandomNo, False, True)
        If Me.SetQuestXml(_TextXmlList, Nothing) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 試験情報をセット（おもに本文と問題数）
    ''' </summary>
    ''' <param name="examXml"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetExamXml(examXml As Xml.XmlNode) As Boolean
        Dim _ReadHeadNode As XmlNode
        Dim _ReadNode As XmlNode

        Try
            ' Both nodes are optional, and a missing one leaves the current ReadHead or Read value
            ' unchanged.
            _ReadHeadNode = examXml.SelectSingleNode("./readHead")
            If IsNothing(_ReadHeadNode) = False Then
                Me.ReadHead = _ReadHeadNode.InnerText
            End If

            _ReadNode = examXml.SelectSingleNode("./read")
            If IsNothing(_ReadNode) = False Then
                Me.Read = _ReadNode.InnerText
            End If
        Catch ex As Exception

            logger.Error(ex.ToString())
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 問題情報をセット
    ''' </summary>
    ''' <param name="questXmlList">問題が記述されているXMLノードリスト</param>
    ''' <param name="resultXml">結果が記述されているXMLノード</param>
    ''' <returns></returns>
    ''' <remarks>問題がセットされたExamQuestに対して実施</remarks>
    Public Function SetQuestXml(questXmlList As List(Of System.Xml.XmlNode), resultXml As Xml.XmlNode) As Boolean
        ' QuestList must already be filled, by SetQuest or by SetResultQuestList, because this
        ' method only fills existing items.
        Dim _TargetQuestXml As XmlNode
        Dim _TargetResultXml As XmlNode

        Try
            '**************************************************************
            'ヘッダー部分を復元
            '**************************************************************
            If IsNothing(resultXml) = False Then
                '**************************************************************
                '試験No
                If CShort(resultXml.Attributes("examNo").Value) = clsMosBase.ExamRandomNo Then
                    Me.IsRandom = True
                Else
                    Me.IsRandom = False
                End If
                'タイムカウントなし
                Me.NoUseTimeCount = CBool(resultXml("noUseTimeCount").InnerText)
                '結果を使用
                Me.UseResult = CBool(resultXml("useResult").InnerText)
                '模範解答を使用
                Me.UseAnswer = CBool(resultXml("useAnswer").InnerText)
                '開始日時
                Me.StartDate = CDate(resultXml.Attributes("startDate").Value)
                '試験時間
                Me.ExamTime = CDate(resultXml("examTime").InnerText)
                'レビュー日
                If IsNothing(resultXml("reviewTime")) = False Then
                    Me.ReviewTime = CDate(resultXml("reviewTime").InnerText)
                End If
            End If

            '**************************************************************
            'クエスチョン部分を復元
            '**************************************************************
            For Each _ExamQuest In Me.QuestList
                _TargetQuestXml = Nothing
                _TargetResultXml = Nothing

                '**************************************************************
                '試験問題が記述されているquestノードを取得
                '※resultXmlが設定されている場合、その問題の情報も取得する
                _TargetQuestXml = clsXml.GetTargetNode(questXmlList(_ExamQuest.ExamNo - 1), _
                                                              "examItem", _
                                                              "idx", _
                                                              _ExamQuest.QuestNo)
                If IsNothing(resultXml) = False Then
                    ' Saved quests are matched by exam and question number, not by idx. The same
                    ' pair appearing twice would match the first node.
                    _TargetResultXml = resultXml.SelectSingleNode(String.Format("./quest[@examNo='{0}'][@questNo='{1}']", _ExamQuest.ExamNo, _ExamQuest.QuestNo))
                End If

                ' Only ever sets the flag on the quest; a quest that is already random is never
                ' switched back.
                If Me.IsRandom = True Then
                    _ExamQuest.IsRandom = True
                End If
                ' The first quest that fails stops the loop, so later quests stay unfilled.
                If _ExamQuest.SetQuestXml(_TargetQuestXml, _TargetResultXml) = False Then
                    ' XMLの読み込みに失敗した場合
                    Return False
                End If
            Next

        Catch ex As Exception
            logger.Error(ex.ToString())
            Return False
        End Try

        Return True


    End Function

    Public Function SetResultQuestList(resultXml As XmlNode) As Boolean

        Try
            ' QuestList is cleared on both sides of _SetStandardList, which leaves it empty and
            ' the standard counters fresh before the saved quests are read.
            Me.QuestList.Clear()
            Me._SetStandardList()
            Me.QuestList.Clear()
            Dim _QuestIdx As Integer = 1
            Dim _LoopFlag As Boolean = True

            ' Reads quest nodes with idx 1, 2, 3 and so on until one is not found. A gap in the
            ' numbering therefore ends the list early. Only exam, question and project numbers are
            ' restored here; SetQuestXml fills in the rest.
            Do While _LoopFlag
                _LoopFlag = False

                Dim _QuestXml As XmlNode = clsXml.GetTargetNode(resultXml, _
                                                 "quest", _
                                                 "idx", _
                                                 _QuestIdx)
                If IsNothing(_QuestXml) = False Then
                    Dim _NewQuest As New clsExamQuest
                    _NewQuest.ExamNo = CShort(_QuestXml.Attributes("examNo").Value)
                    _NewQuest.QuestNo = CShort(_QuestXml.Attributes("questNo").Value)
                    _NewQuest.ProjectNo = CShort(_QuestXml.Attributes("projectNo").Value)

                    Me.QuestList.Add(_NewQuest)

                    _QuestIdx += 1
                    _LoopFlag = True
                End If
            Loop

        Catch ex As Exception

            logger.Error(ex.ToString())
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 復習のために回答後指定された場合に、結果Xmlオブジェクトを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetResultXml(document As XmlDocument, ByVal isGetReview As Boolean) As Xml.XmlElement
        Dim _ExamNode As XmlElement
        Dim _ChildNode As XmlElement

        Try
            _ExamNode = document.CreateElement("exam")
            ' The value comes from ExamNo, so a random exam is saved under the random exam number.
            _ExamNode.SetAttribute("examNo", Me.ExamNo)
            _ExamNode.SetAttribute("startDate", Me.StartDate.ToString("yyyy/MM/dd HH:mm:ss"))

            _ChildNode = document.CreateElement("examTime")
            ' Date and Boolean values are turned into text by implicit conversion here, and
            ' SetQuestXml reads them back with CDate and CBool.
            _ChildNode.InnerText = Me.ExamTime
            _ExamNode.AppendChild(_ChildNode)

            If isGetReview = True Then
                _ChildNode = document.CreateElement("reviewTime")
                _ChildNode.InnerText = Me.ReviewTime
                _ExamNode.AppendChild(_ChildNode)
            End If

            _ChildNode = document.CreateElement("rate")
            ' The rate is saved as a whole number after CInt; it is not read back by SetQuestXml.
            _ChildNode.InnerText = CInt(Me.GetAnswerRate())
            _ExamNode.AppendChild(_ChildNode)

            _ChildNode = document.CreateElement("noUseTimeCount")
            _ChildNode.InnerText = Me.NoUseTimeCount
            _ExamNode.AppendChild(_ChildNode)

            _ChildNode = document.CreateElement("useResult")
            _ChildNode.InnerText = Me.UseResult
            _ExamNode.AppendChild(_ChildNode)

            _ChildNode = document.CreateElement("useAnswer")
            _ChildNode.InnerText = Me.UseAnswer
            _ExamNode.AppendChild(_ChildNode)

            ' startQuestIndex and reviewTime are written only for a review save.
            If isGetReview = True Then
                _ChildNode = document.CreateElement("startQuestIndex")
                _ChildNode.InnerText = Me.StartQuestIndex
                _ExamNode.AppendChild(_ChildNode)
            End If

            For _QuestIndex As Integer = 0 To Me.QuestList.Count - 1
                Dim _QestResultData As XmlElement = Me.QuestList(_QuestIndex).GetResultXml(document, isGetReview)

                ' idx is the 1-based list position, which is the key SetResultQuestList reads in
                ' order when a result is restored.
                _QestResultData.SetAttribute("idx", _QuestIndex + 1)
                _ExamNode.AppendChild(_QestResultData)
            Next

        Catch ex As Exception

            logger.Error(ex.ToString())
            ' Any failure while building the element returns Nothing instead of a partial element,
            ' so callers must check for it.
            Return Nothing
        End Try

        Return _ExamNode
    End Function

    ''' <summary>
    ''' 問題毎の標準スキルカウントデータを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetStandardCountList() As List(Of clsStandard)
        Dim _StandardNo As Integer
        Dim _Quest As clsExamQuest

        '標準スキルカウンターをゼロクリア
        For _No As Integer = 0 To Me._StandardList.Count - 1
            Me._StandardList(_No).CaseCount = 0
            Me._StandardList(_No).RightCount = 0
        Next

        For Each _Quest In Me.QuestList
            ' A quest with Standard 0 or less counts toward no skill and therefore toward neither
            ' side of the answer rate.
            If _Quest.Standard < 1 Then
                ' 標準スキルが設定されていない場合はカウントしない
                Continue For
            End If
            ' The standard is turned into a 0-based index. A Standard larger than the number of
            ' entries throws here, and nothing in this method catches it.
            _StandardNo = _Quest.Standard - 1

            With Me._StandardList(_StandardNo)
                '標準スキルの問題数をカウントアップ
                .CaseCount += 1
            End With

            ' A timed-out quest still counts as a case but never as right, so it lowers the rate.
            If _Quest.IsTimeOut = False And _Quest.Result = clsResult.ResultTypes.Right Then
                With Me._StandardList(_StandardNo)
                    '正解数をカウントアップ
                    .RightCount += 1
                End With
            End If
        Next

        Return Me._StandardList
    End Function

    ''' <summary>
    ''' 合格率を返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAnswerRate() As Double
        Dim _StandardSkillList As List(Of clsStandard)
        Dim _RightCount As Integer = 0
        Dim _Quest As Integer

        ' The totals come from the per-standard counts, so only quests that have a standard count
        ' toward the rate.
        _StandardSkillList = Me.GetStandardCountList()

        For Each _StandardSkill In _StandardSkillList
            _RightCount += _StandardSkill.RightCount
            _Quest += _StandardSkill.CaseCount
        Next

        ' With no counted quests the rate is 0 rather than a division by zero. For example, 7
        ' right out of 9 gives 700 / 9 = 77.78 before it goes to ToHalfAdjust with 0.
        If _Quest > 0 Then
            Return clsCommon.ToHalfAdjust((CInt(_RightCount * 100) / _Quest), 0)
        Else
            Return 0
        End If
    End Function
#End Region

#Region "非公開Sub、Function"
    Private Sub _SetStandardList()
        Dim _Standard As clsStandard

        Me._StandardList.Clear()

        For _No As Integer = 0 To clsMos.StandardList.Length - 1
            _Standard = New clsStandard
            ' No is 1-based to match the Standard value stored on each quest.
            _Standard.No = _No + 1
            _Standard.Title = clsMos.StandardList(_No)
            Me._StandardList.Add(_Standard)
        Next
    End Sub

    ''' <summary>
    ''' 試験を構成する問題リストをXMLファイルを参照して構築する
    ''' </summary>
    ''' <param name="questXml">試験問題情報が記述されているXML</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function _SetExamQuestNoList(ByVal examNo As Short, questXml As XmlNode) As Boolean
        ' Only QuestNo is taken from each examItem; project, task and standard stay at their
        ' defaults. A non-numeric idx throws from CShort, and neither this method nor SetQuest
        ' catches it.
        Dim _ChildNode As XmlNode
        Dim _ExamQuest As clsExamQuest

        Me.QuestList.Clear()
        Me._SetStandardList()
        ' Non-examItem children such as readHead and read are skipped, so the list order follows
        ' the examItem nodes alone.
        For Each _ChildNode In questXml.ChildNodes
            If _ChildNode.Name = "examItem" Then
                _ExamQuest = New clsExamQuest
                _ExamQuest.ExamNo = examNo
                _ExamQuest.QuestNo = CShort(_ChildNode.Attributes("idx").Value)
                Me.QuestList.Add(_ExamQuest)
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' ランダム試験を構成する問題リストをXMLファイルを参照して構築する
    ''' </summary>
    ''' <param name="questXmlList">試験問題情報が記述されているXMLのリスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function _SetRandomQuestNoList(ByVal questXmlList As List(Of System.Xml.XmlNode)) As Boolean
        Dim _Random As New Random
        Dim _ExamIsReset As Boolean = True
        Dim _ChildNode As XmlNode
        Dim _ExamQuest As clsExamQuest
        Dim _refQuestXml As XmlNode
        Dim _ProjectNo As Integer
        Dim _TaskNo As Integer
        Dim _StandardNo As Integer

        Me.QuestList.Clear()
        Me._SetStandardList() '全てのstandardNoをいれたリスト
        Me.IsRandom = True 'ランダムフラグ立てる

        Dim _EnumQuestList As New List(Of clsExamQuest)

        ' Buckets are indexed by exam slot, then by project attribute minus one, with eight
        ' buckets per exam. A project value above 8 or below 1 falls outside them and throws.
        Dim _Prjs As New List(Of List(Of List(Of clsExamQuest)))
        Dim _examNo As Short = 1

        ' _examNo follows the list position, so a quest's ExamNo equals its slot index plus one.
        ' SetQuestXml relies on this when it indexes questXmlList.
        For Each _refQuestXml In questXmlList
            Dim _prjTasks As New List(Of List(Of clsExamQuest))

            'タスクリストの初期化 タスクが1から8まであると考える
            For _task As Integer = 1 To 8
                _prjTasks.Add(New List(Of clsExamQuest))
            Next
            _Prjs.Add(_prjTasks)

            For Each _ChildNode In _refQuestXml.ChildNodes
                If _ChildNode.Name = "examItem" Then
                    _ExamQuest = New clsExamQuest
                    _ExamQuest.ExamNo = _examNo
                    _ExamQuest.QuestNo = CShort(_ChildNode.Attributes("idx").Value)
                    _ExamQuest.ProjectNo = CShort(_ChildNode.Attributes("project").Value)
                    _ExamQuest.Task = CShort(_ChildNode.Attributes("task").Value)
                    _ExamQuest.Standard = CShort(_ChildNode.Attributes("standard").Value)

                    ' Exams that were not loaded are empty documents with no children, so their
                    ' buckets stay empty and are never chosen, because the size checks below fail.
                    Dim _taskAttribute As XmlAttribute = _ChildNode.Attributes("project")
                    If Not IsNothing(_taskAttribute) Then
                        _ProjectNo = _taskAttribute.Value
                        _Prjs(_examNo - 1)(_ProjectNo - 1).Add(_ExamQuest)
                    End If
                End If
            Next
            _examNo += 1
        Next

        Dim _ExamIsTenkei As Boolean = False  '展開図問題フラグ
        Dim _IsCanChange2010_4_7 As Boolean = False
        Dim _IsRange As Boolean = False
        Dim _Duplication As Boolean = False
        Dim _LoopMax As Integer = 0
        Dim _TestProjectData As List(Of clsExamQuest) = New List(Of clsExamQuest)

        ' Each pass draws a whole candidate exam from scratch and repeats until the standard-skill
        ' and count checks at the end pass. _pjtTaskNo is declared inside the loop, so each pass
        ' starts with no buckets used.
        While _ExamIsReset 'フラグ確認

            QuestList.Clear() 'クエストリストのリセット
            Dim _flg As Boolean = True
            Dim _prjNo As New ArrayList
            Dim _pjtTaskNo As New ArrayList 'プロジェクトタスクを格納
            Dim _AllSelectQuest As List(Of clsExamQuest)
            Dim _PrjIDX As Integer = 0

            While _flg  '選択したプロジェクトタスクが3つになるとfalseになる

                Dim _selectCount As Integer = 0
                Dim _PrjValue As Integer

                ' A random exam slot and a random bucket 0-7 are chosen. The key is slot * 10 +
                ' bucket, which is unique because the bucket is below 10; for example, slot 2,
                ' bucket 5 gives 25.
                _PrjValue = _Random.Next(0, _Prjs.Count) 'プロジェクト
                _TaskNo = _Random.Next(0, 8) 'task
                _PrjIDX = _PrjValue * 10 + _TaskNo

                _ProjectNo = 0
                If Not (_pjtTaskNo.Contains(_PrjIDX)) Then
                    _AllSelectQuest = New List(Of clsExamQuest)
                    Dim _SelectQuests As New List(Of clsExamQuest)

                    For Each _Q In _Prjs(_PrjValue)(_TaskNo)

                        ' The first phase accepts only buckets of exactly six quests. Buckets of
                        ' any other size are skipped without being recorded, so they can be drawn
                        ' again.
                        If _Prjs(_PrjValue)(_TaskNo).Count <> 6 Then
                            Exit For
                        End If

                        ' A quest already in QuestList clears _Duplication, and the whole bucket
                        ' is then rejected.
                        For _No As Integer = 0 To QuestList.Count - 1
                            If QuestList.Count <> 0 AndAlso _Q.ExamNo = QuestList(_No).ExamNo AndAlso _Q.QuestNo = QuestList(_No).QuestNo Then
                                _Duplication = False
                            End If
                        Next

                        If _Duplication = False Then
                            Exit For
                        End If

                        If _Duplication = True Then
                            ' ProjectIndex numbers the accepted buckets from 1 in the order they
                            ' are picked; ShuffleQuestData later renumbers them.
                            _Q.ProjectIndex = _pjtTaskNo.Count + 1
                            _SelectQuests.Add(_Q)
                        End If
                    Next

                    If _Duplication = True AndAlso _SelectQuests.Count <> 0 Then
                        QuestList.AddRange(_SelectQuests)
                        _pjtTaskNo.Add(_PrjIDX)
                    End If
                    ' The flag is reset to True after every new key is tried, so one bucket's
                    ' rejection does not carry over to the next.
                    _Duplication = True
                End If
                ' This phase ends once three buckets are accepted, which gives 3 × 6 = 18 quests.
                If _pjtTaskNo.Count = 3 Then
                    _flg = False
                End If
            End While

            Dim _prjTaskTenkei As Boolean = False

            ' At least one of the first three buckets must hold a quest from one of these fixed
            ' exam and question ranges. If none does, Continue While throws this draw away and
            ' starts over.
            For i As Integer = 0 To QuestList.Count - 1
                If (QuestList(i).ExamNo = 1 AndAlso QuestList(i).QuestNo >= 7 AndAlso QuestList(i).QuestNo <= 12) _
                    Or (QuestList(i).ExamNo = 2 AndAlso QuestList(i).QuestNo >= 1 AndAlso QuestList(i).QuestNo <= 6) _
                        Or (QuestList(i).ExamNo = 2 AndAlso QuestList(i).QuestNo >= 18 AndAlso QuestList(i).QuestNo <= 23) _
                        Or (QuestList(i).ExamNo = 3 AndAlso QuestList(i).QuestNo >= 30 AndAlso QuestList(i).QuestNo <= 35) _
                        Or (QuestList(i).ExamNo = 4 AndAlso QuestList(i).QuestNo >= 24 AndAlso QuestList(i).QuestNo <= 29) _
                        Or (QuestList(i).ExamNo = 5 AndAlso QuestList(i).QuestNo >= 1 AndAlso QuestList(i).QuestNo <= 6) _
                        Or (QuestList(i).ExamNo = 5 AndAlso QuestList(i).QuestNo >= 25 AndAlso QuestList(i).QuestNo <= 30) Then
                    _prjTaskTenkei = True
                    Exit For
                End If
            Next
            If _prjTaskTenkei = False Then
                Continue While
            End If

            _flg = True
            ' The second phase takes buckets of exactly five quests until six buckets in total are
            ' used, adding 3 × 5 = 15 quests for 33 in all.
            While _flg  '選択したプロジェクトタスクが6つになるとfalseになる

                Dim _selectCount As Integer = 0
                Dim _PrjValue As Integer

                _PrjValue = _Random.Next(0, _Prjs.Count) 'プロジェクト
                _TaskNo = _Random.Next(0, 8) 'task
                _PrjIDX = _PrjValue * 10 + _TaskNo

                _ProjectNo = 0
                If Not (_pjtTaskNo.Contains(_PrjIDX)) Then
                    _AllSelectQuest = New List(Of clsExamQuest)
                    Dim _SelectQuests As New List(Of clsExamQuest)

                    For Each _Q In _Prjs(_PrjValue)(_TaskNo)

                        If _Prjs(_PrjValue)(_TaskNo).Count <> 5 Then
                            Exit For
                        End If

                        For _No As Integer = 0 To QuestList.Count - 1
                            If QuestList.Count <> 0 AndAlso _Q.ExamNo = QuestList(_No).ExamNo AndAlso _Q.QuestNo = QuestList(_No).QuestNo Then
                                _Duplication = False
                            End If
                        Next

                        If _Duplication = False Then
                            Exit For
                        End If

                        If _Duplication = True Then
                            _Q.ProjectIndex = _pjtTaskNo.Count + 1
                            _SelectQuests.Add(_Q)
                        End If
                    Next

                    If _Duplication = True AndAlso _SelectQuests.Count <> 0 Then
                        QuestList.AddRange(_SelectQuests)
                        _pjtTaskNo.Add(_PrjIDX)
                    End If
                    _Duplication = True
                End If
                If _pjtTaskNo.Count = 6 Then
                    _flg = False
                End If
            End While

            _flg = True
            ' The third phase takes buckets of exactly one quest until eight buckets are used,
            ' adding 2 more for 35 in all.
            While _flg  '選択したプロジェクトタスクが8つになるとfalseになる

                Dim _selectCount As Integer = 0
                Dim _PrjValue As Integer

                _PrjValue = _Random.Next(0, _Prjs.Count) 'プロジェクト
                _TaskNo = _Random.Next(0, 8) 'task
                _PrjIDX = _PrjValue * 10 + _TaskNo

                _ProjectNo = 0
                If Not (_pjtTaskNo.Contains(_PrjIDX)) Then
                    _AllSelectQuest = New List(Of clsExamQuest)
                    Dim _SelectQuests As New List(Of clsExamQuest)

                    For Each _Q In _Prjs(_PrjValue)(_TaskNo)

                        If _Duplication = False Then
                            Exit For
                        End If

                        If _Prjs(_PrjValue)(_TaskNo).Count <> 1 Then
                            Exit For
                        End If

                        For _No As Integer = 0 To QuestList.Count - 1
                            If QuestList.Count <> 0 AndAlso _Q.ExamNo = QuestList(_No).ExamNo AndAlso _Q.QuestNo = QuestList(_No).QuestNo Then
                                _Duplication = False
                            End If
                        Next

                        If _Duplication = False Then
                            Exit For
                        End If

                        _Q.ProjectIndex = _pjtTaskNo.Count + 1
                        _SelectQuests.Add(_Q)
                    Next

                    If _Duplication = True AndAlso _SelectQuests.Count <> 0 Then
                        QuestList.AddRange(_SelectQuests)
                        _pjtTaskNo.Add(_PrjIDX)
                    End If
                    ' Here the stop check sits inside the new-key branch; the count can only
                    ' change there, so the effect is the same as in the earlier phases.
                    If _pjtTaskNo.Count = 8 Then
                        _flg = False
                    End If
                    _Duplication = True
                End If
            End While

            '標準スキルの重複チェック
            Dim _standards As New ArrayList

            ' Counts the distinct Standard values among the drawn quests.
            For Each _Q In QuestList
                If Not (_standards.Contains(_Q.Standard)) Then
                    _standards.Add(_Q.Standard)
                End If
            Next

            ' The draw is kept only if it spans at most six distinct standards and holds exactly
            ' 35 quests; otherwise the outer loop draws again.
            If _standards.Count <= 6 And Me.QuestList.Count = 35 Then
                _ExamIsReset = False
            End If

        End While

        ' QuestList is replaced by a new list in which whole buckets keep their inner order but
        ' the buckets themselves are reordered at random.
        QuestList = ShuffleQuestData(QuestList)
        Return True

    End Function

    ''' <summary>
    ''' One run of consecutive quests that share ExamNo and ProjectNo; ShuffleQuestData moves each
    ''' run as a unit.
    ''' </summary>
    Private Class PrjData
        Public Property ExamNo As Integer = 0
        Public Property ProjectNo As Integer = 0
        Public Property QuestList As New List(Of clsExamQuest)
    End Class

    Private Function ShuffleQuestData(data As List(Of clsExamQuest)) As List(Of clsExamQuest)
        Dim _QuestList As New List(Of clsExamQuest)
        Dim _PrjDataList As New List(Of PrjData)
        Dim _PrjData As New PrjData

        'データからプロジェクト単位での群を構成
        For Each _Q In data
            ' Grouping depends on input order: a new group starts whenever the exam or project
            ' changes. The first group starts because the initial holder has ExamNo 0 and
            ' ProjectNo 0.
            If _Q.ExamNo = _PrjData.ExamNo And _Q.ProjectNo = _PrjData.ProjectNo Then
                _PrjData.QuestList.Add(_Q)
            Else
                If _PrjData.QuestList.Count > 0 Then
                    _PrjDataList.Add(_PrjData)
                End If
                _PrjData = New PrjData
                _PrjData.ExamNo = _Q.ExamNo
                _PrjData.ProjectNo = _Q.ProjectNo
                _PrjData.QuestList.Add(_Q)

            End If
        Next
        ' The run still open when the loop ends is added here, or its quests would be lost.
        If _PrjData.QuestList.Count > 0 Then
            _PrjDataList.Add(_PrjData)
        End If

        Dim _Random As New Random
        Dim _RndIdx As Integer
        Dim _PrjIdx As Integer = 1
        Do While _QuestList.Count < data.Count
            ' This gives an index from 0 to count-1. For example, with 8 groups Next(-7, 7)
            ' returns -7 to 6, and the absolute value is 0 to 7. With one group left, Next(0, 0)
            ' returns 0.
            _RndIdx = Math.Abs(_Random.Next((_PrjDataList.Count - 1) * -1, _PrjDataList.Count - 1))
            For Each _Q In _PrjDataList(_RndIdx).QuestList
                ' ProjectIndex is renumbered 1, 2, 3 and so on in the shuffled order of the
                ' groups.
                _Q.ProjectIndex = _PrjIdx
                _QuestList.Add(_Q)
            Next
            _PrjIdx += 1
            ' Taking the group out means it cannot be picked again. The loop ends once every input
            ' quest has been copied.
            _PrjDataList.RemoveAt(_RndIdx)
        Loop

        Return _QuestList
    End Function
#End Region
End Class
