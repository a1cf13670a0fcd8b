' Turns raw channel readings into display text and reacts to capture inputs on six channels.
' Prozessor scales a reading, adds offsets and the stored values of coupled channels, and formats
' the result by unit. DetectCapture reads one capture byte and lets IOcef spread one channel's
' capture to others. On each newly active bit it colours that channel's labels and calls
' ProcessCapture, which sends the value to the enabled outputs and may zero the channel.
' WriteArray2Buffer splits a byte array into chunks of up to 60 bytes, and
' WifiWrite2BufferWaitingLoop waits after each chunk until the shared request flag is cleared. All
' routines share module-wide arrays and flags indexed by channel number 1 to 6.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module STEUERFUNKTION
#Region "Deklarationen"


#End Region 'Deklarationen
    ''' <summary>
    ''' Turns the raw text of one channel into display text and returns it with tool, point and
    ''' fixture offsets (the actual row of the fixture table). strProzessorResultohneWerkzeugOffset
    ''' receives the same value without them. With the processor off, the text in GlobalKanal is
    ''' returned as is.
    ''' </summary>
    Public Function Prozessor(ByVal Kanal As Byte, ByVal Input As String) As String
        '!!Der PROCESSOR!!
        Const TRUE_ As Boolean = True
        ' Stelle is reused: first for InStr positions, later as the counter of the
        ' channel-summation loop.
        Dim Stelle As Short
        Dim Einheit As String = String.Empty
        Dim DecZeichen As String = String.Empty
        Dim Unit As Byte
        Dim InputD As Double
        Dim Result As String = String.Empty
        Dim Result0 As Double
        Dim Result1 As String = String.Empty
        ' Defaults for unit codes 1, 2 and 5; the two Select blocks below may replace them before
        ' any formatting happens.
        Dim FormatZahl As String = "####0.00"
        Dim FormatZahlmm As String = "####0.000#"
        Dim FormatZahlExcess As String = "####0.0000"
        ' With DisplayFixPoint on, millimetre values always show four decimals; off, they show
        ' three and a fourth only when it is not zero (e.g. 3.1 gives "3.100", 3.1234 gives
        ' "3.1234").
        Select Case DisplayFixPoint(Kanal)
            Case False
                FormatZahlmm = "####0.000#"
            Case True
                FormatZahlmm = "####0.0000"
            Case Else
        End Select
        ' For a channel whose type is exactly " QUAD " (with the spaces) or "Mitutoyo", all three
        ' formats become that channel's own format, so the unit code no longer changes the
        ' decimals; channel numbers outside 1 to 6 keep the defaults.
        Select Case Kanal
            Case 1
                If typKanal1AB = " QUAD " Then
                    FormatZahl = QAFormat(1)
                    FormatZahlmm = QAFormat(1)
                    FormatZahlExcess = QAFormat(1)
                End If
                If typKanal1AB = "Mitutoyo" Then
                    FormatZahl = MITFormat(1)
                    FormatZahlmm = MITFormat(1)
                    FormatZahlExcess = MITFormat(1)
                End If
            Case 2
                If typKanal2AB = " QUAD " Then
                    FormatZahl = QAFormat(2)
                    FormatZahlmm = QAFormat(2)
                    FormatZahlExcess = QAFormat(2)
                End If
                If typKanal2AB = "Mitutoyo" Then
                    FormatZahl = MITFormat(2)
                    FormatZahlmm = MITFormat(2)
                    FormatZahlExcess = MITFormat(2)
                End If
            Case 3
                If typKanal3AB = " QUAD " Then
                    FormatZahl = QAFormat(3)
                    FormatZahlmm = QAFormat(3)
                    FormatZahlExcess = QAFormat(3)
                End If
                If typKanal3AB = "Mitutoyo" Then
                    FormatZahl = MITFormat(3)
                    FormatZahlmm = MITFormat(3)
                    FormatZahlExcess = MITFormat(3)
                End If
            Case 4
                If typKanal4AB = " QUAD " Then
                    FormatZahl = QAFormat(4)
                    FormatZahlmm = QAFormat(4)
                    FormatZahlExcess = QAFormat(4)
                End If
                If typKanal4AB = "Mitutoyo" Then
                    FormatZahl = MITFormat(4)
                    FormatZahlmm = MITFormat(4)
                    FormatZahlExcess = MITFormat(4)
                End If
            Case 5
                If typKanal5AB = " QUAD " Then
                    FormatZahl = QAFormat(5)
                    FormatZahlmm = QAFormat(5)
                    FormatZahlExcess = QAFormat(5)
                End If
                If typKanal5AB = "Mitutoyo" Then
                    FormatZahl = MITFormat(5)
                    FormatZahlmm = MITFormat(5)
                    FormatZahlExcess = MITFormat(5)
                End If
            Case 6
                If typKanal6AB = " QUAD " Then
                    FormatZahl = QAFormat(6)
                    FormatZahlmm = QAFormat(6)
                    FormatZahlExcess = QAFormat(6)
                End If
                If typKanal6AB = "Mitutoyo" Then
                    FormatZahl = MITFormat(6)
                    FormatZahlmm = MITFormat(6)
                    FormatZahlExcess = MITFormat(6)
                End If
        End Select

        'Falls kein Wert auf der Schnittstelle ist
        Stelle = InStr(1, Input, "N.C.")
        ' Any input containing "N.C." skips all processing and returns the channel's current
        ' global text; ProcessorProcessed is not set on this path.
        If Stelle > 0 Then
            'Ohne Processing
            Result1 = GlobalKanal(Kanal)
            'Für "alle Werte übernehmen" Funktion
            strProzessorResultohneWerkzeugOffset(Kanal) = Result1
            Return Result1
        End If


        ' The unit code picks the number format: 1 uses FormatZahl, 2 FormatZahlmm, 5
        ' FormatZahlExcess with optional 360 wrap, 6 the channel's AnalogFormat; for any other
        ' code no format branch runs.
        Unit = GlobalUnitsKanal(Kanal)

        'Einheit ermitteln
        Stelle = InStr(1, Input, " mm")
        If Stelle > 0 Then Einheit = " mm"
        Stelle = InStr(1, Input, " inch")
        If Stelle > 0 Then Einheit = " inch"
        Stelle = InStr(1, Input, " °")
        If Stelle > 0 Then Einheit = " °"
        'Dezimalzeichen ermitteln
        Stelle = InStr(1, Input, ".")
        If Stelle > 0 Then DecZeichen = "."
        Stelle = InStr(1, Input, ",")
        If Stelle > 0 Then DecZeichen = ","
        ' With the processor off, the display text is the channel's global text and
        ' strProzessorResultohneWerkzeugOffset keeps whatever an earlier call stored.
        Select Case ProzessorEnable(Kanal)
            Case False
                'Ohne Processing
                Result1 = GlobalKanal(Kanal)
            Case TRUE_
                'Multiplikator und Offset berücksichtigen
                ProzessorResult(Kanal) = Multiplikator(Kanal) * ValIP(Input) + Offset(Kanal)
                ' This copy includes the tool, point and fixture offsets but none of the other
                ' channels' values, because it is taken before the summation loop.
                ProzessorResultohneKanalSummierung(Kanal) = ProzessorResult(Kanal) + AktualWerkzeugOffset(Kanal) + AktualPointOffset(Kanal) + Fixtures(Kanal, ActualFixture)
                'Kanalsummierung
                For Stelle = 1 To 6
                    ' RangMatrix sets the order in which channels are visited and KAA(Kanal,
                    ' other) selects which ones to add; the added values are what each channel
                    ' stored in its last Prozessor call, so a channel processed later in the same
                    ' round contributes its previous reading.
                    If KAA(Kanal, RangMatrix(Stelle)) = True Then
                        ProzessorResult(Kanal) += ProzessorResultohneWerkzeugOffset(RangMatrix(Stelle))
                    End If
                Next Stelle

                'Für "alle Werte übernehmen" Funktion
                ProzessorResultohneWerkzeugOffset(Kanal) = ProzessorResult(Kanal)
                'Werkzeugoffset aufaddieren
                ProzessorResult(Kanal) += AktualWerkzeugOffset(Kanal) + AktualPointOffset(Kanal) + Fixtures(Kanal, ActualFixture)

                ' Continuing the example with tool offset 0.2 and zero point and fixture offsets:
                ' the stored value without offsets is 3.1 and Result0 is 3.3, which unit 2 with
                ' the default format shows as "3.300".
                Result0 = ProzessorResult(Kanal)
                Select Case Unit
                    Case 1
                        Result1 = (Result0).ToString(FormatZahl)
                    Case 2
                        Result1 = (Result0).ToString(FormatZahlmm)
                    Case 5
                        If RotaryResetEnabled(Kanal) = True Then
                            ' Mod keeps the sign of the dividend, so 370.5 becomes 10.5 but -10
                            ' stays -10.
                            Result1 = (Result0 Mod 360).ToString(FormatZahlExcess)
                        Else
                            Result1 = (Result0).ToString(FormatZahlExcess)
                        End If
                    Case 6
                        ' Unit 6 formats with the channel's own analog format instead of the three
                        ' formats chosen above.
                        Result1 = (Result0).ToString(AnalogFormat(Kanal)) 'Analoganzeige in Volt, nicht PushButton
                End Select
                'Zahlentrennzeichen an das der Anzeige anpassen
                Result1 = Trennzeichensetzen(Result1, DecZeichen)

                ' The unit is appended after the separator step, so Trennzeichensetzen sees only
                ' the number.
                Result1 = Result1 & Einheit
                'Ohne Processing
                InputD = ProzessorResultohneWerkzeugOffset(Kanal)

                ' The same value without tool, point and fixture offsets is formatted by the same
                ' rules; unit 6 has no branch here, so Result stays the empty string it started
                ' as.
                Select Case Unit
                    Case 1
                        Result = InputD.ToString(FormatZahl)
                    Case 2
                        Result = InputD.ToString(FormatZahlmm)
                    Case 5
                        If RotaryResetEnabled(Kanal) = True Then
                            Result = (InputD Mod 360).ToString(FormatZahlExcess)
                        Else
                            Result = (InputD).ToString(FormatZahlExcess)
                        End If
                    Case Else
                End Select
                'Zahlentrennzeichen auf das der Anzeige anpassen
                Result = Trennzeichensetzen(Result, DecZeichen)

                ' This text is what the "alle Werte übernehmen" function reads, while Result1
                ' below is what the display gets.
                Result = Result & Einheit
                'Für "alle Werte übernehmen" Funktion
                strProzessorResultohneWerkzeugOffset(Kanal) = Result
        End Select


        'Marker für MSA / MSL Autobetrieb setzen
        ProcessorProcessed(Kanal) = True
        ' Reached from both processor branches, so ProcessorProcessed is set whether or not the
        ' processor is enabled.
        Return Result1
    End Function

    ''' <summary>
    ''' Polls the capture byte and acts only on changed bits; a capture is active when its bit reads
    ''' 0.
    ''' </summary>
    Public Sub DetectCapture()
        'Capture Events detektieren

        'Detektierung nur durchführen, wenn alle Aufträge abgearbeitet sind,
        'also das globale Fertignummer = 6 ist
        '   And Not DetectCaptureForce ist wichtig für Getcapture in frmCapture!!!
        If Val(kanalfertig) <> 6 And Not (DetectCaptureForce) Then Exit Sub
        Dim Value As Byte
        ' One bit per channel, &H1 for channel 1 up to &H20 for channel 6, after IOcef has copied
        ' couplings between channels.
        Value = emf_Capture
        Value = IOcef(Value)
