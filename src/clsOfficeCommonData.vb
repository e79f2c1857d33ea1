''' <summary>
''' Exposes ValueForUserName as a public two-element array of fixed strings.
''' </summary>
Public Class clsOfficeCommonData


    '    次の項目を入力してください。
    '    上記の入力後に名前が表示されないことを確認し、戻ります。
    Public ValueForUserName() As String = {
       "役職　青木真理",
       "上記の入力後に名前が表示されないことを確認し、戻ります。"}

End Class
