''' <summary>
''' 出題問題に関連する標準情報を提供するクラスです。
''' </summary>
Public Class clsStandard

    ''' <summary>
    ''' オペレーションの大分類を表す番号プロパティです。
    ''' </summary>
    Public No As Integer = 0


    ''' <summary>
    ''' オペレーションの大分類のタイトルプロパティです。
    ''' </summary>
    Public Title As String = ""

    ''' <summary>
    ''' 分類ごとの問題数を表すプロパティです。
    ''' </summary>
    Public CaseCount As Integer = 0

    ''' <summary>
    ''' 分類ごとの正解数を表すプロパティです。
    ''' </summary>
    Public RightCount As Integer = 0


    ''' <summary>
    ''' 分類ごとの正解率を取得します。
    ''' </summary>
    Public Function GetRightRate() As Integer
        Dim result As Integer = 0

        If Me.CaseCount > 0 Then
            ' A count of zero returns 0 instead of dividing by zero. For 3 right of 7, 300 / 7 =
            ' 42.857… is passed to ToHalfAdjust with 0 digits.
            result = clsCommon.ToHalfAdjust(Me.RightCount * 100 / Me.CaseCount, 0)
        End If

        Return result
    End Function
End Class