'-------------------------------------------------------------------------------
        With MDIMain
            'Wenn Kanal Captured wurde und sich der Status geändert hat
            CapK1 = Value And &H1
            ' Edge detection against the value of the previous call: e.g. CapK1vor 1 and CapK1 0
            ' is a new capture; an unchanged bit does nothing unless the call is forced.
            If (CapK1 <> CapK1vor) OrElse DetectCaptureForce Then
                If CapK1 = 0 Then
                    CapK1Status = 1
                    .lblK1.BackColor = Color.Orange
                    .lblK1Icon.BackColor = Color.Orange
                    ' ProcessCapture therefore runs once per transition to 0, and again on every
                    ' forced call while the bit is still 0.
                    ProcessCapture(1)
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED einschalten
                    Mach3SwitchLED(1) = True
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(1, True)
                Else
                    CapK1Status = 0
                    ' The idle colour is taken from lblZwischen rather than a fixed colour, so the
                    ' label matches the rest of the window.
                    .lblK1.BackColor = .lblZwischen.BackColor
                    .lblK1Icon.BackColor = .lblZwischen.BackColor
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED ausschalten
                    Mach3SwitchLED(1) = False
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(1, False)
                End If
            End If
'-------------------------------------------------------------------------------
            CapK2 = Value And &H2
            ' Channels 2 to 6 repeat the channel 1 logic with masks &H2, &H4, &H8, &H10 and &H20;
            ' CapKn holds the masked value (e.g. 4 for channel 3), not 0 or 1, which is fine
            ' because it is only compared with 0 and with its own previous value.
            If (CapK2 <> CapK2vor) OrElse DetectCaptureForce Then
                If CapK2 = 0 Then
                    CapK2Status = 1
                    .lblK2.BackColor = Color.Orange
                    .lblK2Icon.BackColor = Color.Orange
                    ProcessCapture(2)
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED einschalten
                    Mach3SwitchLED(2) = True
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(2, True)
                Else
                    CapK2Status = 0
                    .lblK2.BackColor = .lblZwischen.BackColor
                    .lblK2Icon.BackColor = .lblZwischen.BackColor
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED ausschalten
                    Mach3SwitchLED(2) = False
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(2, False)
                End If
            End If
