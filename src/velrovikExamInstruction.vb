''' <summary>
''' 試験の説明画面（試験画面が型として持つだけで、表示しない）
''' </summary>
Public Class velrovikExamInstruction

End Class
