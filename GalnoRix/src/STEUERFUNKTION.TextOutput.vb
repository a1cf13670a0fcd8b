Partial Module STEUERFUNKTION

    ''' <summary>
    ''' Keyboard output of one capture (ProcessCapture): types prefix, strKeyData and suffix of the
    ''' channel in Stelle into the target window found in frmKeyKonfig (TargetHwnd), or, with global
    ''' emulation, into the window that has the focus. Prefix and suffix may hold SendKeys codes
    ''' such as {ENTER} or {TAB}. Stelle carries the channel and comes back unchanged.
    ''' </summary>
    Public Sub SendText2Target(ByRef Stelle As Short)
        Dim Kanal As Short = Stelle
        KeyboardOutputBusy = True
        Try
            If Not Zielfenster(Kanal) Then Exit Sub
            KeyMessungsIndex(Kanal) += 1
            SendKeys.SendWait(Ausgabetext(blnKeyPrefixEnable(Kanal), strKeyPrefix(Kanal), strKeyData(Kanal), blnKeySuffixEnable(Kanal), strKeySuffix(Kanal), KeyMessungsIndex(Kanal)))
        Finally
            KeyboardOutputBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Brings the target window of the channel's keyboard emulation (TargetHwnd) to the front, for
    ''' the keyboard output and the jog keys of frmCP; with global emulation the window that has the
    ''' focus takes the keys. False, after a message, when there is no target window.
    ''' </summary>
    Public Function Zielfenster(ByVal Kanal As Short) As Boolean
        Dim ProzessId As Integer
        If blnGlobalEmulation(Kanal) Then Return True
        If TargetHwnd(Kanal) = 0 Then
            MsgBox(strfrmKeyKonfig(6) & strfrmKeyKonfig(5), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
            Return False
        End If
        ' A window that is gone has no process. Without user32 (not Windows) no other
        ' program's window can be reached either.
        Try
            API.GetWindowThreadProcessId(TargetHwnd(Kanal), ProzessId)
        Catch
        End Try
        If ProzessId = 0 Then
            MsgBox(strfrmKeyKonfig(4) & strfrmKeyKonfig(5), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
            Return False
        End If
        API.SetForegroundWindow(TargetHwnd(Kanal))
        Return True
    End Function

    ''' <summary>
    ''' File output of one capture: appends prefix, the reading (NPGlobalKanal, kept in strFileData)
    ''' and suffix of the channel in Stelle as one line to strFileOutputPath. The file stays open in
    ''' IntoFileWriter until the path changes or the program ends. A missing path or a file that cannot
    ''' be written is reported once until a line is written again (ST2FMeldungAngezeigt).
    ''' </summary>
    Public Sub SendText2File(ByRef Stelle As Short)
        Dim Kanal As Short = Stelle
        Dim Meldung As String = strfrmFileKonfig(9) & strfrmFileKonfig(8)
        FileOutputBusy = True
        Try
            If strFileOutputPath(Kanal) <> "" Then
                Meldung = strfrmFileKonfig(7) & strfrmFileKonfig(8)
                ' A writer still open on an earlier path is closed, so a new path takes effect.
                If IntoFileWriter(Kanal) IsNot Nothing AndAlso CType(IntoFileWriter(Kanal).BaseStream, IO.FileStream).Name <> IO.Path.GetFullPath(strFileOutputPath(Kanal)) Then
                    IntoFileWriter(Kanal).Close()
                    IntoFileWriter(Kanal) = Nothing
                End If
                If IntoFileWriter(Kanal) Is Nothing Then IntoFileWriter(Kanal) = New IO.StreamWriter(strFileOutputPath(Kanal), True)
                FileMessungsIndex(Kanal) += 1
                strFileData(Kanal) = NPGlobalKanal(Kanal)
                IntoFileWriter(Kanal).WriteLine(Ausgabetext(blnFilePrefixEnable(Kanal), strFilePrefix(Kanal), strFileData(Kanal), blnFileSuffixEnable(Kanal), strFileSuffix(Kanal), FileMessungsIndex(Kanal)))
                IntoFileWriter(Kanal).Flush()
                ST2FMeldungAngezeigt = False
                Exit Sub
            End If
        Catch
            IntoFileWriter(Kanal) = Nothing
        Finally
            FileOutputBusy = False
        End Try
        If Not ST2FMeldungAngezeigt Then
            ST2FMeldungAngezeigt = True
            MsgBox(Meldung, MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
        End If
    End Sub

    ''' <summary>
    ''' Prefix and suffix (when enabled) around the reading; the commands {TIME}, {DATE} and {INDEX}
    ''' in them (frmFileKonfig, frmKeyKonfig) become the time, date and index of the capture.
    ''' </summary>
    Private Function Ausgabetext(ByVal MitPrefix As Boolean, ByVal Prefix As String, ByVal Daten As String, ByVal MitSuffix As Boolean, ByVal Suffix As String, ByVal Index As Integer) As String
        Return (If(MitPrefix, Prefix, "") & Daten & If(MitSuffix, Suffix, "")).Replace("{TIME}", Now.ToLongTimeString).Replace("{DATE}", Now.ToShortDateString).Replace("{INDEX}", CStr(Index))
    End Function

    ''' <summary>When the timer mode of the auto capture writes its next line.</summary>
    Private CPTNaechsteZeit As Date

    ''' <summary>
    ''' The twelve columns of an auto capture line, or their names (Kopf), in the slots of
    ''' CPTWriteColumn and CPTUseAsTrigger: 0 the line's index, 1..6 the channels (as NPGlobalKanal,
    ''' without unit), 7 and 8 the speed sensors, 9 the serial port's value, 10 time, 11 date.
    ''' </summary>
    Private Function CPTSpalten(ByVal Kopf As Boolean) As String()
        Dim s(11) As String
        s(0) = If(Kopf, strfrmAutoCapture(48), CStr(CPTLines + 1))
        For k As Integer = 1 To 6
            s(k) = If(Kopf, strfrmAutoCapture(49) & k, Killunits(NPGlobalKanal(k), 1))
        Next
        For n As Integer = 1 To 2
            s(6 + n) = If(Kopf, strfrmAutoCapture(50) & n, GlobalSensor(n))
        Next
        s(9) = If(Kopf, strfrmAutoCapture(43), CStr(frmComPortResult))
        s(10) = If(Kopf, strfrmAutoCapture(51), Now.ToLongTimeString)
        s(11) = If(Kopf, strfrmAutoCapture(52), Now.ToShortDateString)
        Return s
    End Function

    ''' <summary>Writes the chosen columns as one line of the CSV file, CPTSeperator between them.</summary>
    Private Sub CPTSchreiben(ByVal Spalten() As String)
        Dim Zeile As New List(Of String)
        For i As Integer = 0 To 11
            If CPTWriteColumn(i) Then Zeile.Add(Spalten(i))
        Next
        CPTIntoFileWriter.WriteLine(String.Join(CPTSeperator, Zeile))
        CPTIntoFileWriter.Flush()
        CPTColumn = Zeile.Count
        CPTInfoReader.Refresh()
        CPTFileSize = CPTInfoReader.Length
    End Sub

    ''' <summary>Creates the auto capture's output file with the names of the chosen columns.</summary>
    Public Sub CPTDateiErzeugen(ByVal Pfad As String)
        CPTDateiBeenden()
        CPTFileOutputPath = Pfad
        CPTIntoFileWriter = New IO.StreamWriter(Pfad, False)
        CPTInfoReader = New IO.FileInfo(Pfad)
        CPTLines = 0
        CPTSchreiben(CPTSpalten(True))
    End Sub

    ''' <summary>Closes the auto capture's output file, which ends the capture.</summary>
    Public Sub CPTDateiBeenden()
        If CPTIntoFileWriter IsNot Nothing Then CPTIntoFileWriter.Close()
        CPTIntoFileWriter = Nothing
        IsCaptureStarted = False
        CaptureOn = False
    End Sub

    ''' <summary>Starts the auto capture (its first line at once) or pauses it.</summary>
    Public Sub CPTStarten(ByVal Ein As Boolean)
        IsCaptureStarted = True
        CaptureOn = Ein
        CPTNaechsteZeit = Now
        CPTSwitchEvent = False
    End Sub

    ''' <summary>
    ''' One pass of the auto capture (frmAutoCapture's timer). While it is started and not paused it
    ''' writes a line: in mode 1 CPTCapturePerSec times a second, in mode 2 when a value chosen in
    ''' CPTUseAsTrigger changed, in mode 3 when a capture on a channel of CPTSwitchEventEnabled set
    ''' CPTSwitchEvent (ProcessCapture).
    ''' </summary>
    Public Sub AutoCapture()
        If Not (IsCaptureStarted And CaptureOn) OrElse CPTIntoFileWriter Is Nothing Then Exit Sub
        Dim Spalten() As String = CPTSpalten(False)
        Select Case CPTModus
            Case 1
                If CPTCapturePerSec <= 0 Or Now < CPTNaechsteZeit Then Exit Sub
                CPTNaechsteZeit = CPTNaechsteZeit.AddSeconds(1 / CPTCapturePerSec)
                If CPTNaechsteZeit < Now Then CPTNaechsteZeit = Now
            Case 2
                CPTValueChanged = False
                For k As Integer = 1 To 6
                    If CPTUseAsTrigger(k) And ValIP(Spalten(k)) <> CPTPreviousChannelValue(k) Then CPTValueChanged = True
                    CPTPreviousChannelValue(k) = ValIP(Spalten(k))
                Next
                For n As Integer = 1 To 2
                    If CPTUseAsTrigger(6 + n) And Spalten(6 + n) <> CPTPreviousDrehzahlValue(n) Then CPTValueChanged = True
                    CPTPreviousDrehzahlValue(n) = Spalten(6 + n)
                Next
                If CPTUseAsTrigger(9) And frmComPortResult <> CPTPreviousComPortValue Then CPTValueChanged = True
                CPTPreviousComPortValue = frmComPortResult
                If Not CPTValueChanged Then Exit Sub
            Case 3
                If Not CPTSwitchEvent Then Exit Sub
                CPTSwitchEvent = False
            Case Else
                Exit Sub
        End Select
        CPTSchreiben(Spalten)
        CPTLines += 1
    End Sub

End Module
