' Measures elapsed milliseconds with the system millisecond timer: StartWatch records a start
' reading, StopWatch records a stop reading and the interval between them, and IntervalParts
' splits an interval into hours, minutes, seconds and milliseconds. The start and stop readings
' are raw timer values, so only their difference is meaningful.
Option Explicit On
Class clsStopWatch
    ''' <summary>
    ''' timeGetTime returns the milliseconds since Windows started.
    ''' </summary>
    Private Declare Function GetTime Lib "winmm.dll" Alias "timeGetTime" () As Integer
    Private pInterval As Integer
    Private pStartTime As Integer
    Private pStopTime As Integer

    Public ReadOnly Property StartTime() As Integer
        Get
            Return pStartTime
        End Get
    End Property
    Public ReadOnly Property StopTime() As Integer
        Get
            Return pStopTime
        End Get
    End Property
    Public ReadOnly Property Interval() As Integer
        Get
            Return pInterval
        End Get
    End Property

    Public Function StartWatch() As Integer
        pStopTime = 0
        pStartTime = GetTime()
        Return pStartTime
    End Function

    ''' <summary>
    ''' Restart makes the stop reading the new start, so successive calls give lap times;
    ''' ReturnStopTime returns the raw stop reading instead of the interval.
    ''' </summary>
    Public Function StopWatch(Optional ByVal Restart As Boolean = False, Optional ByVal ReturnStopTime As Boolean = False) As Integer
        pStopTime = GetTime()
        pInterval = pStopTime - pStartTime
        If Restart Then pStartTime = pStopTime
        If ReturnStopTime Then
            Return pStopTime
        End If
        Return pInterval
    End Function
    ''' <summary>
    ''' An output counts as requested only if it holds a value on entry. An unrequested unit is
    ''' rounded into the next larger unit when that unit is requested, at 500 ms, 30 s and 30 min.
    ''' An unrequested larger unit is folded into the next smaller one. For example, 3,725,600 ms
    ''' with only Seconds and Minutes set gives Seconds 6 (5 rounded up by the 600 ms) and Minutes
    ''' 62 (2 plus the hour).
    ''' </summary>
    Public Sub IntervalParts(Optional ByRef MilliSeconds As Integer? = Nothing, Optional ByRef Seconds As Integer? = Nothing, Optional ByRef Minutes As Integer? = Nothing, Optional ByRef Hours As Integer? = Nothing, Optional ByVal ThisInterval As Integer = Nothing)
        Dim i As Integer
        ' A non-zero ThisInterval is used as its absolute value; zero or an omitted value falls
        ' back to the last measured interval.
        If ThisInterval Then
            i = Math.Abs(ThisInterval)
        Else
            i = pInterval
        End If
        Dim msI As Integer = i Mod 1000
        i = (i - msI) \ 1000
        Dim secI As Integer = i Mod 60
        i = (i - secI) \ 60
        Dim minI As Integer = i Mod 60
        i = (i - minI) \ 60
        Dim hrI As Integer = i
        If IsNothing(MilliSeconds) Then
            If msI >= 500 Then
                If Not IsNothing(Seconds) Then secI += 1
            End If
        End If
        If IsNothing(Seconds) Then
            If secI >= 30 Then
                If Not IsNothing(Minutes) Then minI += 1
            End If
        End If
        If IsNothing(Minutes) Then
            If minI >= 30 Then
                If Not IsNothing(Hours) Then hrI += 1
            End If
        End If

        ' Folding runs from hours downward, so when both Hours and Minutes are omitted the hours
        ' end up in the seconds.
        If IsNothing(Hours) Then minI += hrI * 60
        If IsNothing(Minutes) Then secI += (minI * 60)
        If IsNothing(Seconds) Then msI += (secI * 1000)
        MilliSeconds = msI
        Seconds = secI
        Minutes = minI
        Hours = hrI
    End Sub

End Class
