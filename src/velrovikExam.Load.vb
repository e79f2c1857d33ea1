Imports System.IO

Partial Public Class velrovikExam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 試験開始：出題する問題コンテナ、試験時間、開始日時を用意して最初の問題を開く
    ''' （新しい試験、中断した試験の復元、結果画面からの再挑戦）
    ''' </summary>
    Private Sub velrovikExam_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' バックアップは試験画面を閉じると消えるので、開始時にあれば復元
        Dim isRestore As Boolean = clsBackup.IsExist

        ' On restore the selection loop and the StartDate stamp are skipped, because the
        ' containers and the exam both come from the backup.
        If isRestore Then
            ' 見直しモード、問題コンテナ、再開位置はバックアップから（コンテナは読み直した試験の問題を指す）
            Dim backup As New clsBackup
            _StartMenu.Exam = backup.ReadBackupXml()
            ReviewMode = backup.ReviewMode
            _QuestContainerList = backup.QuestContainerList
            _QuestContainerIndex = backup.QuestIndex
        Else
            ' QuestIndex は試験の問題リストでの位置
            For i As Integer = 0 To _StartMenu.Exam.QuestList.Count - 1
                Dim quest As clsExamQuest = _StartMenu.Exam.QuestList(i)
                Dim isTarget As Boolean = True

                ' 再挑戦は結果画面のチェック、付箋、正誤で問題を選ぶ
                Select Case ReviewMode
                    Case ReviewModes.Project, ReviewModes.Pertask, ReviewModes.CheckOn
                        isTarget = quest.Check
                    Case ReviewModes.Mark
                        isTarget = quest.Mark
                    Case ReviewModes.Miss
                        isTarget = Not quest.IsAllRight
                End Select
                If isTarget Then
                    _QuestContainerList.Add(New clsExamQuestContainer With {.QuestIndex = i, .ExamQuest = quest})
                End If
            Next

            ' Number mode keeps every question, so a container's position equals its QuestList
            ' position and StartQuestIndex can be used as the container index directly.
            If ReviewMode = ReviewModes.Number Then
                _QuestContainerIndex = _StartMenu.Exam.StartQuestIndex
            End If
            ' For a review, StartDate keeps its earlier value.
            If Not IsReview Then
                _StartMenu.Exam.StartDate = Date.Now
            End If
        End If

        ' 再挑戦は前回までの再挑戦時間から、復元は中断時の試験時間から計る
        ExamTime = New clsExamTimer(False)
        ' IsReview is tested first, so a restored review resumes from ReviewTime. A new exam that
        ' is not a review keeps the timer's initial value.
        If IsReview Then
            ExamTime.UseTime = _StartMenu.Exam.ReviewTime
        ElseIf isRestore Then
            ExamTime.UseTime = _StartMenu.Exam.ExamTime
        End If

        ' A stored StartDateStr takes precedence. Otherwise StartDate is formatted as 14 digits
        ' with no separators, from year down to seconds.
        If _StartMenu.Exam.StartDateStr Is Nothing Then
            timeStr = _StartMenu.Exam.StartDate.ToString("yyyyMMddHHmmss")
        Else
            timeStr = _StartMenu.Exam.StartDateStr
        End If
        exambackup = Path.Combine(clsMosBase.GetHistoyFolderPath(), "backup")

        If _StartMenu.Exam.IsRandom Then
            lblTitle.Text = "ランダム試験"
        Else
            lblTitle.Text = String.Format("第{0}回模擬試験", _StartMenu.Exam.ExamNo)
        End If
        ' Label2 is shown only while reviewing.
        Label2.Visible = IsReview
        ' 時間を計らない試験ではタイマーを表示しない
        If _StartMenu.Exam.NoUseTimeCount Then
            lblTime.Visible = False
            TimeBorder.Visible = False
        End If
        ' 問題文の表示先。setTextWithUnderLine はここにある TextBlock を作り直して問題文を表示する
        labelBase.Child = createText(createTextBlock())

        ' 復元時の退避ファイルには中断前のユーザー設定が残っている
        If Not isRestore Then
            _userSettingsEvacute()
        End If
        _mosSettingsReflect()

        ' IsFormLoaded becomes True only after the first question has been opened.
        _QuestStart(isRestore)
        IsFormLoaded = True

        ' The timers are enabled last, once the containers, the exam timer and the first question
        ' are all in place.
        timExamCount.Enabled = True
        timOfficeSize.Enabled = True
        timOfficeSaveCheck.Enabled = True
    End Sub

End Class
