''' <summary>
''' 採点結果ダイアログ（dlgResultQuestes）に並べる、タスク一つ分の結果表示
''' </summary>
''' <remarks>タスク番号（Label1）と正誤の画像（picResult）は呼び出し側が設定する</remarks>
Public Class ucResultQuestDialog

End Class
