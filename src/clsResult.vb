''' <summary>
''' 問題の解答結果を提供するクラスです。
''' </summary>
Public Class clsResult

    ''' <summary>
    ''' 解答結果の種類を定義します。
    ''' </summary>
    Public Enum ResultTypes As Short
        ''' <summary>
        ''' 未解答を表します。
        ''' </summary>
        None = 0
        ''' <summary>
        ''' 正解を表します。
        ''' </summary>
        Right = 1
        ''' <summary>
        ''' 不正解を表します。
        ''' </summary>
        Miss = 2
    End Enum

    ''' <summary>
    ''' Accumulated outcome, starting as None, the enum's default value.
    ''' </summary>
    Private _Result As ResultTypes

    ''' <summary>
    ''' ブール値の試験結果から解答結果の種類を返す関数です。
    ''' </summary>
    Public Shared Function CResult(ByVal result As Boolean) As ResultTypes

        ' Maps True to Right and False to Miss; None is never returned.
        If result Then
            Return ResultTypes.Right
        Else
            Return ResultTypes.Miss
        End If
    End Function

    ''' <summary>
    ''' 任意の試験問題の解答結果が正解かを示すプロパティです。
    ''' </summary>
    Public ReadOnly Property IsRight() As Boolean
        Get
            If _Result = ResultTypes.Right Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' 解答結果をクリアするメソッドです。
    ''' </summary>
    Public Function Clear() As ResultTypes
        _Result = ResultTypes.None
        Return _Result
    End Function

    ''' <summary>
    ''' 解答結果を追加するメソッドです。
    ''' </summary>
    Public Function AddResult(ByVal result As Boolean) As ResultTypes
        ' Miss is sticky: True only upgrades None to Right, and False always sets Miss. Adding
        ' True, False, True gives Right, Miss, Miss; only Clear returns to None.
        If result And _Result = ResultTypes.None Then
            _Result = ResultTypes.Right
        ElseIf result = False Then
            _Result = ResultTypes.Miss
        End If
        Return _Result
    End Function
End Class
