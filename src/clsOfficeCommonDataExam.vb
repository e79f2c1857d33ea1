''' <summary>
''' Holds the same two-element ValueForUserName array as clsOfficeCommonData.
''' </summary>
Public Class clsOfficeCommonDataExam

    Public ValueForUserName() As String = {
         "役職　青木真理",
         "上記の入力後に名前が表示されないことを確認し、戻ります。"}
End Class
