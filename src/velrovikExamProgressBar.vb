''' <summary>
''' 試験終了時の採点の進み具合を表示する画面
''' </summary>
Public Class velrovikExamProgressBar

    ''' <summary>
    ''' 採点する問題の数を設定し、進み具合を最初に戻す
    ''' </summary>
    ''' <param name="count">採点する問題の数</param>
    Public Sub setExamQuentity(ByVal count As Integer)
        prgExam.Maximum = count
        prgExam.Value = 0
    End Sub

    ''' <summary>
    ''' 採点の済んだ問題の数だけ進める
    ''' </summary>
    ''' <param name="step">採点の済んだ問題の数</param>
    Public Sub countExamNumber(ByVal [step] As Integer)
        prgExam.Increment([step])
        ' 採点中は画面の更新が止まるため、ここで描画する
        Me.Refresh()
    End Sub

End Class