'-------------------------------------------------------------------------------
            CapK3 = Value And &H4
            If (CapK3 <> CapK3vor) OrElse DetectCaptureForce Then
                If CapK3 = 0 Then
                    CapK3Status = 1
                    .lblK3.BackColor = Color.Orange
                    .lblK3Icon.BackColor = Color.Orange
                    ProcessCapture(3)
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED einschalten
                    Mach3SwitchLED(3) = True
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(3, True)
                Else
                    CapK3Status = 0
                    .lblK3.BackColor = .lblZwischen.BackColor
                    .lblK3Icon.BackColor = .lblZwischen.BackColor
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED ausschalten
                    Mach3SwitchLED(3) = False
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(3, False)
                End If
            End If
'-------------------------------------------------------------------------------
            CapK4 = Value And &H8
            If (CapK4 <> CapK4vor) OrElse DetectCaptureForce Then
                If CapK4 = 0 Then
                    CapK4Status = 1
                    .lblK4.BackColor = Color.Orange
                    .lblK4Icon.BackColor = Color.Orange
                    ProcessCapture(4)
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED einschalten
                    Mach3SwitchLED(4) = True
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(4, True)
                Else
                    CapK4Status = 0
                    .lblK4.BackColor = .lblZwischen.BackColor
                    .lblK4Icon.BackColor = .lblZwischen.BackColor
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED ausschalten
                    Mach3SwitchLED(4) = False
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(4, False)
                End If
            End If

