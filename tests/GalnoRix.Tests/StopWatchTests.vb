' The Debug module's timing (ZeitStop, RepeatTime) splits its interval with clsStopWatch.IntervalParts.
Public Class StopWatchTests

    <Fact>
    Public Sub IntervalParts_FoldsAndRoundsTheUnitsNotAskedFor()
        Dim Uhr As New clsStopWatch, Minuten As Integer, Sekunden As Integer
        ' 1 h 2 min 30 s in minutes alone: the hour is folded in and the 30 s round up.
        Uhr.IntervalParts(Minutes:=Minuten, ThisInterval:=3750000)
        Assert.Equal(63, Minuten)
        ' 1 h 2 min 3.756 s in seconds alone.
        Uhr.IntervalParts(Seconds:=Sekunden, ThisInterval:=3723756)
        Assert.Equal(3724, Sekunden)
    End Sub

End Class
