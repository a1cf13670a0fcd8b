' Turns raw channel data from a Mitutoyo adapter into display text, and queries the adapter
' hardware for its channel types. TypMitutoyo reads the global receive buffer emf_A for the
' channel picked by nA and builds a signed decimal reading from packed nibbles. It then converts
' between millimetres and inches and can replace the result with a rotary angle. Along the way it
' handles the Z1 and Z2 zeroing buttons and writes per-channel state such as MITFormat,
' DisplayDigits and AdapterErrorCode. Typ asks the device over USB or WiFi for the channel types,
' fills the typKanal globals, and then resets the per-adapter state arrays so that later readings
' rebuild them.
Option Strict Off
Option Explicit On

Partial Module STEUERFUNKTION
    '
    '

    '
    '
    Public Function TypMitutoyo(ByVal Approx As Byte, ByVal Units As Boolean) As String
        'Decode Mitutoyo
        'Channel 1 = 5, Channel 2 = 11, Channel 3 = 17, Channel 4 = 23, Channel 5 = 29, Channel 6 = 35
        'Channel 1 - 5, Channel 2 - 11, Channel 3 - 17, Channel 4 - 23, Channel 5 - 29, Channel 6 - 35
        Dim Ka As Integer
        ' tempMitutoyo holds one decoded nibble in each of slots 1 to 15. Channel Ka takes two
        ' nibbles from each of the six bytes emf_A(6*Ka-4) to emf_A(6*Ka+1), plus three more from
        ' emf_A(2*Ka+36) and emf_A(2*Ka+37). So channel 1 reads bytes 2 to 7, 38 and 39, and
        ' channel 6 reads bytes 32 to 37, 48 and 49.
        Dim tempMitutoyo(16) As Byte
        Dim VZ As Integer = 1
        Dim TypMit, Typ2, Typ3, Typ4, Typ5 As String
        Dim Typ As String
        Dim PX As Double = 1
        Dim zwMITFormat1 As String = "####0.00" 'These are just "one shot" formateA1
        Dim zwMITFormat2 As String = "####0.0000" 'These are just "one shot" formateA2
        Dim wholevalue As Decimal
        '
        Select Case nA
            ' nA picks the channel. Any value outside the six listed returns "FALSE" at once,
            ' before any buffer read or state update, so the _Old button states are not refreshed
            ' on that call.
            Case 5 : Ka = 1
            Case 11 : Ka = 2
            Case 17 : Ka = 3
            Case 23 : Ka = 4
            Case 29 : Ka = 5
            Case 35 : Ka = 6
            Case Else : Return "FALSE"
        End Select
        '
        TypMitutoyo = ""
        '
        tempMitutoyo(1) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka - 4)), 9), 5, 4))
        tempMitutoyo(2) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka - 4)), 9), 1, 4))
        tempMitutoyo(3) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka - 3)), 9), 5, 4))
        tempMitutoyo(4) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka - 3)), 9), 1, 4))
        tempMitutoyo(5) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka - 2)), 9), 5, 4))
        tempMitutoyo(6) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka - 2)), 9), 1, 4))
        tempMitutoyo(7) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka - 1)), 9), 5, 4))
        tempMitutoyo(8) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka - 1)), 9), 1, 4))
        tempMitutoyo(9) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka)), 9), 5, 4))
        tempMitutoyo(10) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka)), 9), 1, 4))
        tempMitutoyo(11) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka + 1)), 9), 5, 4))
        tempMitutoyo(12) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(6 * Ka + 1)), 9), 1, 4))
        ' Slot 13 is the lowest digit of the reading, slot 14 is the number of decimals applied
        ' below, and slot 15 is the unit flag, where 0 means millimetres.
        tempMitutoyo(13) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(2 * Ka + 36)), 9), 5, 4))
        tempMitutoyo(14) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(2 * Ka + 36)), 9), 1, 4))
        tempMitutoyo(15) = NibbleToDez(Mid(ReverseIt(BinByte(emf_A(2 * Ka + 37)), 9), 5, 4))
        '
        'Bit 6 - System error for the Z1 input, 0 = OK
        'Bit 5 - System error for the Z2 input, 0 = OK
        'Bit 2 - Transmission Error, QA-BUTTON cannot be pressed, 0 = OK (not considered an error condition)
        'Bit 1 - System error condition, following bit are used to identify the error, 0 = OK
        'Bit 0 - System error for the RX input, 0 = OK
        TypMit = BinByte(emf_A(6 * Ka - 4))
        ' The reversed bit string of the first channel byte is kept in AdapterErrorCode(Ka). Its
        ' characters 2 and 1 are read below as the Z1 and Z2 button inputs.
        TypMit = ReverseIt(TypMit, 35)
        AdapterErrorCode(Ka) = TypMit
        'Errorcodes only exist for Single input Measuring devices! And are Channel 1 or 3 or 5
        If Mid(AdapterErrorCode(Ka), 2, 1) = "1" Then 'Z1 Input
            ' A press zeroes the channel only on a rising edge: zeroing must be armed, and the
            ' previous call must have seen the button released. Holding the button therefore does
            ' not reset again. Clearing the armed flag and setting Done makes the zeroing fire
            ' once per arming.
            MitutoyoZ1_IN(Ka) = True
            If MitutoyoZ1gesteuertesNullen(Ka) Then 'Implemented for QA, don't like it being here but alas no other way for now
                If Not MitutoyoZ1_IN_Old(Ka) Then 'Is the button still pressed
                    Call frmProzessor.Reset(Ka)
                    Call frmOffsets.FormUpdate()
                    MitutoyoZ1gesteuertesNullenDone(Ka) = True
                    MitutoyoZ1gesteuertesNullen(Ka) = False
                    Beep()
                End If
            End If
        Else
            MitutoyoZ1_IN(Ka) = False
        End If
        If Mid(AdapterErrorCode(Ka), 1, 1) = "1" Then 'Z2 Input
            ' Z2 mirrors the Z1 handling with its own armed, Done and _Old flags.
            MitutoyoZ2_IN(Ka) = True
            If MitutoyoZ2gesteuertesNullen(Ka) Then 'Implemented for QA, don't like it being here but alas no other way for now
                If Not MitutoyoZ2_IN_Old(Ka) Then 'Is the button still pressed
                    Call frmProzessor.Reset(Ka)
                    Call frmOffsets.FormUpdate()
                    MitutoyoZ2gesteuertesNullenDone(Ka) = True
                    MitutoyoZ2gesteuertesNullen(Ka) = False
                    Beep()
                End If
            End If
        Else
            MitutoyoZ2_IN(Ka) = False
        End If
        '
        Select Case tempMitutoyo(7)
            ' A sign nibble of 8 makes the reading negative; any other value counts as positive.
            Case 8 : VZ = -1
            Case Else : VZ = 1
        End Select
        ' Slots 13 down to 8 are decimal digits from least to most significant, and slot 14 then
        ' shifts the decimal point. For example, slots 8 to 13 holding 0,1,2,3,4,5 give 12345, and
        ' with slot 14 = 2 the value becomes 123.45.
        wholevalue = (tempMitutoyo(13) + 10 * tempMitutoyo(12)) + (10 ^ 2) * tempMitutoyo(11) + (10 ^ 3) * tempMitutoyo(10) + (10 ^ 4) * tempMitutoyo(9) + (10 ^ 5) * tempMitutoyo(8)
        wholevalue *= VZ
        wholevalue /= 10 ^ tempMitutoyo(14)

        Select Case tempMitutoyo(14)
            ' Each decimal count sets the native text format, stores it in MITFormat(Ka) and picks
            ' PX, which the rotary angle uses to undo the decimal shift. A count of 0 still shows
            ' two decimals, and counts above 5 fall back to two decimals with PX 1.
            Case 0 : Typ2 = wholevalue.ToString("####0.00") : PX = 0.01 : MITFormat(Ka) = "####0.00"
            Case 1 : Typ2 = wholevalue.ToString("####0.0") : PX = 0.1 : MITFormat(Ka) = "####0.0"
            Case 2 : Typ2 = wholevalue.ToString("####0.00") : PX = 1 : MITFormat(Ka) = "####0.00"
            Case 3 : Typ2 = wholevalue.ToString("####0.000") : PX = 10 : MITFormat(Ka) = "####0.000"
            Case 4 : Typ2 = wholevalue.ToString("####0.0000") : PX = 100 : MITFormat(Ka) = "####0.0000"
            Case 5 : Typ2 = wholevalue.ToString("####0.00000") : PX = 1000 : MITFormat(Ka) = "####0.00000"
            Case Else : Typ2 = wholevalue.ToString("####0.00") : PX = 1 : MITFormat(Ka) = "####0.00"
        End Select

        DisplayDigits(Ka) = 7 'This may get changed if the rotary is enabled, limit to 7 for a caliper
        ' Unit nibble 0 means the device reads millimetres: Typ4 is the native text and Typ5 the
        ' inch conversion. Otherwise the roles swap. SetoptUnits records which unit is native, as
        ' a string.
        If tempMitutoyo(15) = 0 Then
            SetoptUnits = "True" '!#&! Added to set optUnits
            Typ3 = " mm"
            Typ4 = Typ2 + Typ3
            ' The inch value is rounded to 7 places and then formatted with two more decimals than
            ' the device's decimal count. For example, 25.40 mm at two decimals gives 1.0000 inch.
            Typ5 = CStr(Roundneu(CDbl(Typ2) / 25.4, 7))
            Select Case tempMitutoyo(14)
                Case 0 : Typ5 = ValIP(Typ5).ToString("####0.00") : zwMITFormat2 = "####0.00"
                Case 1 : Typ5 = ValIP(Typ5).ToString("####0.000") : zwMITFormat2 = "####0.000"
                Case 2 : Typ5 = ValIP(Typ5).ToString("####0.0000") : zwMITFormat2 = "####0.0000"
                Case 3 : Typ5 = ValIP(Typ5).ToString("####0.00000") : zwMITFormat2 = "####0.00000"
                Case 4 : Typ5 = ValIP(Typ5).ToString("####0.000000") : zwMITFormat2 = "####0.000000"
                Case 5 : Typ5 = ValIP(Typ5).ToString("####0.0000000") : zwMITFormat2 = "####0.0000000"
                Case Else : Typ5 = ValIP(Typ5).ToString("####0.000#") : zwMITFormat2 = "####0.000#"
            End Select
            Typ5 += " inch"
            ' MITFormat stays the native mm format here, so the Approx selection below can choose
            ' either zw format.
            zwMITFormat1 = MITFormat(Ka)
        Else
            SetoptUnits = "False" '!#&! Added to set optUnits
            Typ3 = " inch"
            Typ5 = Typ2 + Typ3
            ' The mm text gets one more decimal than the device's decimal count. For example,
            ' 1.000 inch at three decimals gives 25.4000 mm.
            Typ4 = CStr(Roundneu(CDbl(Typ2) * 25.4, 7))
            Select Case tempMitutoyo(14)
                Case 0 : Typ4 = ValIP(Typ4).ToString("####0.0") : zwMITFormat1 = "####0.0"
                Case 1 : Typ4 = ValIP(Typ4).ToString("####0.00") : zwMITFormat1 = "####0.00"
                Case 2 : Typ4 = ValIP(Typ4).ToString("####0.000") : zwMITFormat1 = "####0.000"
                Case 3 : Typ4 = ValIP(Typ4).ToString("####0.0000") : zwMITFormat1 = "####0.0000"
                Case 4 : Typ4 = ValIP(Typ4).ToString("####0.00000") : zwMITFormat1 = "####0.00000"
                Case 5 : Typ4 = ValIP(Typ4).ToString("####0.000000") : zwMITFormat1 = "####0.000000"
                Case Else : Typ4 = ValIP(Typ4).ToString("####0.00") : zwMITFormat1 = "####0.00"
            End Select
            Typ4 += " mm"
            zwMITFormat2 = MITFormat(Ka)
        End If
        '
        Select Case Approx
            ' Approx 1 returns the reading in the unit chosen by Units (True for mm) and
            ' overwrites MITFormat(Ka) with that unit's format. Approx 0 returns the native text.
            ' Any other value leaves the result empty unless a rotary channel replaces it below.
            Case 1
                If Units Then
                    TypMitutoyo = Typ4
                    MITFormat(Ka) = zwMITFormat1
                End If 'Fine MM
                If Not Units Then
                    TypMitutoyo = Typ5
                    MITFormat(Ka) = zwMITFormat2
                End If 'Fine Inch
            Case 0
                TypMitutoyo = Typ2 + Typ3
            Case Else
        End Select

        'Angle Calculator rotary encoders, only use for rotary table, not continumass
        Typ = (ValIP(Typ4) * 100 * PX * RotaryResolutionValue(Ka) * RotaryFaktor(Ka)).ToString("####0.0000") + " °"
        ' When rotary is enabled, the angle text replaces whatever Approx selected, and
        ' DisplayDigits is widened from the caliper default of 7.
        If RotaryEnabled(Ka) = True Then
            If RotaryDMSEnabled(Ka) = True Then
                DisplayDigits(Ka) = 11 '8 digits for degrees, minutes and seconds, "°", "'", "''"
            Else
                DisplayDigits(Ka) = 8 '8 digits for degrees
            End If
            TypMitutoyo = Typ
        End If

        ' The _Old flags are written last, after the button checks, so the next call compares
        ' against this call's button state. That comparison is what limits zeroing to a fresh
        ' press.
        MitutoyoZ1_IN_Old(Ka) = MitutoyoZ1_IN(Ka)
        MitutoyoZ2_IN_Old(Ka) = MitutoyoZ2_IN(Ka)

    End Function

    Public Sub Typ()
        ' Queries the adapter with two one-byte commands, 0x46 for system information and 0x48 for
        ' type information. Each reply must have the expected length and echo the command in byte
        ' 0; otherwise the globals it would fill are left unchanged.
        Dim sendData(64), sendQ(64) As Byte
        Dim QBytesSent, QBytesRead As Integer
        Dim Ka As Integer
        '
        If USBOffen = False Then OpenMPUSBDevice()
        '
        If myOutPipe <> -1 And myInPipe <> -1 Or WifiConnected = True Then
            ' Over WiFi, a 100 ms pause precedes each exchange.
            If WifiConnected = True Then System.Threading.Thread.Sleep(100)
            QBytesRead = 9
            sendQ(0) = &H46
            QBytesSent = 1
            ' Reply bytes 2 to 7 are the six channel types, written both to the numbered typKanal
            ' globals and to the typKanal array. Byte 8 goes to kanalfertig through Str, which
            ' puts a leading space before a non-negative number.
            If SendReceivePacket(sendQ, QBytesSent, sendData, QBytesRead, &H3E8, &H3E8) = 1 Then
                If QBytesRead <> 9 Or sendData(0) <> &H46 Then
                    ' Over WiFi this failure is silent, while a failed type query below always
                    ' shows a message.
                    If WifiConnected = False Then MsgBox("Failed to obtain system information.")
                Else
                    typKanal1 = sendData(2)
                    typKanal2 = sendData(3)
                    typKanal3 = sendData(4)
                    typKanal4 = sendData(5)
                    typKanal5 = sendData(6)
                    typKanal6 = sendData(7)
                    kanalfertig = Str(sendData(8))
                    typKanal(1) = sendData(2)
                    typKanal(2) = sendData(3)
                    typKanal(3) = sendData(4)
                    typKanal(4) = sendData(5)
                    typKanal(5) = sendData(6)
                    typKanal(6) = sendData(7)
                End If
            End If
            '
            If WifiConnected = True Then System.Threading.Thread.Sleep(100)
            QBytesRead = 8 'was 4
            sendQ(0) = &H48
            QBytesSent = 1
            If SendReceivePacket(sendQ, QBytesSent, sendData, QBytesRead, &H3E8, &H3E8) = 1 Then
                If QBytesRead <> 8 Or sendData(0) <> &H48 Then
                    MsgBox("Failed to obtain type information.")
                Else
                    '---
                    typKanal1AB = "" : ckbUnits_enabled(1) = &H0 '  A    Do not display Jr. units checkbox because both CM and Jr. available
                    ' Each channel code maps 48 to "A", 28 to "B" and 64 to "C", and any other
                    ' code leaves the letter empty. Only "B" sets ckbUnits_enabled to &HFF; every
                    ' other code leaves it at &H0.
                    If sendData(2) = 48 Then typKanal1AB = "A"
                    If sendData(2) = 28 Then typKanal1AB = "B" : ckbUnits_enabled(1) = &HFF     '  B    Do display Jr. units checkbox because only CM available
                    If sendData(2) = 64 Then typKanal1AB = "C"
                    '
                    typKanal2AB = "" : ckbUnits_enabled(2) = &H0
                    If sendData(3) = 48 Then typKanal2AB = "A"
                    If sendData(3) = 28 Then typKanal2AB = "B" : ckbUnits_enabled(2) = &HFF
                    If sendData(3) = 64 Then typKanal2AB = "C"
                    '
                    typKanal3AB = "" : ckbUnits_enabled(3) = &H0
                    If sendData(4) = 48 Then typKanal3AB = "A"
                    If sendData(4) = 28 Then typKanal3AB = "B" : ckbUnits_enabled(3) = &HFF
                    If sendData(4) = 64 Then typKanal3AB = "C"
                    '
                    typKanal4AB = "" : ckbUnits_enabled(4) = &H0
                    If sendData(5) = 48 Then typKanal4AB = "A"
                    If sendData(5) = 28 Then typKanal4AB = "B" : ckbUnits_enabled(4) = &HFF
                    If sendData(5) = 64 Then typKanal4AB = "C"
                    '
                    typKanal5AB = "" : ckbUnits_enabled(5) = &H0
                    If sendData(6) = 48 Then typKanal5AB = "A"
                    If sendData(6) = 28 Then typKanal5AB = "B" : ckbUnits_enabled(5) = &HFF
                    If sendData(6) = 64 Then typKanal5AB = "C"
                    '
                    typKanal6AB = "" : ckbUnits_enabled(6) = &H0
                    If sendData(7) = 48 Then typKanal6AB = "A"
                    If sendData(7) = 28 Then typKanal6AB = "B" : ckbUnits_enabled(6) = &HFF
                    If sendData(7) = 64 Then typKanal6AB = "C"
                End If
            End If
            '
        End If
        '
        'Iden nur einmal beim starten ins globale
        If USBOffen = False Then CloseMPUSBDevice()

        ckbEnablePXUpdate = True '!#&! Added to allow the PX calibration plugin to override

        ' This runs whether or not the queries succeeded. It clears indices 0 to 6 so that every
        ' adapter re-reads its version, type and system status, and TypMitutoyo refills
        ' AdapterErrorCode on the next reading.
        For Ka = 0 To 6
            AdapterVersionBytes(Ka, 1) = 0
            AdapterVersionBytes(Ka, 2) = 0
            AdapterInitialized(Ka) = False
            AdapterSystemstatusUpdate(Ka) = True
            AdapterType(Ka) = ""
            AdapterTypeUpdate(Ka) = True
            AdapterErrorCode(Ka) = ""
            QAErrorCounter(Ka) = "0"
            QAZ_IN(Ka) = False
            QANEGZ_IN(Ka) = False
        Next

    End Sub

End Module
