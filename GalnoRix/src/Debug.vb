Module Debug
    Public mStopWatch As clsStopWatch
    ''' <summary>
    ''' RepeatFlag False means the next RepeatTime call starts timing; True means it stops and
    ''' prints.
    ''' </summary>
    Private RepeatFlag As Boolean

    '''<summary>
    '''Die Zeitmessung wird beim ersten Aufruf der Funktion gestartet, beim nächsten Aufruf gestoppt
    '''und das Ergebnis ausgegeben. Der Ablauf kann beliebig oft wiederholt werden, wobei bei jedem
    '''zweiten Aufruf die Zeiten ausgegeben werden.
    '''</summary>
    Public Sub RepeatTime()
        ' Each starting call creates a new stopwatch, discarding any earlier measurement.
        Select Case RepeatFlag
            Case False
                mStopWatch = New clsStopWatch
                mStopWatch.StartWatch()
            Case True
                With mStopWatch
                    Dim lHours As Integer
                    Dim lMinutes As Integer
                    Dim lSeconds As Integer
                    Dim lMilliSeconds As Integer

                    .StopWatch(False, False)
                    .IntervalParts(lMilliSeconds, lSeconds, lMinutes, lHours, 0)

                    Console.WriteLine("Vergangen sind:")
                    ' Zero parts are skipped, so an interval under one millisecond prints only the
                    ' header line.
                    If lHours <> 0 Then Console.WriteLine(CStr(lHours) & " Stunden")
                    If lMinutes <> 0 Then Console.WriteLine(CStr(lMinutes) & " Minuten")
                    If lSeconds <> 0 Then Console.WriteLine(CStr(lSeconds) & " Sekunden")
                    If lMilliSeconds <> 0 Then Console.WriteLine(CStr(lMilliSeconds) & " Millisekunden")
                End With
        End Select
        ' Toggled after both branches, so calls strictly alternate between start and stop.
        RepeatFlag = Not RepeatFlag
    End Sub

    '''<summary>
    '''Startet die Zeitmessung.
    '''</summary>
    Public Sub ZeitStart()
        mStopWatch = New clsStopWatch
        mStopWatch.StartWatch()
    End Sub

    '''<summary>
    '''Stoppt die Zeitmessung und gibt das Ergebnis auf der Konsole aus.
    '''</summary>
    Public Sub ZeitStop()
        Dim lHours As Integer
        Dim lMinutes As Integer
        Dim lSeconds As Integer
        Dim lMilliSeconds As Integer

        ' Without a preceding ZeitStart mStopWatch is Nothing; the resulting exception is
        ' swallowed and nothing is printed.
        Try
            With mStopWatch
                .StopWatch(False, False)
                .IntervalParts(lMilliSeconds, lSeconds, lMinutes, lHours, 0)

                Console.WriteLine("Vergangen sind:")
                If lHours <> 0 Then Console.WriteLine(CStr(lHours) & " Stunden")
                If lMinutes <> 0 Then Console.WriteLine(CStr(lMinutes) & " Minuten")
                If lSeconds <> 0 Then Console.WriteLine(CStr(lSeconds) & " Sekunden")
                If lMilliSeconds <> 0 Then Console.WriteLine(CStr(lMilliSeconds) & " Millisekunden")
            End With
        Catch ex As Exception
        End Try
    End Sub
End Module