'-------------------------------------------------------------------------------
            CapK5 = Value And &H10
            If (CapK5 <> CapK5vor) OrElse DetectCaptureForce Then
                If CapK5 = 0 Then
                    CapK5Status = 1
                    .lblK5.BackColor = Color.Orange
                    .lblK5Icon.BackColor = Color.Orange
                    ProcessCapture(5)
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED einschalten
                    Mach3SwitchLED(5) = True
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(5, True)
                Else
                    CapK5Status = 0
                    .lblK5.BackColor = .lblZwischen.BackColor
                    .lblK5Icon.BackColor = .lblZwischen.BackColor
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED ausschalten
                    Mach3SwitchLED(5) = False
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(5, False)
                End If
            End If


            '-------------------------------------------------------------------------------
            CapK6 = Value And &H20
            If (CapK6 <> CapK6vor) OrElse DetectCaptureForce Then
                If CapK6 = 0 Then
                    CapK6Status = 1
                    .lblK6.BackColor = Color.Orange
                    .lblK6Icon.BackColor = Color.Orange
                    ProcessCapture(6)
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED einschalten
                    Mach3SwitchLED(6) = True
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(6, True)
                Else
                    CapK6Status = 0
                    .lblK6.BackColor = .lblZwischen.BackColor
                    .lblK6Icon.BackColor = .lblZwischen.BackColor
                    'Wenn Mach3 an den Hauptcomputer gekoppelt ist,
                    '   dann die entsprechende LED ausschalten
                    Mach3SwitchLED(6) = False
                    If IsfrmIOLoaded Then frmIO.SetIOCaptureBullets(6, False)
                End If
            End If


            'Zweimalige Sicherheitsabfrage
            If CapK1Status = 1 And Not (.lblK1.BackColor = Color.Orange) Then
                ' This pass uses the stored status flags, so it recolours any label whose colour
                ' does not match its status even on calls where no input bit changed.
                .lblK1.BackColor = Color.Orange
                .lblK1Icon.BackColor = Color.Orange
            End If
            If CapK1Status = 0 And Not (.lblK1.BackColor = .lblZwischen.BackColor) Then
                .lblK1.BackColor = .lblZwischen.BackColor
                .lblK1Icon.BackColor = .lblZwischen.BackColor
            End If
            If CapK2Status = 1 And Not (.lblK2.BackColor = Color.Orange) Then
                .lblK2.BackColor = Color.Orange
                .lblK2Icon.BackColor = Color.Orange
            End If
            If CapK2Status = 0 And Not (.lblK2.BackColor = .lblZwischen.BackColor) Then
                .lblK2.BackColor = .lblZwischen.BackColor
                .lblK2Icon.BackColor = .lblZwischen.BackColor
            End If
            If CapK3Status = 1 And Not (.lblK3.BackColor = Color.Orange) Then
                .lblK3.BackColor = Color.Orange
                .lblK3Icon.BackColor = Color.Orange
            End If
            If CapK3Status = 0 And Not (.lblK3.BackColor = .lblZwischen.BackColor) Then
                .lblK3.BackColor = .lblZwischen.BackColor
                .lblK3Icon.BackColor = .lblZwischen.BackColor
            End If
            If CapK4Status = 1 And Not (.lblK4.BackColor = Color.Orange) Then
                .lblK4.BackColor = Color.Orange
                .lblK4Icon.BackColor = Color.Orange
            End If
            If CapK4Status = 0 And Not (.lblK4.BackColor = .lblZwischen.BackColor) Then
                .lblK4.BackColor = .lblZwischen.BackColor
                .lblK4Icon.BackColor = .lblZwischen.BackColor
            End If
            If CapK5Status = 1 And Not (.lblK5.BackColor = Color.Orange) Then
                .lblK5.BackColor = Color.Orange
                .lblK5Icon.BackColor = Color.Orange
            End If
            If CapK5Status = 0 And Not (.lblK5.BackColor = .lblZwischen.BackColor) Then
                .lblK5.BackColor = .lblZwischen.BackColor
                .lblK5Icon.BackColor = .lblZwischen.BackColor
            End If

            If CapK6Status = 1 And Not (.lblK6.BackColor = Color.Orange) Then
                .lblK6.BackColor = Color.Orange
                .lblK6Icon.BackColor = Color.Orange
            End If
            If CapK6Status = 0 And Not (.lblK6.BackColor = .lblZwischen.BackColor) Then
                .lblK6.BackColor = .lblZwischen.BackColor
                .lblK6Icon.BackColor = .lblZwischen.BackColor
            End If
        End With

        ' The previous states must be saved only after all comparisons above, otherwise no change
        ' would ever be seen.
        CapK1vor = CapK1
        CapK2vor = CapK2
        CapK3vor = CapK3
        CapK4vor = CapK4
        CapK5vor = CapK5
        CapK6vor = CapK6
        DetectCaptureForce = False
    End Sub

    ''' <summary>
    ''' Lets a capture on one channel also act as a capture on other channels by clearing their
    ''' bits: IOcefPn(k) set means channel n's capture also pulls the k-th other channel low.
    ''' </summary>
    Public Function IOcef(ByVal Value As Byte) As Byte
        Dim tempByte As Byte = Value
        ' Each test reads the unchanged Value while the clearing works on tempByte, so couplings
        ' do not chain: if channel 1 pulls channel 2 low, channel 2's own couplings still stay
        ' inactive. Example: Value &H3E (channel 1 captured) with IOcefP1(1) set gives &H3C, so
        ' channel 2 also reads as captured.
        If (Value And &H1) = 0 Then
            If IOcefP1(1) Then tempByte = tempByte And &HFD
            If IOcefP1(2) Then tempByte = tempByte And &HFB
            If IOcefP1(3) Then tempByte = tempByte And &HF7
            If IOcefP1(4) Then tempByte = tempByte And &HEF
            If IOcefP1(5) Then tempByte = tempByte And &HDF
        End If
        '-------------------------------------------------------------------------------
        If (Value And &H2) = 0 Then
            ' Each block skips its own bit: index k clears bit k-1 for channels below the owner
            ' and bit k for channels above it, e.g. IOcefP2(1) clears bit 0 and IOcefP2(2) clears
            ' bit 2.
            If IOcefP2(1) Then tempByte = tempByte And &HFE
            If IOcefP2(2) Then tempByte = tempByte And &HFB
            If IOcefP2(3) Then tempByte = tempByte And &HF7
            If IOcefP2(4) Then tempByte = tempByte And &HEF
            If IOcefP2(5) Then tempByte = tempByte And &HDF
        End If
        '-------------------------------------------------------------------------------
        If (Value And &H4) = 0 Then
            If IOcefP3(1) Then tempByte = tempByte And &HFE
            If IOcefP3(2) Then tempByte = tempByte And &HFD
            If IOcefP3(3) Then tempByte = tempByte And &HF7
            If IOcefP3(4) Then tempByte = tempByte And &HEF
            If IOcefP3(5) Then tempByte = tempByte And &HDF
        End If
        '-------------------------------------------------------------------------------
        If (Value And &H8) = 0 Then
            If IOcefP4(1) Then tempByte = tempByte And &HFE
            If IOcefP4(2) Then tempByte = tempByte And &HFD
            If IOcefP4(3) Then tempByte = tempByte And &HFB
            If IOcefP4(4) Then tempByte = tempByte And &HEF
            If IOcefP4(5) Then tempByte = tempByte And &HDF
        End If

        '-------------------------------------------------------------------------------
        If (Value And &H10) = 0 Then
            If IOcefP5(1) Then tempByte = tempByte And &HFE
            If IOcefP5(2) Then tempByte = tempByte And &HFD
            If IOcefP5(3) Then tempByte = tempByte And &HFB
            If IOcefP5(4) Then tempByte = tempByte And &HF7
            If IOcefP5(5) Then tempByte = tempByte And &HDF
        End If
        '-------------------------------------------------------------------------------
        If (Value And &H20) = 0 Then
            If IOcefP6(1) Then tempByte = tempByte And &HFE
            If IOcefP6(2) Then tempByte = tempByte And &HFD
            If IOcefP6(3) Then tempByte = tempByte And &HFB
            If IOcefP6(4) Then tempByte = tempByte And &HF7
            If IOcefP6(5) Then tempByte = tempByte And &HEF
        End If
        '-------------------------------------------------------------------------------
        Return tempByte
    End Function

    ''' <summary>
    ''' Sends MyArray from its third byte on in chunks of at most 60 bytes; returns 1 when every
    ''' chunk was taken and 0 as soon as one wait times out, leaving later chunks unsent.
    ''' </summary>
    Public Function WriteArray2Buffer(ByVal MyArray() As Byte) As Integer
        Dim cnt As Integer
        Dim Instance As Integer = 0
        'Subtraktion des Steuerbytes Read/Write und dem LSB Cycle
        WifiArrayLength = MyArray.Length - 2

        ' At most 240 payload bytes, i.e. four chunks, are sent; bytes beyond that are dropped.
        If WifiArrayLength > 240 Then
            WifiArrayLength = 240
        End If
        ' Chunk count by integer division: 100 payload bytes give (99 \ 60) + 1 = 2, 60 give 1, 61
        ' give 2. Instance is 1 to 4 for every array length, so the empty Case Else never runs; a
        ' null array fails earlier at Length.
        Instance = ((WifiArrayLength - 1) \ 60) + 1

        Select Case Instance
            Case 1
                ' WifiByte(1) holds the chunk length plus 3 and WifiByte(2) the chunk's offset in
                ' the payload; a 2-byte array sends header 3 with no data.
                WifiByte(1) = CByte(WifiArrayLength + 3)
                WifiByte(2) = 0
                For cnt = 0 To WifiArrayLength - 1
                    ' Index cnt + 2 skips the two leading control bytes counted out above.
                    WifiByte(cnt + 3) = MyArray(cnt + 2)
                Next cnt
                ' Setting the flag hands the chunk over; WifiByte must not be overwritten before
                ' the wait below sees the flag cleared, which is why each chunk waits before the
                ' next is copied.
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
            Case 2
                WifiByte(1) = 63
                WifiByte(2) = 0
                For cnt = 0 To 59
                    WifiByte(cnt + 3) = MyArray(cnt + 2)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
                ' Remaining length plus 3: with 100 payload bytes, 100 - 57 = 43, i.e. 40 bytes
                ' starting at offset 60 and array index 62.
                WifiByte(1) = CByte(WifiArrayLength - 57)
                WifiByte(2) = 60
                For cnt = 0 To WifiArrayLength - 61
                    WifiByte(cnt + 3) = MyArray(cnt + 62)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
            Case 3
                WifiByte(1) = 63
                WifiByte(2) = 0
                For cnt = 0 To 59
                    WifiByte(cnt + 3) = MyArray(cnt + 2)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
                WifiByte(1) = 63
                WifiByte(2) = 60
                For cnt = 0 To 59
                    WifiByte(cnt + 3) = MyArray(cnt + 62)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
                ' Third chunk length 120 less than the payload, plus 3; e.g. 150 payload bytes
                ' give 33, i.e. 30 bytes at offset 120.
                WifiByte(1) = CByte(WifiArrayLength - 117)
                WifiByte(2) = 120
                For cnt = 0 To WifiArrayLength - 121
                    WifiByte(cnt + 3) = MyArray(cnt + 122)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
            Case 4
                WifiByte(1) = 63
                WifiByte(2) = 0
                For cnt = 0 To 59
                    WifiByte(cnt + 3) = MyArray(cnt + 2)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
                WifiByte(1) = 63
                WifiByte(2) = 60
                For cnt = 0 To 59
                    WifiByte(cnt + 3) = MyArray(cnt + 62)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
                WifiByte(1) = 63
                WifiByte(2) = 120
                For cnt = 0 To 59
                    WifiByte(cnt + 3) = MyArray(cnt + 122)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
                ' Last of four chunks; at the 240-byte cap this is 240 - 177 = 63, a full 60-byte
                ' chunk at offset 180.
                WifiByte(1) = CByte(WifiArrayLength - 177)
                WifiByte(2) = 180
                For cnt = 0 To WifiArrayLength - 181
                    WifiByte(cnt + 3) = MyArray(cnt + 182)
                Next cnt
                WifiWrite2BufferRequestFlag = True
                If Not WifiWrite2BufferWaitingLoop(2000) Then
                    Return 0
                End If
            Case Else

        End Select
        Return 1
    End Function

    ''' <summary>
    ''' Waits until WifiWrite2BufferRequestFlag is cleared; nothing here clears it, so it returns
    ''' True only if code running elsewhere or during DoEvents does, and False after the timeout.
    ''' </summary>
    Public Function WifiWrite2BufferWaitingLoop(Optional ByVal Timeout_ms As Integer = 2000) As Boolean
        ' DateTime ticks are 100 ns, so Timeout_ms * 10000 converts milliseconds to ticks (2000 ms
        ' is 20,000,000 ticks).
        Dim InTime As Long = Now.Ticks
        While WifiWrite2BufferRequestFlag = True
            Threading.Thread.Sleep(100)
            ' DoEvents keeps the window responsive during the wait, so other event handlers may
            ' run before this loop ends.
            Application.DoEvents()
            ' The timeout is checked only after each 100 ms sleep, so a False result can come up
            ' to about 100 ms after the limit.
            If Now.Ticks > InTime + Timeout_ms * 10000 Then Return False
        End While
        Return True
    End Function

    ''' <summary>
    ''' Runs the actions configured for one channel when DetectCapture sees its capture: beep,
    ''' spreadsheet entry, keyboard, speech, clipboard and file output, capture event, zeroing and
    ''' MSA/MSL requests, in that order.
    ''' </summary>
    Public Sub ProcessCapture(ByVal Kanal As Byte)
        'Capture und ausgabe auf Excel und die IO's
        Const TRUE_ As Boolean = True
        Dim Stelle As Short

        Beep()
        ' Spreadsheet entry happens only while the spreadsheet is flagged as running.
        If blnExcelRunning = True Then InTabelleEintragen(Kanal)

        'Funktioniert die Keyboardausgabe?
        If blnKeyboardEnable(Kanal) = True Then
            ' A busy keyboard output makes this capture skip keyboard output instead of waiting.
            If KeyboardOutputBusy = False Then
                ' The channel goes through Stelle and is copied back after the call, so every
                ' later step in this routine uses whatever Stelle holds then.
                Stelle = Kanal
                SendText2Target(Stelle)
                Kanal = CByte(Stelle)
            End If
        End If

        ' Speech output goes through the main window's Sprich method for this channel.
        If blnSprich(Kanal) = True Then MDIMain.Sprich(Kanal)
        'Funktioniert die Clipboardausgabe?
        If blnClipboardEnable(Kanal) = True Then
            ' The clipboard is cleared first so it ends up holding only this channel's text from
            ' NPGlobalKanal.
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(NPGlobalKanal(Kanal))
        End If


        'Funktioniert die File Schreibfunktion?
        If blnFileEnable(Kanal) = True Then
            If FileOutputBusy = False Then
                ' File output is skipped both while a write is in progress and while the file
                ' configuration is open.
                If FileKonfigCalled = False Then
                    Stelle = Kanal
                    SendText2File(Stelle)
                    Kanal = CByte(Stelle)
                End If
            End If
        End If

        'Events los machen bei Capture
        If CPTModus = 3 Then
            If CPTSwitchEventEnabled(Kanal) Then
                If CaptureOn = True Then
                    If IsCaptureStarted = True Then
                        If CPTSwitchEvent = False Then CPTSwitchEvent = True
                    End If
                End If
            End If
        End If

        'Wenn Kanal Zeroed werden soll
        If blnZeroOnCapture(Kanal) Then
            ' Zeroing depends on the processor: channels 1 to 4 without it raise a zero request
            ' with a time stamp, channels 5 and 6 without it prompt the user, and with it on every
            ' channel is reset through frmProzessor.
            Select Case Kanal
                Case 1
                    Select Case ProzessorEnable(Kanal)
                        Case False
                            ' The request time stamp is taken before the flag is set, so the flag
                            ' is never seen without its time.
                            Zero1TimeFlag = Now.Ticks
                            Zero1Request = True
                        Case TRUE_
                            frmProzessor.Reset(Kanal)
                    End Select
                Case 2
                    Select Case ProzessorEnable(Kanal)
                        Case False
                            Zero2TimeFlag = Now.Ticks
                            Zero2Request = True
                        Case TRUE_
                            frmProzessor.Reset(Kanal)
                    End Select
                Case 3
                    Select Case ProzessorEnable(Kanal)
                        Case False
                            Zero3TimeFlag = Now.Ticks
                            Zero3Request = True
                        Case TRUE_
                            frmProzessor.Reset(Kanal)
                    End Select
                Case 4
                    Select Case ProzessorEnable(Kanal)
                        Case False
                            Zero4TimeFlag = Now.Ticks
                            Zero4Request = True
                        Case TRUE_
                            frmProzessor.Reset(Kanal)
                    End Select
                Case 5
                    Select Case ProzessorEnable(Kanal)
                        Case False
                            ' ZeroOnCaptureCalled stops a second prompt for the same channel while
                            ' the first message box is still open, e.g. when another capture
                            ' arrives during it.
                            If Not ZeroOnCaptureCalled(Kanal) Then
                                ZeroOnCaptureCalled(Kanal) = True
                                MsgBox("Bitte den Prozessor für Kanal " & Kanal & " einschalten.")
                                ' ProzessorKonfKanal tells the processor form which channel to
                                ' configure before it is shown inside the main window.
                                ProzessorKonfKanal = Kanal
                                frmProzessor.MdiParent = MDIMain
                                frmProzessor.Show()
                                ZeroOnCaptureCalled(Kanal) = False
                            End If
                        Case TRUE_
                            frmProzessor.Reset(Kanal)
                    End Select
                Case 6
                    Select Case ProzessorEnable(Kanal)
                        Case False
                            If Not ZeroOnCaptureCalled(Kanal) Then
                                ZeroOnCaptureCalled(Kanal) = True
                                MsgBox("Bitte den Prozessor für Kanal " & Kanal & " einschalten.")
                                ProzessorKonfKanal = Kanal
                                frmProzessor.MdiParent = MDIMain
                                frmProzessor.Show()
                                ZeroOnCaptureCalled(Kanal) = False
                            End If
                        Case TRUE_
                            frmProzessor.Reset(Kanal)
                    End Select
                Case Else
            End Select
        End If

        'MSA, MSL Tasteneingabe
        If MSATastereingabe(Kanal) = True Then MSAAutoPushRequest = &HFF
        ' &HFF is the value used for both the MSA and the MSL push request; each is raised only
        ' for channels with key input enabled.
        If MSLTastereingabe(Kanal) = True Then MSLAutoPushRequest = &HFF
    End Sub


End Module
