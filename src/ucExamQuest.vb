''' <summary>
''' 試験画面の問題一覧の一問（見直しチェックと解答アニメボタン）
''' </summary>
Public Class ucExamQuest

    '問題Index
    Public QuestIndex As Integer

End Class
