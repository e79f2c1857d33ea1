''' <summary>
''' 試験時間を計測するクラスです。
''' 経過時間（UseTime）は日付部分を使わない Date で持ち、HH:mm:ss で表示します。
''' </summary>
Public Class clsExamTimer

    ''' <summary>
    ''' 試験時間（50分）
    ''' </summary>
    Private Shared ReadOnly _LimitTime As New TimeSpan(0, 50, 0)

    ''' <summary>
    ''' 表示できる最大の経過時間（HH:mm:ss が一日を超えないところまで）
    ''' </summary>
    Private Shared ReadOnly _MaxViewTime As New TimeSpan(23, 59, 59)

    ''' <summary>
    ''' 試験中に動いている時計
    ''' </summary>
    Public _Timer As New Stopwatch

    ''' <summary>
    ''' 一時停止中に動いている時計
    ''' </summary>
    Private _StopTimer As New Stopwatch

    ''' <summary>
    ''' UseTime で設定された、この時計で計る前の経過時間
    ''' </summary>
    Private _BaseTime As TimeSpan = TimeSpan.Zero

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="isStop">True のとき止まったまま作成する（時間の表示にだけ使う場合）</param>
    Public Sub New(ByVal isStop As Boolean)
        If Not isStop Then
            _Timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' 経過時間
    ''' </summary>
    Public Property UseTime As Date
        Get
            Dim elapsed As TimeSpan = _BaseTime + _Timer.Elapsed

            If elapsed > _MaxViewTime Then
                elapsed = _MaxViewTime
            End If

            Return Date.MinValue + elapsed
        End Get
        Set(value As Date)
            ' 設定した時間から計り直す。動いているかどうかはそのまま
            _BaseTime = value - Date.MinValue
            If _Timer.IsRunning Then
                _Timer.Restart()
            Else
                _Timer.Reset()
            End If
        End Set
    End Property

    ''' <summary>
    ''' 試験時間を過ぎたか
    ''' </summary>
    Public ReadOnly Property IsTimeOver As Boolean
        Get
            Return (UseTime - Date.MinValue) >= _LimitTime
        End Get
    End Property

    ''' <summary>
    ''' 一時停止
    ''' </summary>
    Public Sub Pause()
        _Timer.Stop()
        _StopTimer.Start()
    End Sub

    ''' <summary>
    ''' 再開
    ''' </summary>
    Public Sub Restart()
        _StopTimer.Stop()
        _Timer.Start()
    End Sub

    ''' <summary>
    ''' 経過時間をゼロに戻して止める
    ''' </summary>
    Public Sub Reset()
        _BaseTime = TimeSpan.Zero
        _Timer.Reset()
        _StopTimer.Reset()
    End Sub

    ''' <summary>
    ''' 表示できる最大の時間に達したか
    ''' </summary>
    Public Function IsOverMaxViewTime() As Boolean
        Return (UseTime - Date.MinValue) >= _MaxViewTime
    End Function

    ''' <summary>
    ''' 試験バーの時計に表示する残り時間（HH:mm:ss）。時間を過ぎた後は超過時間に "-" を付ける
    ''' </summary>
    Public Function GetTimeString() As String
        Dim remain As TimeSpan = _LimitTime - (UseTime - Date.MinValue)

        If remain < TimeSpan.Zero Then
            Return "-" & (Date.MinValue - remain).ToString("HH:mm:ss")
        End If

        Return (Date.MinValue + remain).ToString("HH:mm:ss")
    End Function

    ''' <summary>
    ''' 結果画面に表示する経過時間（HH:mm:ss）
    ''' </summary>
    Public Function GetResultTimeString() As String
        Return UseTime.ToString("HH:mm:ss")
    End Function

    ''' <summary>
    ''' 一時停止していた時間（秒）
    ''' </summary>
    Public Function _GetStopTime() As Long
        Return CLng(Math.Floor(_StopTimer.Elapsed.TotalSeconds))
    End Function

End Class
