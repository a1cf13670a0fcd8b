' Turns raw device data kept in module-level variables into display values. Two 16-bit
' capture-register pairs become smoothed, averaged and rounded speed readings in GlobalSensor,
' per-channel transfer flags become a transfer rate, and sampled display values become a velocity.
' Abtastrate feeds ProcessVelocity through blnVelocityProcessed: it clears the flag on each new
' transfer, and ProcessVelocity sets it after taking a sample. Abtastrate also stores the adapter
' version bytes that GetAdapterType later decodes. Firmware and serial queries use a USB packet
' exchange and fall back to Wi-Fi routines when the pipes are invalid; the firmware version found
' there selects which buffer Abtastrate reads.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Partial Module STEUERFUNKTION

    ''' <summary>
    ''' Computes both speed channels in the same way: capture delta, raw speed, an 11-slot moving
    ''' mean with hysteresis, a time-windowed average, then scaling and rounding into
    ''' GlobalSensor(1) and GlobalSensor(2).
    ''' </summary>
    Public Sub Drehzahlzeiten()
        Try
            ' Re-entry guard. The flag is cleared at the end of the Try block and in the Catch block.
            If blnDrehRoutineBusy = True Then Exit Sub
            blnDrehRoutineBusy = True
            Dim Delta1 As Decimal
            Dim Delta2 As Decimal
            Dim Counter As Byte
            Dim time As Long
            ' The timestamp is in 100 ns ticks and is read once, so both channels share it.
            time = System.DateTime.Now.Ticks

            DrehzahlFlag1 += 1
            DrehzahlFlag2 += 1
            ' The ring-buffer indices cycle through 2..12, so slots 2 to 12 hold the last eleven
            ' raw readings, slot 1 holds the current reading and slot 0 the previous output.
            If DrehzahlFlag1 > 12 Then DrehzahlFlag1 = 2
            If DrehzahlFlag2 > 12 Then DrehzahlFlag2 = 2
            'Bilden der Deltas und Drehzahlberechnung fuer Kanal 1
            CCPR1vor = WertCCPR1Hvor * 256 + WertCCPR1Lvor
            CCPR1 = WertCCPR1H * 256 + WertCCPR1L
            CCPR2vor = WertCCPR2Hvor * 256 + WertCCPR2Lvor
            CCPR2 = WertCCPR2H * 256 + WertCCPR2L

            If CCPR1 - CCPR1vor >= 0 Then
                Delta1 = CCPR1 - CCPR1vor
            Else
                ' Adds 65536 when the 16-bit capture counter wraps. Example: previous 65000,
                ' current 500 gives 500 - 65000 + 65536 = 1036.
                Delta1 = CCPR1 - CCPR1vor + 65536
            End If
            ' A zero delta forces a zero speed. A non-zero delta only updates the raw reading when
            ' DrehzahlStatus1 is 2; otherwise the previous raw value is kept.
            If Delta1 <> 0 Then
                If DrehzahlStatus1 = 2 Then
                    Drehzahl1(1) = 90000000 / Delta1
                Else
                End If
            Else
                Drehzahl1(1) = 0
            End If
            Drehzahl1Mittel = 0
            Drehzahl1(DrehzahlFlag1) = Drehzahl1(1)
            For Counter = 2 To 12
                Drehzahl1Mittel += Drehzahl1(Counter)
            Next Counter
            ' The mean always divides by 11, so right after a reset the empty slots pull the mean
            ' towards zero until the buffer has filled.
            Drehzahl1Mittel = Drehzahl1Mittel / 11
            ' Both values must be non-zero because each one is used as a divisor below.
            If Drehzahl1(1) <> 0 And Drehzahl1Mittel <> 0 Then
                ' When the new reading is within Hysterese percent of the mean, the output holds
                ' its previous value and a tenth of the difference goes into the error
                ' accumulator. Example: reading 1010, mean 1000 gives about 0.99 %, and the
                ' accumulator grows by 1.
                If Math.Abs(100 * (Drehzahl1(1) - Drehzahl1Mittel) / Drehzahl1(1)) < Hysterese(1) Then
                    Drehzahl1FehlerAkku = Drehzahl1FehlerAkku + 0.1 * (Drehzahl1(1) - Drehzahl1Mittel)
                    Drehzahl1(1) = Drehzahl1(0)
                End If

                ' Once the accumulated drift exceeds 0.05 % of the mean, the output jumps to the
                ' mean and the accumulator restarts. Example: mean 1000 needs an accumulator above
                ' 0.5.
                If Math.Abs(100 * (Drehzahl1FehlerAkku) / Drehzahl1Mittel) > 0.05 Then
                    Drehzahl1(1) = Drehzahl1Mittel
                    Drehzahl1FehlerAkku = 0
                End If
            End If
            ' In emulator mode the virtual tachometer overrides every calculated value, and that
            ' value is also what gets averaged below.
            If EmulatorMode = True Then Drehzahl1(1) = VirtualTachometer(1)
            Drehzahl1(0) = Drehzahl1(1)


            RPMSum(1) = RPMSum(1) + Drehzahl1(1)
            RPMCounterN(1) = RPMCounterN(1) + 1
            ' 10000 ticks equal 1 ms, so RPMInertia is the averaging window in milliseconds. The
            ' divisor is never zero because the counter was just incremented.
            If time > (RPMRefreshTimeFlag(1) + 10000 * RPMInertia(1)) Then
                RPMAverage(1) = RPMSum(1) / RPMCounterN(1)
                RPMRefreshTimeFlag(1) = time
                RPMSum(1) = 0
                RPMCounterN(1) = 0
            End If
            Dim mom As Decimal
            ' Scales the averaged value by the multiplier and pulses per revolution, then rounds
            ' to a multiple of RPMResolution. Example: average 2468, multiplier 1, 2 pulses gives
            ' 1234; resolution 10 gives Round(123.4) = 123, so 1230.
            mom = System.Math.Round(RPMAverage(1) * System.Math.Abs(DrehzahlMultiplikator(1)) / DrehzahlTakteProUmdrehung(1))
            mom = RPMResolution(1) * System.Math.Round(mom / RPMResolution(1))
            GlobalSensor(1) = mom.ToString

            'Bilden der Deltas und Drehzahlberechnung fuer Kanal 2
            If CCPR2 - CCPR2vor >= 0 Then
                Delta2 = CCPR2 - CCPR2vor
            Else
                ' Same 65536 wrap correction as channel 1.
                Delta2 = CCPR2 - CCPR2vor + 65536
            End If
            If Delta2 <> 0 Then
                If DrehzahlStatus2 = 2 Then
                    Drehzahl2(1) = 90000000 / Delta2
                Else
                End If
            Else
                Drehzahl2(1) = 0
            End If
            Drehzahl2Mittel = 0
            Drehzahl2(DrehzahlFlag2) = Drehzahl2(1)
            For Counter = 2 To 12
                Drehzahl2Mittel = Drehzahl2Mittel + Drehzahl2(Counter)
            Next Counter
            Drehzahl2Mittel = Drehzahl2Mittel / 11
            If Drehzahl2(1) <> 0 And Drehzahl2Mittel <> 0 Then
                If Math.Abs(100 * (Drehzahl2(1) - Drehzahl2Mittel) / Drehzahl2(1)) < Hysterese(2) Then
                    Drehzahl2FehlerAkku = Drehzahl2FehlerAkku + 0.1 * (Drehzahl2(1) - Drehzahl2Mittel)
                    Drehzahl2(1) = Drehzahl2(0)
                End If

                If Math.Abs(100 * (Drehzahl2FehlerAkku) / Drehzahl2Mittel) > 0.05 Then
                    Drehzahl2(1) = Drehzahl2Mittel
                    Drehzahl2FehlerAkku = 0
                End If
            End If
            If EmulatorMode = True Then Drehzahl2(1) = VirtualTachometer(2)
            Drehzahl2(0) = Drehzahl2(1)
            RPMSum(2) = RPMSum(2) + Drehzahl2(1)
            RPMCounterN(2) = RPMCounterN(2) + 1
            If time > (RPMRefreshTimeFlag(2) + 10000 * RPMInertia(2)) Then
                RPMAverage(2) = RPMSum(2) / RPMCounterN(2)
                RPMRefreshTimeFlag(2) = time
                RPMSum(2) = 0
                RPMCounterN(2) = 0
            End If

            mom = System.Math.Round(RPMAverage(2) * System.Math.Abs(DrehzahlMultiplikator(2)) / DrehzahlTakteProUmdrehung(2))
            mom = RPMResolution(2) * System.Math.Round(mom / RPMResolution(2))
            GlobalSensor(2) = mom.ToString
            ' The busy flag is cleared only after both channels have been written.
            blnDrehRoutineBusy = False
        Catch ex As Exception
            blnDrehRoutineBusy = False
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Derives a per-channel transfer rate from the success bit of each transfer and, on the first
    ''' success, stores the adapter version bytes. Each channel is handled once and then marked in
    ''' blnProcessed, so the caller must clear that flag before the next batch is counted.
    ''' </summary>
    Public Sub Abtastrate()
        Dim Kanal As Byte
        Dim Int_Threshold(6) As Long
        Dim tt As Long
        Dim decSuccessTransferDiffMicroSec(6) As Long
        tt = System.DateTime.Now.Ticks
        ' Firmware above 3.74 reports the flag in emf_A at indices 39, 41 … 49, and the flag is
        ' cleared after reading. Older firmware uses emf_B at indices 5, 9 … 25, and those bytes
        ' are not cleared.
        If FirmwareVersionMSB > 3 Or (FirmwareVersionMSB = 3 And FirmwareVersionLSB > 74) Then
            strSuccessTransfer(1) = Mid$(BinByte(emf_A(39)), 8, 1)
            strSuccessTransfer(2) = Mid$(BinByte(emf_A(41)), 8, 1)
            strSuccessTransfer(3) = Mid$(BinByte(emf_A(43)), 8, 1)
            strSuccessTransfer(4) = Mid$(BinByte(emf_A(45)), 8, 1)
            strSuccessTransfer(5) = Mid$(BinByte(emf_A(47)), 8, 1)
            strSuccessTransfer(6) = Mid$(BinByte(emf_A(49)), 8, 1)
            emf_A(39) = emf_A(39) And &HFEI 'Reset (&HFE = &B11111110)
            emf_A(41) = emf_A(41) And &HFEI 'Loeschen des
            emf_A(43) = emf_A(43) And &HFEI 'Set-Bits
            emf_A(45) = emf_A(45) And &HFEI 'auf allen Kanaelen
            emf_A(47) = emf_A(47) And &HFEI
            emf_A(49) = emf_A(49) And &HFEI 'siehe 16F877-Manual
        Else
            strSuccessTransfer(1) = Mid$(BinByte(emf_B(5)), 8, 1)
            strSuccessTransfer(2) = Mid$(BinByte(emf_B(9)), 8, 1)
            strSuccessTransfer(3) = Mid$(BinByte(emf_B(13)), 8, 1)
            strSuccessTransfer(4) = Mid$(BinByte(emf_B(17)), 8, 1)
            strSuccessTransfer(5) = Mid$(BinByte(emf_B(21)), 8, 1)
            strSuccessTransfer(6) = Mid$(BinByte(emf_B(25)), 8, 1)
        End If
        For Kanal = 1 To 6
            ' All differences here are in 100 ns ticks, so 10,000,000 is one second and 1,000,000
            ' is 0.1 second.
            decSuccessTransferDiffMicroSec(Kanal) = tt - lngLetzteTransferZeit(Kanal)
            ' The threshold is reset to 10 on every pass. As a result it ends at 2 after a gap
            ' over 0.1 s, at 11 after a gap under 0.1 s, and stays 10 at exactly 0.1 s.
            Int_Threshold(Kanal) = 10
            If decSuccessTransferDiffMicroSec(Kanal) > UInt32.Parse("10000000") Then
                Int_Threshold(Kanal) = 2
                decSuccessTransferZeitDifferenz(Kanal) = 0
            End If
            If decSuccessTransferDiffMicroSec(Kanal) > UInt32.Parse("1000000") Then
                Int_Threshold(Kanal) = 2
            End If
            If decSuccessTransferDiffMicroSec(Kanal) < UInt32.Parse("1000000") Then
                If Int_Threshold(Kanal) < 25 Then Int_Threshold(Kanal) += 1 Else Int_Threshold(Kanal) = 25
            End If


            If blnProcessed(Kanal) = False Then
                ' A transfer flag of "1" counts one successful transfer, records its time and
                ' clears blnVelocityProcessed, so that ProcessVelocity may take one new sample.
                If strSuccessTransfer(Kanal) = "1" Then
                    intZaehler(Kanal) += 1
                    lngLetzteTransferZeit(Kanal) = tt
                    blnVelocityProcessed(Kanal) = False
                    If AdapterInitialized(Kanal) = False Then
                        If typKanal(Kanal) = 64 Then
                            ' Which emf_A indices hold the version bytes depends on the channel
                            ' type. Example for channel 1: type 64 reads indices 2 and 39, other
                            ' types read 3 and 4.
                            AdapterVersionBytes(Kanal, 1) = emf_A(6 * Kanal - 4)
                            AdapterVersionBytes(Kanal, 2) = emf_A(2 * Kanal + 37)

                            AdapterInitialized(Kanal) = True
                        Else
                            AdapterVersionBytes(Kanal, 1) = emf_A(6 * Kanal - 3)
                            AdapterVersionBytes(Kanal, 2) = emf_A(6 * Kanal - 2)
                            AdapterInitialized(Kanal) = True
                        End If

                    End If
                End If
                ' From here the variable holds the time since the last rate update instead of the
                ' time since the last transfer.
                decSuccessTransferDiffMicroSec(Kanal) = tt - lngSuccessTransferZeitOld(Kanal)
                If intZaehler(Kanal) >= Int_Threshold(Kanal) Then
                    ' The rate is threshold transfers per elapsed second. Example: threshold 11
                    ' over 5,500,000 ticks gives 10^7 * 11 / 5.5e6 = 20.
                    If decSuccessTransferDiffMicroSec(Kanal) <> 0 Then decSuccessTransferZeitDifferenz(Kanal) = _
                    CDec(Math.Round(10000000 * Int_Threshold(Kanal) / decSuccessTransferDiffMicroSec(Kanal), 0))
                    lngSuccessTransferZeitOld(Kanal) = tt
                    intZaehler(Kanal) = 0
                End If

                blnProcessed(Kanal) = True

            End If
        Next Kanal

    End Sub


    ''' <summary>
    ''' Sends command byte 0 and expects a 4-byte reply whose first byte echoes the command. Byte 3
    ''' is the major version and byte 2 the minor version.
    ''' </summary>
    Public Sub GetFirmwareversion()
        Dim OutBuffer(64) As Byte
        Dim InBuffer(64) As Byte
        ' The device is opened and closed around the exchange only when USBOffen is 0, so a
        ' connection that is already open stays open.
        If USBOffen = 0 Then Call OpenMPUSBDevice()
        If myOutPipe <> -1 And myInPipe <> -1 Then
            Dim BytesRed As Integer = 4
            OutBuffer(0) = 0
            Dim OutLen As Integer = 1
            Dim result = SendReceivePacket(OutBuffer, OutLen, InBuffer, BytesRed, 1000, 1000)

            If result = 1 Then
                If BytesRed <> 4 Or InBuffer(0) <> 0 Then
                    MsgBox("Failed to obtain version information.")
                Else

                    FirmwareVersionMSB = InBuffer(3)
                    FirmwareVersionLSB = InBuffer(2)
                    ' The version is compared as one number: 2.19 and newer.
                    If FirmwareVersionMSB > 2 Or (FirmwareVersionMSB = 2 And FirmwareVersionLSB >= 19) Then
                        ' Leerlaeufe is changed only for these versions; older firmware leaves its
                        ' current value.
                        Leerlaeufe = 240
                    End If
                    ' Str$ adds a leading space to a non-negative number. Example: 3 and 75 give
                    ' "Firmware Version: 3.75".
                    strFirmwareVersion = "Firmware Version:" & Str$(FirmwareVersionMSB) & "." & CStr(FirmwareVersionLSB)

                End If
            End If
        Else
            ' Invalid pipes send the query over Wi-Fi after a 100 ms pause.
            System.Threading.Thread.Sleep(100)
            WifiGetFirmwareversion()
        End If
        If USBOffen = 0 Then Call CloseMPUSBDevice()
    End Sub

    ''' <summary>
    ''' Same exchange as GetFirmwareversion, but it sends command byte 2 and expects a 9-byte reply
    ''' that echoes the command.
    ''' </summary>
    Public Sub GetSerialNr()
        Dim OutBuffer(64) As Byte
        Dim InBuffer(64) As Byte
        If USBOffen = 0 Then Call OpenMPUSBDevice()
        If myOutPipe <> -1 And myInPipe <> -1 Then
            Dim BytesRed As Integer = 9
            OutBuffer(0) = 2
            Dim OutLen As Integer = 1
            Dim result = SendReceivePacket(OutBuffer, OutLen, InBuffer, BytesRed, 1000, 1000)
            If result = 1 Then
                If BytesRed <> 9 Or InBuffer(0) <> 2 Then
                    MsgBox("Failed to obtain serial nr.")
                Else

                    ' Only the first byte gets the leading space from Str$; bytes 3 to 8 are
                    ' joined as unpadded decimal text. Example: bytes 1, 5, 12 give " 1512".
                    strSerialNr = "Serial Nr.: " & Str$(InBuffer(2)) & InBuffer(3) & InBuffer(4) & InBuffer(5) & InBuffer(6) & InBuffer(7) & InBuffer(8)
                End If
            End If
        Else
            System.Threading.Thread.Sleep(100)
            WifiGetSerialNr()
        End If

        If USBOffen = 0 Then Call CloseMPUSBDevice()
    End Sub


    ''' <summary>
    ''' Counts the True entries in each row of KAA and returns the row numbers in ascending order of
    ''' that count, with ties kept in row order. Slot 0 of the result is unused.
    ''' </summary>
    Public Function RankMaker() As Byte()
        Dim WorstRank(6) As Byte
        Dim Score(6) As Byte
        Dim j, l As Byte
        l = 1
        For j = 1 To 6
            If KAA(1, j) = True Then Score(1) += 1
            If KAA(2, j) = True Then Score(2) += 1
            If KAA(3, j) = True Then Score(3) += 1
            If KAA(4, j) = True Then Score(4) += 1
            If KAA(5, j) = True Then Score(5) += 1
            If KAA(6, j) = True Then Score(6) += 1
        Next j
        ' Only counts 0 to 5 are placed, so a row with all six entries True is left out and its
        ' result slot stays 0. Example: counts 2,0,6,1,1,3 give 2,4,5,1,6,0.
        For j = 1 To 6
            If Score(j) = 0 Then
                WorstRank(l) = j
                l += 1
            End If
        Next j
        For j = 1 To 6
            If Score(j) = 1 Then
                WorstRank(l) = j
                l += 1
            End If
        Next j
        For j = 1 To 6
            If Score(j) = 2 Then
                WorstRank(l) = j
                l += 1
            End If
        Next j
        For j = 1 To 6
            If Score(j) = 3 Then
                WorstRank(l) = j
                l += 1
            End If
        Next j
        For j = 1 To 6
            If Score(j) = 4 Then
                WorstRank(l) = j
                l += 1
            End If
        Next j
        For j = 1 To 6
            If Score(j) = 5 Then
                WorstRank(l) = j
                l += 1
            End If
        Next j
        RankMaker = WorstRank
    End Function
    ''' <summary>
    ''' Blinking is evaluated only when enabled for the channel and the configuration form is not
    ''' loaded; otherwise DisplayBlink keeps its current state.
    ''' </summary>
    Public Sub BlinkInNullnaehe(ByVal n As Integer)
        If NullnaeheBlink(n) = True And IsfrmAnzKonfigLoaded = False Then
            ' The zero band is inclusive on both ends. Example: Nullbereich 5 accepts values from
            ' -5 to 5.
            If ChannelConnected(n) = True And DisplayValue(n) >= -Nullbereich(n) And DisplayValue(n) <= Nullbereich(n) Then
                DisplayBlink(n) = True
                ' Beeps once, on the change to exactly zero; OldDisplayValue is maintained outside
                ' this method.
                If DisplayValue(n) = 0 Then
                    If OldDisplayValue(n) <> 0 Then
                        Beep()
                    End If
                End If
            Else
                DisplayBlink(n) = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Collects five value/time samples per channel, then turns them into one averaged, unit-scaled
    ''' speed. Time is in 100 ns ticks.
    ''' </summary>
    Public Sub ProcessVelocity(ByVal n As Integer, ByVal Time As Long)
        Dim mm As Boolean = True
        Dim i As Integer
        Dim measurings As Integer = 5
        Dim inertia As Byte = 60
        Dim mom As Double = 0
        Dim InstVelocity(measurings) As Double
        Dim Sign(measurings) As Byte
        Dim Criterion As Byte = 255
        Dim Pos As Integer = 0
        Dim Nul As Integer = 0

        ' The configured inertia overrides the default of 60. Only every inertia-th call does any
        ' work; for example, inertia 60 skips 59 calls in a row.
        inertia = VelocityDisplayInertia(n)
        VelocitySlowmodeUpdate(n) += 1
        If VelocitySlowmodeUpdate(n) < inertia Then Exit Sub
        VelocitySlowmodeUpdate(n) = 0  'reset
        'Abort if this time was already measured
        If VelocityMeasuredTimes(n, VelocityMeasureFlag(n)) = Time Then Exit Sub
        ' Slots 1 to 5 fill one per transfer, because blnVelocityProcessed is cleared only in
        ' Abtastrate. The call that finds all five filled computes the result and stores nothing.
        If VelocityMeasureFlag(n) < measurings Then
            If blnVelocityProcessed(n) = False Then
                VelocityMeasureFlag(n) += 1
                VelocityMeasuredValues(n, VelocityMeasureFlag(n)) = DisplayValue(n)
                VelocityMeasuredTimes(n, VelocityMeasureFlag(n)) = Time
                blnVelocityProcessed(n) = True
            End If
        Else
            For i = 1 To (measurings - 1)
                ' Multiplying by 10^7 turns the change per tick into change per second.
                InstVelocity(i) = 10 ^ 7 * ((VelocityMeasuredValues(n, i + 1) - VelocityMeasuredValues(n, i)) / (VelocityMeasuredTimes(n, i + 1) - VelocityMeasuredTimes(n, i)))
                Select Case InstVelocity(i)
                    Case Is > 0
                        Sign(i) = 1
                        Pos += 1
                    Case Is < 0
                        Sign(i) = 2
                        Pos += 1
                    Case 0
                        Sign(i) = 3
                        Nul += 1
                End Select
                ' Criterion starts at 255 and is ANDed with the codes 1, 2 and 3. One positive and
                ' one negative interval together give 1 And 2 = 0, which zeroes the result; zeros
                ' mixed with one direction keep 1 or 2.
                Criterion = Criterion And Sign(i)
                mom += InstVelocity(i)
            Next i
            If Criterion = 0 Then mom = 0
            ' A single moving interval counts as no movement. With two or more, the sum is
            ' averaged over the non-zero intervals only. Example: velocities 10, 10, 0, 10 give 30
            ' / 3 = 10.
            If Pos = 1 Then mom = 0
            If Pos > 1 Then mom /= (measurings - 1 - Nul)
            If Pos <= 1 Then mom /= (measurings - 1)
            ' The factor depends on optMm_checked and VelocityUnits. A unit code outside 0 to 4
            ' leaves VelocityValue unchanged, and every result is made positive.
            Select Case optMm_checked(n)
                Case False
                    Select Case VelocityUnits(n)
                        Case 0
                            VelocityValue(n) = Math.Abs((25.4 * mom))
                        Case 1
                            VelocityValue(n) = Math.Abs(1524 * mom)
                        Case 2
                            VelocityValue(n) = Math.Abs(1.524 * mom)
                        Case 3
                            VelocityValue(n) = Math.Abs(60 * mom)
                        Case 4
                            VelocityValue(n) = Math.Abs(5 * mom)
                    End Select
                Case mm
                    Select Case VelocityUnits(n)
                        Case 0
                            VelocityValue(n) = Math.Abs(mom)
                        Case 1
                            VelocityValue(n) = Math.Abs(60 * mom)
                        Case 2
                            VelocityValue(n) = Math.Abs(0.06 * mom)
                        Case 3
                            VelocityValue(n) = Math.Abs(2.36220472441 * mom)
                        Case 4
                            VelocityValue(n) = Math.Abs(0.1968503937 * mom)
                    End Select
            End Select
            VelocityUpdate(n) = True
            ' Resetting the slot index restarts collection, so each result uses five fresh
            ' samples.
            VelocityMeasureFlag(n) = 0
        End If
    End Sub
    ''' <summary>
    ''' Decodes the stored version bytes of each initialized channel that has AdapterTypeUpdate set,
    ''' using a separate decoder for type 64.
    ''' </summary>
    Public Sub GetAdapterType()
        Dim count As Integer
        For count = 1 To 6
            If AdapterInitialized(count) = True Then
                If AdapterTypeUpdate(count) = True Then
                    Select Case typKanal(count)
                        Case 64
                            AdapterType(count) = AdapterType64ByVal(AdapterVersionBytes(count, 1), AdapterVersionBytes(count, 2))
                        Case Else
                            AdapterType(count) = AdapterTypeByVal(AdapterVersionBytes(count, 1), AdapterVersionBytes(count, 2))
                    End Select
                    If AdapterType(count) = " ANLOG " Then AnalogAdapter(count) = True Else AnalogAdapter(count) = False
                    ' The update flag is cleared only after a non-empty result, so an empty decode
                    ' is retried on the next call. AdapterType64ByVal never returns an empty
                    ' string.
                    If AdapterType(count) <> "" Then

                        Select Case count
                            Case 1
                                typKanal1AB = AdapterType(count)
                                IsAdapter(count) = True
                            Case 2
                                typKanal2AB = AdapterType(count)
                                IsAdapter(count) = True
                            Case 3
                                typKanal3AB = AdapterType(count)
                                IsAdapter(count) = True
                            Case 4
                                typKanal4AB = AdapterType(count)
                                IsAdapter(count) = True
                            Case 5
                                typKanal5AB = AdapterType(count)
                                IsAdapter(count) = True
                            Case 6
                                typKanal6AB = AdapterType(count)
                                IsAdapter(count) = True
                        End Select
                        AdapterTypeUpdate(count) = False
                    End If

                End If
            End If
        Next count
    End Sub

    ''' <summary>
    ''' Passes each byte through BinByte, ReverseIt and BintoDez to get a decimal string. A
    ''' non-empty name is returned only for first value "170" together with one of the four listed
    ''' second values.
    ''' </summary>
    Public Function AdapterTypeByVal(ByVal A As Byte, ByVal B As Byte) As String
        Dim two As String
        Dim three As String
        Dim vergleich As String
        two = BintoDez(ReverseIt(BinByte(A), 9))
        three = BintoDez(ReverseIt(BinByte(B), 9))
        vergleich = ""

        If two = "170" Then
            Select Case three
                Case "161"
                    vergleich = " QUAD "
                Case "177"
                    vergleich = " BIN6 "
                Case "193"
                    vergleich = " 21BIT " ' CH215
                Case "209"
                    vergleich = " ANLOG "
            End Select
        End If
        Return vergleich
    End Function

    Public Function AdapterType64ByVal(ByVal A As Byte, ByVal B As Byte) As String
        Dim temp1, temp2 As Byte
        Dim tempstr As String
        tempstr = BintoDez(ReverseIt(BinByte(A), 9))
        ' The AND keeps only the masked bits. Byte assignment from division rounds, so temp1 can
        ' be 0, 8, 16 or 24 and temp2 can be 0 to 7.
        temp1 = Val(tempstr) And 48
        tempstr = BintoDez(ReverseIt(BinByte(B), 9))
        temp2 = Val(tempstr) And 112

        AdapterType64ByVal = ""
        temp1 = temp1 / 2
        temp2 = temp2 / 16
        ' A sum of 1 or 2 is reached only when temp1 is 0 and temp2 is 1 or 2; every other
        ' combination returns "Unknown".
        Select Case temp1 + temp2
            Case 1
                AdapterType64ByVal = "Mitutoyo"
            Case 2
                AdapterType64ByVal = "Mitutoyo"
            Case Else
                AdapterType64ByVal = "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' Zeroing the current and previous capture bytes means the next Drehzahlzeiten delta starts
    ''' from zero. The emf_A and emf_B buffers are cleared over their full length.
    ''' </summary>
    Public Sub ResetArrays()
        kanalfertig = CStr(0) : emf_Capture = 255
        WertCCPR1Lvor = 0 : WertCCPR1Hvor = 0 : WertCCPR2Lvor = 0
        WertCCPR2Hvor = 0 : WertCCPR1L = 0 : WertCCPR1H = 0 : WertCCPR2L = 0 : WertCCPR2H = 0
        DrehzahlStatus1 = 0 : DrehzahlStatus2 = 0
        K1Getriggert = 0 : K2Getriggert = 0 : K3Getriggert = 0 : K4Getriggert = 0 : K5Getriggert = 0 : K6Getriggert = 0
        ReceiveError = False
        Zero1Command = 0 : Zero2Command = 0 : Zero3Command = 0 : Zero4Command = 0
        K1Getriggert = 0 : K2Getriggert = 0 : K3Getriggert = 0 : K4Getriggert = 0 : K5Getriggert = 0 : K6Getriggert = 0
        kanalForced = 0

        Zero5Command = 0
        Zero6Command = 0
        Dim j As Integer
        For j = 0 To emf_A.Length - 1
            emf_A(j) = 0
        Next j
        For j = 0 To emf_B.Length - 1
            emf_B(j) = 0
        Next j
    End Sub

    ''' <summary>
    ''' Maps command 1 to output 1 and any other value to 0, then swaps them when inversion is
    ''' requested. Example: command 5 with inversion gives 1.
    ''' </summary>
    Public Function IOInvOut(ByVal IOCommand As Byte, ByVal IOInvertOutput As Boolean) As Byte
        Select Case IOCommand
            Case 1
                If IOInvertOutput = True Then
                    IOCommand = 0
                Else
                    IOCommand = 1
                End If
            Case Else
                If IOInvertOutput = True Then
                    IOCommand = 1
                Else
                    IOCommand = 0
                End If
        End Select
        Return IOCommand
    End Function

    ''' <summary>
    ''' Once added to the application's message filters, it discards left-button-down messages
    ''' before dispatch and lets all other messages through.
    ''' </summary>
    Public Class MessageFilter
        Implements IMessageFilter
        ' =Constants copied from Winuser.h===================================
        Private Const WM_MOUSEFIRST As Integer = &H200
        Private Const WM_MOUSEMOVE As Integer = &H200
        Private Const WM_LBUTTONDOWN As Integer = &H201
        Private Const WM_LBUTTONUP As Integer = &H202
        Private Const WM_LBUTTONDBLCLK As Integer = &H203
        Private Const WM_RBUTTONDOWN As Integer = &H204
        Private Const WM_RBUTTONUP As Integer = &H205
        Private Const WM_RBUTTONDBLCLK As Integer = &H206
        Private Const WM_MBUTTONDOWN As Integer = &H207
        Private Const WM_MBUTTONUP As Integer = &H208
        Private Const WM_MBUTTONDBLCLK As Integer = &H209

        Private Const WM_MOUSEWHEEL As Integer = &H20A
        Private Const WM_MOUSEHWHEEL As Integer = &H20E

        Public Function PreFilterMessage(ByRef m As Message) As Boolean _
        Implements IMessageFilter.PreFilterMessage
            If m.Msg = WM_LBUTTONDOWN Then
                Return True 'swallow the left button click
            Else
                Return False
            End If
        End Function
    End Class
End Module
