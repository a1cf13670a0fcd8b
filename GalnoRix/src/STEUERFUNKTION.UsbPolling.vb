' Emfangen runs one polling pass over the measuring device, over USB or, when WifiConnected is
' set, over the WiFi link. First it exchanges a status and trigger packet: it sends the zero-input
' and trigger bytes and reads back the capture registers, speed status and per-channel trigger
' state. Next it reads a block of channel data into emf_A and emf_B, and the firmware version
' decides which command codes and byte layouts are used. After that it serves one-shot request
' flags set elsewhere in the module (Bluetooth mode, WiFi status and configuration, flash, arm),
' clearing each flag after one try. EmfangenBusy is held True for the whole pass and cleared
' before every exit, and WifiPacketBusy makes the pass give up before any traffic.
Partial Module STEUERFUNKTION

    Sub Emfangen()

        ' VB array bounds are inclusive, so this holds 65 bytes (0 to 64), enough for the largest
        ' 64-byte packets sent below.
        Dim outBuff(64) As Byte
        Dim inBuff(64) As Byte
        Dim count As Integer
        Dim idx As Short
        Dim temp As Integer
        Dim packetsize As Integer
        ' Number of bytes sent in the old-firmware 118 packet; it depends on the firmware version.
        Dim txcount As Integer
        'Take a count of how many bytes has been written and read

        EmfangenBusy = True

        'if USB device not connected try to reopen
        'This is in case USB device is unplugged, so it reconnects automatically
        If USBOffen = False Then

            ' Reconnect attempt for an unplugged device; the block at the end closes the handle
            ' again if USBOffen is still False.
            Call OpenMPUSBDevice()

        End If

        ' Traffic only happens with both pipe handles valid (not -1) or with WiFi connected;
        ' otherwise the pass skips straight to the closing check.
        If ((myOutPipe <> -1) And (myInPipe <> -1)) Or WifiConnected Then

            ' A WiFi packet is already in progress, so the whole pass is abandoned, and
            ' EmfangenBusy must be reset here because the normal reset at the end is never
            ' reached.
            If WifiPacketBusy Then
                EmfangenBusy = False
                Exit Sub

            End If
            ' USB branch. The WiFi branch further down packs the same data into a single 0x90
            ' exchange.
            If Not WifiConnected Then


                '.............................................................................
                '...............................RECEIVE FROM USB..............................
                '.............................................................................

                If Not ((FirmwareVersionMSB > 3) Or ((FirmwareVersionMSB = 3) And (FirmwareVersionLSB > 74))) Then

                    'command = 117, length = 1
                    count = 19
                    ' Firmware up to 3.74 uses a separate receive (117) and send (118) pair. For
                    ' example, 3.74 takes this path and 3.75 or 4.x uses 0x91 instead.
                    outBuff(0) = 117

                    ' A result of 1 is taken as a completed exchange. A failed call leaves all
                    ' received values unchanged and sets no error flag.
                    If (SendReceivePacket(outBuff, 1, inBuff, count, 1000, 1000) = 1) Then

                        If ((count <> 19) Or (inBuff(0) <> 117)) Then          ' That is a check of the response: length and command.
                            ' On a malformed reply all six trigger flags are forced to 1, and
                            ' those values go out in the 118 packet below unless Trigtimes changes
                            ' them.
                            K1Getriggert = 1
                            K2Getriggert = 1
                            K3Getriggert = 1
                            K4Getriggert = 1
                            K5Getriggert = 1
                            K6Getriggert = 1
                            ReceiveError = True

                        Else

                            ' Reply layout: byte 0 echoes the command, bytes 2 to 10 are capture
                            ' and CCPR start/stop register bytes, 11 and 12 are speed status, and
                            ' 13 to 18 are the trigger state of channels 1 to 6.
                            emf_Capture = inBuff(2)         'Capture
                            WertCCPR1Lvor = inBuff(3)       'CCPR1L Start
                            WertCCPR1Hvor = inBuff(4)       'CCPR1H Start
                            WertCCPR2Lvor = inBuff(5)       'CCPR2L Start
                            WertCCPR2Hvor = inBuff(6)       'CCPR2H Start

                            WertCCPR1L = inBuff(7)          'CCPR1L Stopp
                            WertCCPR1H = inBuff(8)          'CCPR1H Stopp
                            WertCCPR2L = inBuff(9)          'CCPR2L Stopp
                            WertCCPR2H = inBuff(10)         'CCPR2H Stopp

                            'Status of engine speed capturing process:
                            'in this byte, bit 0 - bit 2 is for channel 1
                            'bit 4 - bit 6 is for channel 4
                            DrehzahlStatus1 = inBuff(11)
                            'Status of engine speed capturing process:
                            '7 (111) - channel 2 is busy
                            '3 (011) - channel 2 is recorded and calculated
                            DrehzahlStatus2 = inBuff(12)

                            K1Getriggert = inBuff(13)
                            K2Getriggert = inBuff(14)
                            K3Getriggert = inBuff(15)
                            K4Getriggert = inBuff(16)
                            K5Getriggert = inBuff(17)
                            K6Getriggert = inBuff(18)

                            ReceiveError = False                             'Normal receive
                        End If

                    End If

                    '.............................................................................
                    '................................SEND TO USB..................................
                    '.............................................................................


                    outBuff(0) = 118
                    ' Zero refreshes the ZeroNCommand values, so it must run before they are
                    ' copied into the packet.
                    Call Zero()            '1 = connected to ZERO input -> open
                    '0 = open -> ZERO signal
                    outBuff(1) = Zero1Command
                    outBuff(2) = Zero2Command
                    outBuff(3) = Zero3Command
                    outBuff(4) = Zero4Command

                    ' Trigtimes runs before the K values are copied, so whatever it changes is
                    ' what the device receives.
                    Call Trigtimes()

                    outBuff(5) = K1Getriggert     'Trigger artikel ohne Asserte
                    outBuff(6) = K2Getriggert     'Trigger artikel ohne Asserte
                    outBuff(7) = K3Getriggert     'Trigger artikel ohne Asserte
                    outBuff(8) = K4Getriggert     'Trigger artikel ohne Asserte
                    outBuff(9) = K5Getriggert     'Trigger artikel ohne Asserte
                    outBuff(10) = K6Getriggert     'Trigger artikel ohne Asserte

                    ' Bytes 12 and 13 (Zero5/Zero6) only reach the device when txcount is 14.
                    outBuff(11) = kanalForced   'wenn Kanal leer übergehen
                    outBuff(12) = Zero5Command
                    outBuff(13) = Zero6Command

                    ' For example, 2.21 or 3.x sends 14 bytes, while 2.20 sends 12 and the channel
                    ' 5/6 zero commands are dropped.
                    If (FirmwareVersionMSB > 2) Or ((FirmwareVersionMSB = 2) And (FirmwareVersionLSB >= 21)) Then
                        txcount = 14
                    Else
                        txcount = 12
                    End If

                    ' The reply is compared against a length of 1 and the 118 echo, but no branch
                    ' acts on the outcome.
                    If (SendReceivePacket(outBuff, txcount, inBuff, count, 1000, 1000) = 1) Then

                        If ((count <> 1) Or (inBuff(0) <> 118)) Then          ' That is a check of the response: length and command.

                        End If
                    End If

                Else

                    ' One-shot read of the skip-channel setting (command 0x51). The flag is
                    ' cleared even on failure, so there is no retry.
                    If (SkipChannelRead) Then

                        outBuff(0) = &H51S
                        outBuff(1) = 2
                        outBuff(2) = 0

                        temp = SendReceivePacket(outBuff, 3, inBuff, 3, 1000, 1000)

                        If (temp = 1) Then

                            ' Reply byte 2 carries the skip-channel value held in the hardware.
                            SkipChannelinHW = inBuff(2)

                        End If

                        SkipChannelRead = False

                    End If

                    If (SkipChannelSet) Then

                        ' Writes SkipChannel by repeating the same value into bytes 2 to 5 of a
                        ' 6-byte packet. The flag is cleared whatever the result.
                        outBuff(0) = &H52S
                        outBuff(1) = 6
                        outBuff(2) = SkipChannel
                        outBuff(3) = SkipChannel
                        outBuff(4) = SkipChannel
                        outBuff(5) = SkipChannel

                        temp = SendReceivePacket(outBuff, 6, inBuff, 1, 1000, 1000)

                        SkipChannelSet = False

                    End If

                    ' Newer firmware sends the zero and trigger bytes and receives the 19-byte
                    ' status reply in one 0x91 exchange, using the same byte positions as the
                    ' 117/118 pair.
                    outBuff(0) = &H91S
                    Call Zero()            '1 = connected to ZERO input -> open
                    '0 = open -> ZERO signal
                    outBuff(1) = Zero1Command
                    outBuff(2) = Zero2Command
                    outBuff(3) = Zero3Command
                    outBuff(4) = Zero4Command

                    Call Trigtimes()

                    outBuff(5) = K1Getriggert     'Trigger artikel ohne Asserte
                    outBuff(6) = K2Getriggert     'Trigger artikel ohne Asserte
                    outBuff(7) = K3Getriggert     'Trigger artikel ohne Asserte
                    outBuff(8) = K4Getriggert     'Trigger artikel ohne Asserte
                    outBuff(9) = K5Getriggert     'Trigger artikel ohne Asserte
                    outBuff(10) = K6Getriggert     'Trigger artikel ohne Asserte

                    outBuff(11) = kanalForced   'wenn Kanal leer übergehen
                    outBuff(12) = Zero5Command
                    outBuff(13) = Zero6Command

                    ' Expected reply length; a reply shorter than 19 bytes or with the wrong echo
                    ' is handled as a failed receive below.
                    count = 19

                    If (SendReceivePacket(outBuff, 14, inBuff, count, 1000, 1000) = 1) Then
                        If ((count <> 19) Or (inBuff(0) <> &H91S)) Then          ' That is a check of the response: length and command.
                            ' Same failure handling as the old-firmware receive: all six channels
                            ' are marked triggered (1) and ReceiveError is raised.
                            K1Getriggert = 1
                            K2Getriggert = 1
                            K3Getriggert = 1
                            K4Getriggert = 1
                            K5Getriggert = 1
                            K6Getriggert = 1
                            ReceiveError = True
                        Else


                            emf_Capture = inBuff(2)         'Capture
                            WertCCPR1Lvor = inBuff(3)       'CCPR1L Start
                            WertCCPR1Hvor = inBuff(4)       'CCPR1H Start
                            WertCCPR2Lvor = inBuff(5)       'CCPR2L Start
                            WertCCPR2Hvor = inBuff(6)       'CCPR2H Start

                            WertCCPR1L = inBuff(7)          'CCPR1L Stopp
                            WertCCPR1H = inBuff(8)          'CCPR1H Stopp
                            WertCCPR2L = inBuff(9)          'CCPR2L Stopp
                            WertCCPR2H = inBuff(10)         'CCPR2H Stopp

                            DrehzahlStatus1 = inBuff(11)
                            DrehzahlStatus2 = inBuff(12)

                            K1Getriggert = inBuff(13)
                            K2Getriggert = inBuff(14)
                            K3Getriggert = inBuff(15)
                            K4Getriggert = inBuff(16)
                            K5Getriggert = inBuff(17)
                            K6Getriggert = inBuff(18)

                            ReceiveError = False
                        End If

                    End If

                End If

                ' Channel-data packet size: 62 bytes for firmware before 3.x, 50 bytes from 3.x
                ' on, with different layouts decoded below.
                If ((FirmwareVersionMSB < 3)) Then
                    packetsize = 62

                Else
                    packetsize = 50
                End If

                count = packetsize
                ' Command 0x77 requests the channel data block. Only the command byte is sent.
                outBuff(0) = &H77S

                If (SendReceivePacket(outBuff, 1, inBuff, count, 1000, 1000) = 1) Then

                    ' A wrong length or echo ends the whole pass here. The Bluetooth and WiFi
                    ' requests below are then not served, and blnProcessed is not reset.
                    If (count <> packetsize) Or (inBuff(0) <> &H77S) Then
                        If Not (USBOffen) Then
                            CloseMPUSBDevice()
                        End If
                        EmfangenBusy = False
                        Exit Sub
                    End If

                    ' 3.x layout: bytes 2 to 49 form six groups of 8. For group k (0 to 5), bytes
                    ' 2+8k to 7+8k go to emf_A(2+6k to 7+6k) and bytes 8+8k and 9+8k go to
                    ' emf_A(38+2k) and emf_A(39+2k). For example, group 1 puts inBuff(10 to 15)
                    ' into emf_A(8 to 13) and inBuff(16, 17) into emf_A(40, 41).
                    If FirmwareVersionMSB > 2 Then
                        For idx = 2 To 7
                            emf_A(idx) = inBuff(idx)
                        Next

                        emf_A(38) = inBuff(8)
                        emf_A(39) = inBuff(9)

                        For idx = 10 To 15
                            emf_A(idx - 2) = inBuff(idx)
                        Next

                        emf_A(40) = inBuff(16)
                        emf_A(41) = inBuff(17)

                        For idx = 18 To 23
                            emf_A(idx - 4) = inBuff(idx)
                        Next

                        emf_A(42) = inBuff(24)
                        emf_A(43) = inBuff(25)

                        For idx = 26 To 31
                            emf_A(idx - 6) = inBuff(idx)
                        Next

                        emf_A(44) = inBuff(32)
                        emf_A(45) = inBuff(33)

                        For idx = 34 To 39
                            emf_A(idx - 8) = inBuff(idx)
                        Next

                        emf_A(46) = inBuff(40)
                        emf_A(47) = inBuff(41)

                        For idx = 42 To 47
                            emf_A(idx - 10) = inBuff(idx)
                        Next

                        emf_A(48) = inBuff(48)
                        ' Group 5 ends the packet: inBuff(48, 49) go to emf_A(48, 49), the last
                        ' two trailing bytes.
                        emf_A(49) = inBuff(49)          'length status byte

                        ' emf_B takes four bytes per group, emf_B(2+4k to 5+4k) from inBuff(6+8k
                        ' to 9+8k). These overlap the last two data bytes and both trailing bytes
                        ' of that group already copied into emf_A; for k=2 that is inBuff(22 to
                        ' 25) into emf_B(10 to 13).
                        For idx = 2 To 5
                            emf_B(idx) = inBuff(idx + 4)
                        Next

                        For idx = 6 To 9
                            emf_B(idx) = inBuff(idx + 8)
                        Next

                        For idx = 10 To 13
                            emf_B(idx) = inBuff(idx + 12)
                        Next

                        For idx = 14 To 17
                            emf_B(idx) = inBuff(idx + 16)
                        Next

                        For idx = 18 To 21
                            emf_B(idx) = inBuff(idx + 20)
                        Next

                        For idx = 22 To 25
                            emf_B(idx) = inBuff(idx + 24)
                        Next

                    Else

                        ' Pre-3.x layout is contiguous: emf_A(2 to 37) from inBuff(2 to 37) and
                        ' emf_B(2 to 25) from inBuff(38 to 61). In this layout emf_A(38 to 49)
                        ' keeps its previous values.
                        For idx = 2 To 37
                            emf_A(idx) = inBuff(idx)
                        Next

                        For idx = 38 To 61
                            emf_B(idx - 36) = inBuff(idx)
                        Next

                    End If

                    ' All six channels are marked unprocessed, so that code reading blnProcessed
                    ' can tell fresh data has arrived.
                    For idx = 1 To 6
                        blnProcessed(idx) = False
                    Next

                    ' Abtastrate and GetAdapterType only run after a channel block was decoded,
                    ' never after a failed read.
                    Call Abtastrate()

                    Call GetAdapterType()

                End If

            Else


                ' WiFi branch: the same one-shot skip-channel read and write as in the USB branch,
                ' run before the combined data exchange.
                If SkipChannelRead Then

                    outBuff(0) = &H51S
                    outBuff(1) = 2
                    outBuff(2) = 0

                    temp = SendReceivePacket(outBuff, 3, inBuff, 3, 1000, 1000)

                    If (temp = 1) Then

                        SkipChannelinHW = inBuff(2)

                    End If

                    SkipChannelRead = False

                End If

                If (SkipChannelSet) Then

                    outBuff(0) = &H52S
                    outBuff(1) = 6
                    outBuff(2) = SkipChannel
                    outBuff(3) = SkipChannel
                    outBuff(4) = SkipChannel
                    outBuff(5) = SkipChannel

                    temp = SendReceivePacket(outBuff, 6, inBuff, 1, 1000, 1000)

                    SkipChannelSet = False

                End If

                ' 68 elements (0 to 67) for the 67-byte 0x90 reply, which is larger than the
                ' 65-byte inBuff.
                Dim inBuff2(67) As Byte

                count = 67   'max string length
                outBuff(0) = &H90S
                ' Byte 1 holds the packet length, 15, which matches the byte count passed to
                ' SendReceivePacket.
                outBuff(1) = 15
                ' Zero must run first so that the six ZeroNCommand bytes are current. Unlike the
                ' USB packets, they sit together in bytes 2 to 7, followed by the triggers in 8 to
                ' 13 and kanalForced in 14.
                Call Zero()            '1 = connected to ZERO input -> open
                outBuff(2) = Zero1Command
                outBuff(3) = Zero2Command
                outBuff(4) = Zero3Command
                outBuff(5) = Zero4Command
                outBuff(6) = Zero5Command
                outBuff(7) = Zero6Command
                outBuff(8) = K1Getriggert
                outBuff(9) = K2Getriggert
                outBuff(10) = K3Getriggert
                outBuff(11) = K4Getriggert
                outBuff(12) = K5Getriggert
                outBuff(13) = K6Getriggert
                outBuff(14) = kanalForced
                If (SendReceivePacket(outBuff, 15, inBuff2, count, 1000, 1000) = 1) Then

                    ' Over WiFi a bad reply ends the pass, after marking all channels triggered
                    ' and raising ReceiveError, so no request flags are served this time.
                    If ((count <> 67) Or (inBuff2(0) <> &H90S)) Then

                        K1Getriggert = 1
                        K2Getriggert = 1
                        K3Getriggert = 1
                        K4Getriggert = 1
                        K5Getriggert = 1
                        K6Getriggert = 1
                        ReceiveError = True
                        If Not (USBOffen) Then
                            CloseMPUSBDevice()
                        End If
                        EmfangenBusy = False
                        Exit Sub
                    End If

                    ' Bytes 0 to 18 use the same status layout as the USB 0x91 reply.
                    emf_Capture = inBuff2(2)         'Capture
                    WertCCPR1Lvor = inBuff2(3)       'CCPR1L Start
                    WertCCPR1Hvor = inBuff2(4)       'CCPR1H Start
                    WertCCPR2Lvor = inBuff2(5)       'CCPR2L Start
                    WertCCPR2Hvor = inBuff2(6)       'CCPR2H Start

                    WertCCPR1L = inBuff2(7)          'CCPR1L Stopp
                    WertCCPR1H = inBuff2(8)          'CCPR1H Stopp
                    WertCCPR2L = inBuff2(9)          'CCPR2L Stopp
                    WertCCPR2H = inBuff2(10)         'CCPR2H Stopp

                    DrehzahlStatus1 = inBuff2(11)    'DrehzahlStatus1
                    DrehzahlStatus2 = inBuff2(12)    'DrehzahlStatus2

                    ' Here Trigtimes runs after the trigger bytes were already sent and just
                    ' before they are replaced from the reply. In the USB path it runs before
                    ' sending.
                    Call Trigtimes()

                    K1Getriggert = inBuff2(13)
                    K2Getriggert = inBuff2(14)
                    K3Getriggert = inBuff2(15)
                    K4Getriggert = inBuff2(16)
                    K5Getriggert = inBuff2(17)
                    K6Getriggert = inBuff2(18)

                    ' The channel data starts at byte 19, so every source index is the 3.x USB
                    ' index plus 17. For example, emf_A(2 to 7) comes from inBuff2(19 to 24)
                    ' instead of inBuff(2 to 7).
                    For idx = 2 To 7
                        emf_A(idx) = inBuff2(idx + 17)          'Channel A
                    Next

                    emf_A(38) = inBuff2(25)

                    emf_A(39) = inBuff2(26)

                    For idx = 10 To 15
                        emf_A(idx - 2) = inBuff2(idx + 17)
                    Next

                    emf_A(40) = inBuff2(33)   'length status byte A2

                    emf_A(41) = inBuff2(34)

                    For idx = 18 To 23
                        emf_A(idx - 4) = inBuff2(idx + 17)
                    Next

                    emf_A(42) = inBuff2(41)   'length status byte A3

                    emf_A(43) = inBuff2(42)

                    For idx = 26 To 31
                        emf_A(idx - 6) = inBuff2(idx + 17)
                    Next

                    emf_A(44) = inBuff2(49)   'length status byte A4


                    emf_A(45) = inBuff2(50)          'length status byte


                    For idx = 34 To 39
                        emf_A(idx - 8) = inBuff2(idx + 17)

                    Next

                    emf_A(46) = inBuff2(57)   'length status byte A5

                    emf_A(47) = inBuff2(58)

                    For idx = 42 To 47
                        emf_A(idx - 10) = inBuff2(idx + 17)

                    Next

                    ' Group 5 trailing bytes: inBuff2(65, 66) correspond to inBuff(48, 49) in the
                    ' USB layout.
                    emf_A(48) = inBuff2(65)   'length status byte A6
                    emf_A(49) = inBuff2(66)          'length status byte

                    ' Same emf_B mapping as 3.x USB, shifted by 17. For example, emf_B(2 to 5)
                    ' comes from inBuff2(23 to 26), which matches inBuff(6 to 9).
                    For idx = 2 To 5
                        emf_B(idx) = inBuff2(idx + 21)
                    Next

                    For idx = 6 To 9
                        emf_B(idx) = inBuff2(idx + 25)
                    Next

                    For idx = 10 To 13
                        emf_B(idx) = inBuff2(idx + 29)
                    Next

                    For idx = 14 To 17
                        emf_B(idx) = inBuff2(idx + 33)
                    Next

                    For idx = 18 To 21
                        emf_B(idx) = inBuff2(idx + 37)
                    Next

                    For idx = 22 To 25
                        emf_B(idx) = inBuff2(idx + 41)
                    Next

                    ' In the WiFi path ReceiveError is cleared only after the data block has been
                    ' decoded as well.
                    ReceiveError = False

                    For idx = 1 To 6
                        blnProcessed(idx) = False
                    Next

                    Call Abtastrate()

                    Call GetAdapterType()

                End If

            End If

            ' The request blocks from here on run on both the USB and the WiFi path, in a fixed
            ' order, each at most once per pass.
            If BTGetModeRequestFlag Then

                count = 3
                outBuff(0) = &H7CS

                ' Two bytes are sent although only the command byte is set here. The mode is taken
                ' from reply byte 2.
                If (SendReceivePacket(outBuff, 2, inBuff, count, 1000, 1000) = 1) Then

                    If (count <> 3) Or (inBuff(0) <> &H7CS) Then
                        MsgBox("Failed to get BTModeFlagCommand.")
                    Else
                        BTModeFlag = inBuff(2)
                    End If

                End If

                ' Cleared after one attempt, successful or not. A failure only shows a message
                ' box.
                BTGetModeRequestFlag = False

            End If

            If BTSetModeRequestFlag Then

                count = 3
                ' Byte 1 carries the requested Bluetooth mode. The 3-byte reply is only checked
                ' for length and echo.
                outBuff(0) = &H7DS
                outBuff(1) = BTModeFlagCommand

                If (SendReceivePacket(outBuff, 2, inBuff, count, 1000, 1000) = 1) Then

                    If (count <> 3) Or (inBuff(0) <> &H7DS) Then
                        MsgBox("Failed to set BTModeFlagCommand.")
                    End If

                End If

                BTSetModeRequestFlag = False

            End If

            If (BluetoothATCommandReceiveRequest) Then

                count = 63
                outBuff(0) = &H7ES
                outBuff(2) = BluetoothCommandCounter
                outBuff(3) = BluetoothCommand
                ' Byte 4 is set but lies outside the 4 bytes sent.
                outBuff(4) = &H3       'Length of answer from the BT climate control                
                ' Reply bytes 5 to 63 are zeroed first because they are copied below whatever the
                ' exchange returns, so bytes the reply leaves untouched come through as zeros
                ' instead of data from earlier packets.
                For Cnt = 0 To 58
                    inBuff(Cnt + 5) = 0
                Next
                If (SendReceivePacket(outBuff, 4, inBuff, count, 1000, 1000) = 1) Then
                    If (count <> 63) Or (inBuff(0) <> &H7ES) Then

                    End If
                End If

                ' The 59 answer bytes are copied without regard to the result or the length check
                ' above.
                For Cnt = 0 To 58
                    BluetoothATCommandReceive(Cnt) = inBuff(Cnt + 5)
                Next

                ' Reply byte 2 echoes a counter, which callers can compare with
                ' BluetoothCommandCounter to match an answer to its command.
                BluetoothCommandCounterNew = inBuff(2)

                For Cnt = 0 To 10
                    ' Bytes 0 to 10 of the raw reply are kept for inspection.
                    BluetoothATCommandDEBUG(Cnt) = inBuff(Cnt)
                Next

                BluetoothATCommandReceiveRequest = False

            End If

            If (BluetoothATCommandRequest) Then

                ' The counter stays within a byte: 254 becomes 255, and 255 wraps to 0.
                If (BluetoothCommandCounter = 255) Then BluetoothCommandCounter = 0 Else BluetoothCommandCounter += 1

                ' The AT command bytes start at index 2. A command longer than 63 bytes would go
                ' beyond outBuff.
                outBuff(0) = &H7FS
                For Cnt = 0 To BluetoothATCommand.Length - 1
                    outBuff(Cnt + 2) = BluetoothATCommand(Cnt)
                Next

                ' The number of bytes sent is the command length plus the 2 header bytes, for
                ' example 12 for a 10-byte command.
                If (SendReceivePacket(outBuff, BluetoothATCommand.Length + 2, inBuff, count, 1000, 1000) = 1) Then
                    If (count <> 5) Or (inBuff(0) <> &H7FS) Then

                    End If
                End If

                BluetoothATCommandRequest = False

            End If

            ' The flag is cleared before sending and no reply is expected (length 0).
            If (WifiDisableUSBRequest) Then
                WifiDisableUSBRequest = False
                outBuff(0) = &HAAS
                SendReceivePacket(outBuff, 1, inBuff, 0, 1000, 1000)
            End If

            If (WifiStatusRequest) Then

                count = 3
                outBuff(0) = &H81S
                ' WifiEnabled is reset first, so it ends True only when a valid reply carries 0xAA
                ' in byte 2. A failed exchange leaves it False.
                WifiEnabled = False
                If (SendReceivePacket(outBuff, 1, inBuff, count, 1000, 1000) = 1) Then

                    If (count <> 3) Or (inBuff(0) <> &H81S) Then

                        MsgBox("Failed to obtain Wifi status information.")

                    Else
                        If (inBuff(2) = &HAAS) Then
                            WifiEnabled = True
                        End If
                    End If

                End If

                WifiStatusRequest = False

            End If

            If (EnableWifiRequest) Then

                count = 3
                outBuff(0) = &H82S

                ' Only the reply length and the 0x82 echo are acted on; the status byte check has
                ' no effect.
                If (SendReceivePacket(outBuff, 1, inBuff, count, 1000, 1000) = 1) Then

                    If (count <> 3) Or (inBuff(0) <> &H82S) Then

                        MsgBox("Failed to enable Wifi.")

                    Else
                        If (inBuff(2) = &H82S) Then
                        End If
                    End If

                End If

                EnableWifiRequest = False

            End If

            If (DisableWifiRequest) Then

                count = 3
                outBuff(0) = &H83S

                ' Same pattern as enabling, with command 0x83.
                If (SendReceivePacket(outBuff, 1, inBuff, count, 1000, 1000) = 1) Then

                    If (count <> 3) Or (inBuff(0) <> &H83S) Then

                        MsgBox("Failed to disable Wifi.")

                    Else
                        If (inBuff(2) = &H83S) Then
                        End If
                    End If

                End If

                DisableWifiRequest = False

            End If

            '********************************** User defined commands *********************************
            '     Everything under this line of code is only about the WiFi communication:

            If (WifiReceiveRequestFlag) Then

                ' Reads a raw 64-byte block and copies all of it, header included, into WifiByte
                ' for display.
                outBuff(0) = &H78S
                temp = SendReceivePacket(outBuff, 1, inBuff, 64, 1000, 1000)
                Console.WriteLine("Received: " + temp.ToString())
                For i As Integer = 0 To 63
                    WifiByte(i) = inBuff(i)
                Next

                WifiReceiveRequestFlag = False
                ' Signals that WifiByte changed, for whatever code refreshes the grid view.
                WifidatagridviewUpdateRequest = True

            End If

            If (WifiSendRequestFlag) Then

                ' The whole WifiByte buffer is copied, then bytes 0 and 1 are overwritten with the
                ' command and the packet length.
                For i As Integer = 0 To 63
                    outBuff(i) = WifiByte(i)
                Next

                outBuff(0) = &H79S

                ' The user length is capped at 62, so adding the 2 header bytes gives at most 64,
                ' which fits the packet and the Byte type. For example, 70 becomes 62 and then 64.
                If (outBuff(1) > 62) Then outBuff(1) = 62

                outBuff(1) += 2
                ' The adjusted byte 1 doubles as the number of bytes to send.
                temp = SendReceivePacket(outBuff, outBuff(1), inBuff, 3, 1000, 1000)
                Console.WriteLine("Send: " + temp.ToString())

                WifiSendRequestFlag = False

            End If

            If (WifiSend115200RequestFlag) Then

                For i As Integer = 0 To 63
                    outBuff(i) = WifiByte(i)
                Next

                ' Same framing as the plain send, with command 0x7C.
                outBuff(0) = &H7CS

                If (outBuff(1) > 62) Then outBuff(1) = 62

                outBuff(1) += 2
                temp = SendReceivePacket(outBuff, outBuff(1), inBuff, 3, 1000, 1000)
                Console.WriteLine("Send115200: " + temp.ToString())

                WifiSend115200RequestFlag = False

            End If

            If (WifiWrite2BufferRequestFlag) Then

                For i As Integer = 0 To 63
                    outBuff(i) = WifiByte(i)
                Next

                outBuff(0) = &H7AS

                ' Always sends the full 64 bytes. Byte 1 is taken unchanged from WifiByte.
                temp = SendReceivePacket(outBuff, 64, inBuff, 4, 1000, 1000)
                Console.WriteLine("Write2Buffer: " + temp.ToString())

                WifiWrite2BufferRequestFlag = False

            End If

            If (WifiWrite2FlashRequest) Then

                ' Copying starts at index 3 because bytes 0 to 2 are the header set below:
                ' command, length 64, and FlashIndex.
                For i As Integer = 3 To 63
                    outBuff(i) = WifiByte(i)
                Next

                outBuff(0) = &H7DS
                outBuff(1) = 64
                outBuff(2) = FlashIndex

                temp = SendReceivePacket(outBuff, 64, inBuff, 4, 1000, 1000)
                Console.WriteLine("WifiWrite2Flash: " + temp.ToString())

                WifiWrite2FlashRequest = False

            End If

            If (WifiReadFlashRequest) Then

                outBuff(0) = &H7ES
                outBuff(1) = 3
                ' FlashIndex selects the block to read, and the 64-byte reply replaces WifiByte.
                outBuff(2) = FlashIndex

                temp = SendReceivePacket(outBuff, 3, inBuff, 64, 1000, 1000)
                Console.WriteLine("Received: " + temp.ToString())
                For i As Integer = 0 To 63
                    WifiByte(i) = inBuff(i)
                Next

                WifiReadFlashRequest = False
                WifidatagridviewUpdateRequest = True

            End If

            If (WifiSendBufferRequest) Then

                outBuff(0) = &H7BS
                outBuff(1) = 4
                ' Only WifiByte bytes 2 and 3 are sent, and then the reply overwrites all of
                ' WifiByte.
                outBuff(2) = WifiByte(2)
                outBuff(3) = WifiByte(3)

                temp = SendReceivePacket(outBuff, 4, inBuff, 4, 1000, 1000)
                Console.WriteLine("WifiSendBufferRequest: " + temp.ToString())
                For i As Integer = 0 To 63
                    WifiByte(i) = inBuff(i)
                Next

                WifiSendBufferRequest = False

            End If

            If (WifiInitRequest) Then

                outBuff(0) = &H7FS
                outBuff(1) = 2

                temp = SendReceivePacket(outBuff, 2, inBuff, 2, 1000, 1000)
                Console.WriteLine("WifiInit: " + temp.ToString())

                WifiInitRequest = False

                ' The copy takes all 64 bytes of inBuff, though the reply is expected to be 2
                ' bytes long, so the remaining bytes are whatever inBuff held before.
                For i As Integer = 0 To 63
                    WifiByte(i) = inBuff(i)
                Next

                WifidatagridviewUpdateRequest = True

            End If

            If (WIResultRequest) Then

                outBuff(0) = &H84S
                outBuff(1) = 2

                temp = SendReceivePacket(outBuff, 2, inBuff, 6, 1000, 1000)
                Console.WriteLine("WIResult: " + temp.ToString())

                WIResultRequest = False

                For i As Integer = 0 To 63
                    WifiByte(i) = inBuff(i)
                Next

                ' Result bytes 2 to 5 of the 6-byte reply are kept separately from WifiByte.
                WifiInitResult(0) = WifiByte(2)
                WifiInitResult(1) = WifiByte(3)
                WifiInitResult(2) = WifiByte(4)
                WifiInitResult(3) = WifiByte(5)

                WifidatagridviewUpdateRequest = True

            End If

            If (WifiDebugRequest) Then

                outBuff(0) = &HFES
                outBuff(1) = 2
                ' A single debug value in byte 2, with no reply expected.
                outBuff(2) = WifiDebugValue
                temp = SendReceivePacket(outBuff, 3, inBuff, 0, 1000, 1000)
                WifiDebugRequest = False

            End If

            If (WifiArmRequest) Then

                ' Arm and disarm share command 0x87 and differ only in byte 2 (0xAA or 0). If both
                ' flags are set, arm is sent first and disarm last.
                outBuff(0) = &H87S
                outBuff(1) = 2
                outBuff(2) = &HAAS
                temp = SendReceivePacket(outBuff, 3, inBuff, 0, 1000, 1000)
                WifiArmRequest = False

            End If

            If (WifiDisArmRequest) Then

                outBuff(0) = &H87S
                outBuff(1) = 2
                outBuff(2) = 0
                temp = SendReceivePacket(outBuff, 3, inBuff, 0, 1000, 1000)
                WifiDisArmRequest = False

            End If

        End If

        ' Pairs with the reopen attempt at the start: if the device is still not marked open, the
        ' handle is closed before leaving.
        If Not (USBOffen) Then
            CloseMPUSBDevice()
        End If

        ' Cleared last, so other code that checks EmfangenBusy sees the pass as running until
        ' every request above has been handled.
        EmfangenBusy = False

    End Sub

End Module
