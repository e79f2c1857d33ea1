Imports System.Threading

Public Class ExamTimerTests

    ''' <summary>
    ''' Elapsed time is held as a Date counted from Date.MinValue, so its time of day is the elapsed
    ''' time.
    ''' </summary>
    Private Shared Function Elapsed(hours As Integer, minutes As Integer, seconds As Integer) As Date
        Return Date.MinValue + New TimeSpan(hours, minutes, seconds)
    End Function

    <Fact>
    Public Sub ClockShowsRemainingTimeOnTheBarAndElapsedTimeOnTheResult()
        ' The result screen makes a stopped clock only to format the exam's saved time.
        Dim tmr As New MOS2019.clsExamTimer(True)
        tmr.UseTime = Elapsed(0, 12, 34)
        Assert.False(tmr._Timer.IsRunning())
        ' The bar shows the time left out of fifty minutes: 50:00 - 12:34 = 37:26.
        Assert.Equal("00:37:26", tmr.GetTimeString())
        Assert.Equal("00:12:34", tmr.GetResultTimeString)
        Assert.False(tmr.IsTimeOver)
    End Sub

    <Fact>
    Public Sub TimeIsOverAfterFiftyMinutesAndTheBarThenShowsTheOvertime()
        Dim tmr As New MOS2019.clsExamTimer(True)
        tmr.UseTime = Elapsed(0, 49, 59)
        Assert.False(tmr.IsTimeOver)
        tmr.UseTime = Elapsed(0, 50, 0)
        ' Exactly fifty minutes already counts as over.
        Assert.True(tmr.IsTimeOver)
        Assert.Equal("00:00:00", tmr.GetTimeString())
        tmr.UseTime = Elapsed(1, 1, 30)
        ' Past the limit the bar shows the overtime with a minus sign: 1:01:30 - 50:00 = 11:30.
        Assert.Equal("-00:11:30", tmr.GetTimeString())
        Assert.Equal("01:01:30", tmr.GetResultTimeString)
    End Sub

    <Fact>
    Public Sub PauseHoldsTheClockAndCountsTheStoppedSeconds()
        ' The exam window's clock runs from its start and goes on from a restored time.
        Dim tmr As New MOS2019.clsExamTimer(False)
        tmr.UseTime = Elapsed(0, 20, 0)
        Assert.True(tmr._Timer.IsRunning())
        tmr.Pause()
        Dim held As Date = tmr.UseTime
        ' While paused for over a second, UseTime does not move and the stopped time counts at
        ' least one second.
        Thread.Sleep(1100)
        Assert.Equal(held, tmr.UseTime)
        Assert.True(tmr._GetStopTime() >= 1)
        tmr.Restart()
        Thread.Sleep(50)
        Assert.True(tmr.UseTime > held)
        ' Restart continues from the held value, so after 50 ms the time is above it but still
        ' below 20:01.
        Assert.True(tmr.UseTime < Elapsed(0, 20, 1))
        ' Reset clears both the used time and the stopped seconds.
        tmr.Reset()
        Assert.Equal("00:00:00", tmr.GetResultTimeString)
        Assert.Equal(0L, tmr._GetStopTime())
    End Sub

    <Fact>
    Public Sub ClockStopsAtTheLongestTimeItCanShow()
        Dim tmr As New MOS2019.clsExamTimer(True)
        tmr.UseTime = Elapsed(23, 59, 58)
        Assert.False(tmr.IsOverMaxViewTime())
        tmr.UseTime = Elapsed(23, 59, 59)
        ' 23:59:59 is the first value treated as at the limit.
        Assert.True(tmr.IsOverMaxViewTime())
        ' Past a day the time of day would start again from 00:00:00.
        tmr.UseTime = Elapsed(25, 0, 0)
        ' 25 hours is shown as 23:59:59 rather than wrapping to 01:00:00.
        Assert.Equal("23:59:59", tmr.GetResultTimeString)
    End Sub

End Class
