''' <summary>
''' 試験画面の問題番号の見出し（ucAnswerExamQuest.SetData の引数の型）
''' </summary>
Public Class ucExamQuestIndex

End Class
