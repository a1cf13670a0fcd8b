' Links the measurement channels to a Mach3 controller through the coil array Holding and the
' register array HoldingReg of Variable.myServer, all kept per slave. Per slave, GetDeviation
' subtracts the Mach3 DRO values from the processor results. CheckDeviation then times how long
' each difference stays over the limit and pulses coil 14 to request a feed hold. UpdateDeviation
' colours the form from the timestamps CheckDeviation leaves behind, so it reflects the most
' recent CheckDeviation pass. Button coils 15 to 26 become processor resets and offset updates.
' The DRO value -32767 marks a missing value: it blanks the display, zeroes the deviation and, in
' all four slots, means Mach3 is not communicating.
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Management
Imports Microsoft.Win32

Module Mach3

    ''' <summary>
    ''' UtcNow ticks of the last keep-alive toggle, one slot per slave number; the arrays are sized
    ''' 0 to MaxSlaves so the slave number indexes them directly.
    ''' </summary>
    Private lastresponse(0 To Variable.myServer.MaxSlaves) As Long
    ''' <summary>
    ''' Milliseconds since the last keep-alive toggle, recomputed on every call.
    ''' </summary>
    Private TimeDifferenz(0 To Variable.myServer.MaxSlaves) As Long
    ''' <summary>
    ''' DateTime.Now ticks taken at the start of the latest CheckDeviation pass; UpdateDeviation
    ''' compares its warning timers against this value.
    ''' </summary>
    Private DeviationTime(0 To Variable.myServer.MaxSlaves) As Long
    ''' <summary>
    ''' Set by CheckDeviation to the slave whose deviation stays over the limit after its feed hold
    ''' pulse has already been sent.
    ''' </summary>
    Private DeviationAlarm As Byte = Nothing
    Private Startaddress As Integer


    ''' <summary>
    ''' Slave is used only to index the timing arrays; the coil and register written belong to
    ''' Variable.myServer. On the first call lastresponse is 0, so the elapsed time is huge and the
    ''' coil toggles at once.
    ''' </summary>
    Public Sub ConnectionAliveToggle(ByVal Slave As Byte)
        'HoldingRegister(1)=2 Client scheibt
        'HoldingRegister(1)=1 Server scheibt
        'das Spiel geht so:
        'HoldingRegister(1)=1 Mach3 schaut ob CIP true ist und setzt dann HoldingRegister(1)=2 und schaltet das CIP um
        'HoldingRegister(1)=2 Server schalt CIP nach einer Zeit wieder um und setzt HoldingRegister(1)=1
        'Dauer = Zeit von CIP umschalten = 2 * 100ms (Scan Schleife)

        TimeDifferenz(Slave) = (DateTime.UtcNow.Ticks - lastresponse(Slave)) / 10000
        With Variable.myServer
            ' Ticks are 100 ns, so dividing by 10000 gives milliseconds. Coil 1 is inverted at
            ' most once every 300 ms, which produces a square wave of about 600 ms period.
            If TimeDifferenz(Slave) > 300 Then
                .Holding(1) = Not (.Holding(1))
                lastresponse(Slave) = DateTime.UtcNow.Ticks
            End If
            ' Keeps register 1 within the values 1 and 2 that the handshake described above uses.
            If .HoldingReg(1) > 2 Then .HoldingReg(1) = 2
        End With
    End Sub

    ''' <summary>
    ''' Splits a value into two words: an integer part offset around 32768 and a fraction scaled to
    ''' 0..65535. Example: 12.25 gives 32780 and CUShort(16383.75) = 16384. Example: -3.25 gives fO
    ''' = -3 and fg = -0.25, so 32764 and CUShort(49151.25) = 49151.
    ''' </summary>
    Public Function BrainEncoder(ByVal Input As Decimal) As UShort()
        'Einlesen einer Decimal variable und Zerterilt sie als Integer und Fraction in 2 Word
        'fO = GanzZahl

        If Input < -32767.99999 Then Input = -32767.99999
        ' Clamping keeps 32768 + fO and 32767 + fO inside the UShort range, so CUShort cannot
        ' overflow.
        If Input > 32767.99999 Then Input = 32767.99999

        Dim Words(1) As UShort
        ' Fix truncates toward zero, so fg keeps the sign of Input and its magnitude stays below
        ' 1.
        Dim fO As Integer = CInt(Fix(Input))
        Dim fg As Decimal = Input - fO

        Select Case Input
            Case Is < 0
                ' For negative values the fraction is stored as its complement 1 + fg, which is
                ' why the offset here is 32767 rather than 32768.
                Words(0) = CUShort(32767 + fO)
                Words(1) = CUShort(65535 * (1 + fg))
            Case Is >= 0
                Words(0) = CUShort(32768 + fO)
                Words(1) = CUShort(65535 * fg)
        End Select
        Return Words
    End Function

    ''' <summary>
    ''' Rebuilds a decimal from the register pair at Register and Register + 1. The two Case
    ''' branches cover every register value. Example: 32770 and 32768 give 3 + 0.500008, about 3.5.
    ''' </summary>
    Public Function GetValueFromBrain(ByVal Register As Integer) As Decimal

        With Variable.myServer
            Select Case .HoldingReg(Register)
                Case Is >= 32767
                    GetValueFromBrain = (.HoldingReg(Register) - 32767) + (.HoldingReg(Register + 1) / 65535)
                Case Is < 32767
                    ' A zero fraction word means an exact negative integer. Example: 32764 and 0
                    ' give -3.
                    If .HoldingReg(Register + 1) = 0 Then
                        GetValueFromBrain = (.HoldingReg(Register) - 32767) - (.HoldingReg(Register + 1) / 65535)
                    Else
                        ' With a non-zero fraction word, one unit is added back before subtracting
                        ' the fraction. Example: 32764 and 49151 give -2 - 0.75 = -2.75.
                        GetValueFromBrain = (.HoldingReg(Register) - 32766) - (.HoldingReg(Register + 1) / 65535)
                    End If

            End Select
        End With
    End Function

    ''' <summary>
    ''' Nothing is drawn unless the form is open and the slave being updated is the one shown. Slave
    ''' selects the DRO column, and each of the four axes follows the same formatting steps.
    ''' </summary>
    Public Sub GetMach3DROs(ByVal Slave As Byte)
        Dim strWert As String

        If Variable.IsfrmMach3Loaded = True Then
            If Variable.Mach3UpdateSlaveIndex = Variable.Mach3ActiveSlave Then
                With My.Forms.frmMach3
                    ' The format always has at least one integer digit and four decimals, so 5.5
                    ' becomes "5.5000".
                    strWert = Variable.Mach3DroValue(1, Slave).ToString("#####0.0000")
                    ' A leading space on positive values lines their digits up with negative ones,
                    ' for example " 5.5000" and "-5.5000".
                    If Mid(strWert, 1, 1) <> "-" Then strWert = " " & strWert
                    ' The -32767 missing-value marker formats as "-32767.0000" and is shown as
                    ' dashes instead.
                    If Mid(strWert, 1, 6) = "-32767" Then strWert = "----------"
                    .ledMach3X.Value = strWert

                    strWert = Variable.Mach3DroValue(2, Slave).ToString("#####0.0000")
                    If Mid(strWert, 1, 1) <> "-" Then strWert = " " & strWert
                    If Mid(strWert, 1, 6) = "-32767" Then strWert = "----------"
                    .ledMach3Y.Value = strWert

                    strWert = Variable.Mach3DroValue(3, Slave).ToString("#####0.0000")
                    If Mid(strWert, 1, 1) <> "-" Then strWert = " " & strWert
                    If Mid(strWert, 1, 6) = "-32767" Then strWert = "----------"
                    .ledMach3Z.Value = strWert

                    strWert = Variable.Mach3DroValue(4, Slave).ToString("#####0.0000")
                    If Mid(strWert, 1, 1) <> "-" Then strWert = " " & strWert
                    If Mid(strWert, 1, 6) = "-32767" Then strWert = "----------"
                    .ledMach34.Value = strWert
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each of the 12 event coils (15 to 26) has its own timestamp per slave. An event fires only
    ''' once Mach3EventDauer ticks have passed since its last firing, which debounces a coil that
    ''' stays set.
    ''' </summary>
    Public Sub Mach3EventDecoder(ByVal Slave As Byte)
        Dim i As Integer
        'Prüft die Events der Deviation
        'und ruft bei Bedarf die Unterroutine auf
        With Variable.myServer
            For i = 1 To 12
                ' Mach3EventTime and Mach3EventDauer are compared in DateTime.Now ticks of 100 ns
                ' each.
                If DateTime.Now.Ticks > Variable.Mach3EventTime(i, Slave) + Variable.Mach3EventDauer Then
                    If .Holding(14 + i) = True Then
                        Variable.Mach3EventTime(i, Slave) = DateTime.Now.Ticks
                        ' The odd events 1, 3, 5 and 7 add the X, Y, Z or 4th-axis DRO to the
                        ' offset of the assigned channel. The even events 2, 4, 6 and 8 zero that
                        ' channel. The channel assignments are zero-based, hence the + 1.
                        Select Case i
                            Case 1
                                SetMach3Value(Variable.ChannelAssignmentX(Slave) + 1, 1, Slave)

                            Case 2
                                ZeroDecoder(Variable.ChannelAssignmentX(Slave) + 1)
                            Case 3
                                SetMach3Value(Variable.ChannelAssignmentY(Slave) + 1, 2, Slave)
                            Case 4
                                ZeroDecoder(Variable.ChannelAssignmentY(Slave) + 1)
                            Case 5
                                SetMach3Value(Variable.ChannelAssignmentZ(Slave) + 1, 3, Slave)
                            Case 6
                                ZeroDecoder(Variable.ChannelAssignmentZ(Slave) + 1)
                            Case 7
                                SetMach3Value(Variable.ChannelAssignment4(Slave) + 1, 4, Slave)
                            Case 8
                                ZeroDecoder(Variable.ChannelAssignment4(Slave) + 1)
                            ' Events 9 to 12 only refresh their timestamp and start no action.
                            Case 9
                            Case 10
                            Case 11
                            Case 12

                        End Select
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Button selects the DRO axis (1 to 4) whose value is added to the offset of channel Kanal
    ''' after its processor is reset. Each firing adds the value again, so repeated events
    ''' accumulate.
    ''' </summary>
    Public Sub SetMach3Value(ByVal Kanal As Integer, ByVal Button As Integer, ByVal Slave As Byte)
        'Resettet den Prozessor und addiert den DRO Wert zum Offset

        My.Forms.frmProzessor.Reset(CByte(Kanal))
        Variable.Offset(Kanal) += Variable.Mach3DroValue(Button, Slave)
    End Sub


    ''' <summary>
    ''' Zeroes one processor channel. Enabled channels are reset directly. Disabled channels 1 to 4
    ''' get a timestamped zero request only in EINZEL mode. Channels 5 and 6 and any other Kanal
    ''' value do nothing when disabled.
    ''' </summary>
    Public Sub ZeroDecoder(Kanal As Integer)
        'Reset der Laufzeitmessung
        'Speichern der Zeit in Holding (Requestflag)
        Const EINZEL As Boolean = True
        Const KONTI As Boolean = False
        ' Enable is never changed, so every request written below sets the flag to True.
        Dim Enable As Boolean = True
        Dim KontiEinzel As Boolean = EINZEL

        ' Firmware 2.19 or newer uses KONTI mode, so firmware 3.5 also uses KONTI mode.
        ' In KONTI mode a disabled channel gets no zero request at all.
        If Variable.FirmwareVersionMSB > 2 Or (Variable.FirmwareVersionMSB = 2 And Variable.FirmwareVersionLSB >= 19) Then KontiEinzel = KONTI
        ' Example of the mode choice: firmware 2.18 stays EINZEL, while 2.19 and any 3.x switch to
        ' KONTI.
        Select Case Kanal
            Case 1
                Select Case Variable.ProzessorEnable(1)
                    Case 0 'Disable
                        ' Saving the time together with the request flag lets later code tell when
                        ' the zero was asked for.
                        If KontiEinzel = EINZEL Then
                            Variable.Zero1TimeFlag = DateTime.Now.Ticks
                            Variable.Zero1Request = Enable
                        End If
                    Case 1 'Enable
                        'Werte an Log Funktion durchreichen unnd Zero auslösen
                        My.Forms.frmProzessor.Reset(1)
                End Select
            Case 2
                Select Case Variable.ProzessorEnable(2)
                    Case 0 'Disable
                        If KontiEinzel = EINZEL Then
                            Variable.Zero2TimeFlag = DateTime.Now.Ticks
                            Variable.Zero2Request = Enable
                        End If

                    Case 1 'Enable
                        'Werte an Log Funktion durchreichen unnd Zero auslösen
                        My.Forms.frmProzessor.Reset(2)
                End Select
            Case 3
                Select Case Variable.ProzessorEnable(3)
                    Case 0 'Disable
                        If KontiEinzel = EINZEL Then
                            Variable.Zero3TimeFlag = DateTime.Now.Ticks
                            Variable.Zero3Request = Enable
                        End If

                    Case 1 'Enable
                        'Werte an Log Funktion durchreichen unnd Zero auslösen
                        My.Forms.frmProzessor.Reset(3)
                End Select
            Case 4
                Select Case Variable.ProzessorEnable(4)
                    Case 0 'Disable
                        If KontiEinzel = EINZEL Then
                            Variable.Zero4TimeFlag = DateTime.Now.Ticks
                            Variable.Zero4Request = Enable
                        End If
                    Case 1 'Enable
                        'Werte an Log Funktion durchreichen unnd Zero auslösen
                        My.Forms.frmProzessor.Reset(4)
                End Select
            Case 5
                Select Case Variable.ProzessorEnable(5)
                    Case 0      'Disable
                    Case 1      'Enable
                        'Werte an Log Funktion durchreichen unnd Zero auslösen
                        My.Forms.frmProzessor.Reset(5)
                End Select
            Case 6
                Select Case Variable.ProzessorEnable(6)
                    Case 0      'Disable
                    Case 1      'Enable
                        'Werte an Log Funktion durchreichen unnd Zero auslösen
                        My.Forms.frmProzessor.Reset(6)

                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Deviation is the processor result without tool offset for the channel assigned to each axis,
    ''' minus the Mach3 DRO value. Example: 50.0120 - 50.0000 = 0.0120.
    ''' </summary>
    Public Sub GetDeviation(ByVal Slave As Byte)
        ' Ausgabe der Abweichung vom Walzendurchmesser und Chucklänge/Messwert in Mach3
        '3. Deviations

        If Variable.Mach3DroValue(1, Slave) <> -32767 Then Variable.Mach3Deviation(1, Slave) = Variable.ProzessorResultohneWerkzeugOffset(Variable.ChannelAssignmentX(Slave) + 1) - Variable.Mach3DroValue(1, Slave) Else Variable.Mach3Deviation(1, Slave) = Nothing
        If Variable.Mach3DroValue(2, Slave) <> -32767 Then Variable.Mach3Deviation(2, Slave) = Variable.ProzessorResultohneWerkzeugOffset(Variable.ChannelAssignmentY(Slave) + 1) - Variable.Mach3DroValue(2, Slave) Else Variable.Mach3Deviation(2, Slave) = Nothing
        If Variable.Mach3DroValue(3, Slave) <> -32767 Then Variable.Mach3Deviation(3, Slave) = Variable.ProzessorResultohneWerkzeugOffset(Variable.ChannelAssignmentZ(Slave) + 1) - Variable.Mach3DroValue(3, Slave) Else Variable.Mach3Deviation(3, Slave) = Nothing
        If Variable.Mach3DroValue(4, Slave) <> -32767 Then Variable.Mach3Deviation(4, Slave) = Variable.ProzessorResultohneWerkzeugOffset(Variable.ChannelAssignment4(Slave) + 1) - Variable.Mach3DroValue(4, Slave) Else Variable.Mach3Deviation(4, Slave) = Nothing

        ' Slots 5 and 6 have no DRO source and are held at 0, although CheckDeviation still loops
        ' over them.
        Variable.Mach3Deviation(5, Slave) = Nothing
        Variable.Mach3Deviation(6, Slave) = Nothing


    End Sub

    ''' <summary>
    ''' FeedHold is cleared on entry and set again only if some axis is still over the limit. The
    ''' early exits therefore leave FeedHold False and the coil untouched.
    ''' </summary>
    Public Sub CheckDeviation(ByVal Slave As Byte)
        Dim i As Integer
        Dim Deviation As Decimal
        Dim SendeFeedHold As Boolean = False

        ' This one timestamp serves every comparison in this pass and in UpdateDeviation, so they
        ' all agree on the time.
        DeviationTime(Slave) = DateTime.Now.Ticks
        Variable.Mach3FeedHold(Slave) = False
        'No Mach3 USB Device, no output to the Mach3 Pin
        If USB.Fehler <> 0 Then Exit Sub
        'No Mach 3 connection
        If IsMach3Communicating(Slave) = False Then Exit Sub
        'Event for deviation
        For i = 1 To 6
            ' Absolute value, rounded to 4 decimals, so that display rounding and limit checking
            ' match.
            If Variable.Mach3Deviation(i, Slave) < 0 Then
                Deviation = -Variable.Mach3Deviation(i, Slave)
            Else
                Deviation = Variable.Mach3Deviation(i, Slave)
            End If
            Deviation = Math.Round(Deviation, 4)
            If Deviation > Variable.Mach3MaxDeviation(Slave) Then
                Variable.Mach3DeviationAboveLimit(i, Slave) = True
                If Variable.Mach3WarningEnabled(i, Slave) = True Then
                    ' WarningTimeFlag is refreshed on every pass while the axis is within the
                    ' limit, so this measures continuous time over the limit. WarningTime is in
                    ' ms: 500 means 5,000,000 ticks, or 0.5 s.
                    If DeviationTime(Slave) > (Variable.Mach3WarningTimeFlag(i, Slave) + (Variable.Mach3WarningTime(Slave) * 10000)) Then
                        Variable.Mach3FeedHold(Slave) = True
                        ' Exit For stops at the first axis that needs a pulse, so later axes and
                        ' this axis's AboveLimitOld are not updated in this pass.
                        If Variable.Mach3FeedHoldDone(Slave) = False Then
                            SendeFeedHold = True
                            Exit For
                        Else
                            DeviationAlarm = Slave
                        End If

                    End If
                End If
            Else
                Variable.Mach3DeviationAboveLimit(i, Slave) = False
                ' Restarting the timer here means any return within the limit resets the warning
                ' delay to its full length.
                Variable.Mach3WarningTimeFlag(i, Slave) = DeviationTime(Slave)
            End If
            'Deviationflanke
            Variable.Mach3DeviationAboveLimitOld(i, Slave) = Variable.Mach3DeviationAboveLimit(i, Slave)
        Next

        'FeedHold
        If SendeFeedHold = True Then
            ' Coil 14 is driven as a pulse across successive calls. After at least 1 s (10,000,000
            ' ticks) low it goes high, and after at least 1 s high it goes low and the pulse
            ' counts as done.
            With Variable.myServer
                Select Case Variable.myServer.Holding(14)
                    Case False
                        If DeviationTime(Slave) > Variable.Mach3FeedHoldFlag(Slave) + 10000000 Then
                            .Holding(14) = True
                            Variable.Mach3FeedHoldFlag(Slave) = DeviationTime(Slave)
                        End If
                    Case True
                        If DeviationTime(Slave) > Variable.Mach3FeedHoldFlag(Slave) + 10000000 Then
                            .Holding(14) = False
                            Variable.Mach3FeedHoldFlag(Slave) = DeviationTime(Slave)
                            ' Done blocks further pulses for as long as the feed hold condition
                            ' persists.
                            Variable.Mach3FeedHoldDone(Slave) = True
                        End If
                End Select
            End With
        End If

        ' Once no axis requires a feed hold, Done is cleared so that the next excursion sends a
        ' new pulse.
        If Variable.Mach3FeedHold(Slave) = False Then
            If Variable.Mach3FeedHoldDone(Slave) = True Then Variable.Mach3FeedHoldDone(Slave) = False
        End If

    End Sub

    ''' <summary>
    ''' Reads only the state left by CheckDeviation and GetDeviation. The slave labels 1 to 10 turn
    ''' red while that slave is in feed hold, and the axis fields follow the active slave.
    ''' </summary>
    Public Sub UpdateDeviation()
        With My.Forms.frmMach3
            'Feedhold Label markieren
            If Variable.Mach3FeedHold(1) = True Then .lblSlave1.ForeColor = Color.Red Else .lblSlave1.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(2) = True Then .lblSlave2.ForeColor = Color.Red Else .lblSlave2.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(3) = True Then .lblSlave3.ForeColor = Color.Red Else .lblSlave3.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(4) = True Then .lblSlave4.ForeColor = Color.Red Else .lblSlave4.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(5) = True Then .lblSlave5.ForeColor = Color.Red Else .lblSlave5.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(6) = True Then .lblSlave6.ForeColor = Color.Red Else .lblSlave6.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(7) = True Then .lblSlave7.ForeColor = Color.Red Else .lblSlave7.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(8) = True Then .lblSlave8.ForeColor = Color.Red Else .lblSlave8.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(9) = True Then .lblSlave9.ForeColor = Color.Red Else .lblSlave9.ForeColor = SystemColors.ControlText
            If Variable.Mach3FeedHold(10) = True Then .lblSlave10.ForeColor = Color.Red Else .lblSlave10.ForeColor = SystemColors.ControlText
            'Wenn der aktive Slave in FeedHold ist, rot aufleuchten lassen
            Select Case Variable.Mach3FeedHold(Variable.Mach3ActiveSlave)
                Case False
                    ' The background goes back to the form colour once the active slave is no
                    ' longer in feed hold.
                    If .lblFeedHold.BackColor <> .BackColor Then .lblFeedHold.BackColor = .BackColor
                Case True
                    If .lblFeedHold.BackColor <> Color.Red Then .lblFeedHold.BackColor = Color.Red
            End Select

            'Ausgabe der Abweichung
            'Pruefen ob die Deviation ueber dem eingestelltem Grenzwert ist
            'Ausgabe rot, wenn Deviationsalarm aktiv ist

            'X Deviation
            If (Math.Round(Variable.Mach3Deviation(1, Variable.Mach3ActiveSlave), 4) > Variable.Mach3MaxDeviation(Variable.Mach3ActiveSlave)) Or ((-Math.Round(Variable.Mach3Deviation(1, Variable.Mach3ActiveSlave), 4)) > Variable.Mach3MaxDeviation(Variable.Mach3ActiveSlave)) Then
                ' Same delay test as in CheckDeviation but without the WarningEnabled check. While
                ' the axis is over the limit and the delay is still running, the colours stay as
                ' they were.
                If DeviationTime(Variable.Mach3ActiveSlave) > (Variable.Mach3WarningTimeFlag(1, Variable.Mach3ActiveSlave) + (Variable.Mach3WarningTime(Variable.Mach3ActiveSlave) * 10000)) Then
                    .lblMach3XDevVal.ForeColor = Color.Red
                    .lblMach3XDeviation.BackColor = Color.Red
                End If
            Else
                .lblMach3XDevVal.ForeColor = Color.Black
                .lblMach3XDeviation.BackColor = .BackColor
            End If
            'Y Deviation
            If (Math.Round(Variable.Mach3Deviation(2, Variable.Mach3ActiveSlave), 4) > Variable.Mach3MaxDeviation(Variable.Mach3ActiveSlave)) Or ((-Math.Round(Variable.Mach3Deviation(2, Variable.Mach3ActiveSlave), 4)) > Variable.Mach3MaxDeviation(Variable.Mach3ActiveSlave)) Then
                If DeviationTime(Variable.Mach3ActiveSlave) > (Variable.Mach3WarningTimeFlag(2, Variable.Mach3ActiveSlave) + (Variable.Mach3WarningTime(Variable.Mach3ActiveSlave) * 10000)) Then
                    .lblMach3YDevVal.ForeColor = Color.Red
                    .lblMach3YDeviation.BackColor = Color.Red
                End If
            Else
                .lblMach3YDevVal.ForeColor = Color.Black
                .lblMach3YDeviation.BackColor = .BackColor
            End If

            'Z Deviation
            If (Math.Round(Variable.Mach3Deviation(3, Variable.Mach3ActiveSlave), 4) > Variable.Mach3MaxDeviation(Variable.Mach3ActiveSlave)) Or ((-Math.Round(Variable.Mach3Deviation(3, Variable.Mach3ActiveSlave), 4)) > Variable.Mach3MaxDeviation(Variable.Mach3ActiveSlave)) Then
                If DeviationTime(Variable.Mach3ActiveSlave) > (Variable.Mach3WarningTimeFlag(3, Variable.Mach3ActiveSlave) + (Variable.Mach3WarningTime(Variable.Mach3ActiveSlave) * 10000)) Then
                    .lblMach3ZDevVal.ForeColor = Color.Red
                    .lblMach3ZDeviation.BackColor = Color.Red
                End If
            Else
                .lblMach3ZDevVal.ForeColor = Color.Black
                .lblMach3ZDeviation.BackColor = .BackColor
            End If
            'Achse 4 Deviation
            If (Math.Round(Variable.Mach3Deviation(4, Variable.Mach3ActiveSlave), 4) > Variable.Mach3MaxDeviation(Variable.Mach3ActiveSlave)) Or ((-Math.Round(Variable.Mach3Deviation(4, Variable.Mach3ActiveSlave), 4)) > Variable.Mach3MaxDeviation(Variable.Mach3ActiveSlave)) Then
                If DeviationTime(Variable.Mach3ActiveSlave) > (Variable.Mach3WarningTimeFlag(4, Variable.Mach3ActiveSlave) + (Variable.Mach3WarningTime(Variable.Mach3ActiveSlave) * 10000)) Then
                    .lblMach34DevVal.ForeColor = Color.Red
                    .lblMach34Deviation.BackColor = Color.Red
                End If
            Else
                .lblMach34DevVal.ForeColor = Color.Black
                .lblMach34Deviation.BackColor = .BackColor
            End If

            ' The texts are shown rounded to 4 decimals whatever their colour, so a missing DRO
            ' value appears as 0.
            .lblMach3XDevVal.Text = Math.Round(Variable.Mach3Deviation(1, Variable.Mach3ActiveSlave), 4).ToString
            .lblMach3YDevVal.Text = Math.Round(Variable.Mach3Deviation(2, Variable.Mach3ActiveSlave), 4).ToString
            .lblMach3ZDevVal.Text = Math.Round(Variable.Mach3Deviation(3, Variable.Mach3ActiveSlave), 4).ToString
            .lblMach34DevVal.Text = Math.Round(Variable.Mach3Deviation(4, Variable.Mach3ActiveSlave), 4).ToString
        End With
    End Sub

    ''' <summary>
    ''' For each slave, selecting it through ReadWriteSlave first makes the following writes clear
    ''' that slave's coils 0 to 2000 and registers 0 to 125.
    ''' </summary>
    Public Sub ResetServerValues()
        Dim i As Integer
        Dim j As Integer
        With Variable.myServer
            For j = 1 To .MaxSlaves
                .ReadWriteSlave = j
                For i = 0 To 2000
                    .Holding(i) = False
                Next i
                For i = 0 To 125
                    .HoldingReg(i) = 0
                Next i
            Next j
        End With
    End Sub

    ''' <summary>
    ''' Queries WMI for every IP-enabled adapter. Each adapter overwrites strIP, so the first
    ''' address of the last adapter is returned.
    ''' </summary>
    Public Function ShowIP() As String
        Dim strIP(0 To 1) As String
        Dim query As New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")
        Dim moc As ManagementObjectCollection = query.Get
        Try
            For Each mo As ManagementObject In moc
                strIP = CType(mo.GetPropertyValue("IPAddress"), String())
            Next
        Catch autEx As UnauthorizedAccessException
            ' When access is denied, a text from the form's string table is returned instead of an
            ' address.
            strIP(0) = Variable.strfrmMach3(30)
        End Try
        Return strIP(0)
    End Function

    ''' <summary>
    ''' Starts from the fallback text and replaces it with the first IPv4 address in the host's DNS
    ''' entry. Any error inside the loop leaves the current result unchanged.
    ''' </summary>
    Public Function ShowIP4Vista() As String

        'Vista and Win7
        ShowIP4Vista = Variable.strfrmMach3(30)
        Dim IPs As IPAddress() = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList
        Try
            For Each IP As IPAddress In IPs
                If (IP.AddressFamily = Sockets.AddressFamily.InterNetwork) Then
                    ShowIP4Vista = IP.ToString()
                    Exit For
                End If
            Next
        Catch
        End Try

    End Function

    Public Function Mach3Path() As String

        Dim ExePath As String = String.Empty
        Dim ExeString As String = "Mach3"
        Dim AnsicherArg As String = "/p Mach3Mill"
        Dim reg As Microsoft.Win32.RegistryKey
        ' If the key is absent, reg is Nothing and GetValue throws. The catch then leaves ExePath
        ' empty and the method returns an empty string.
        reg = Registry.LocalMachine.OpenSubKey("Software\Mach3\EXE")

        Try
            ExePath = CStr(reg.GetValue("Path"))
            ' Ensures exactly one backslash before the file name: "C:\Mach3" and "C:\Mach3\" both
            ' give "C:\Mach3\Mach3.exe".
            If Right(ExePath, 1) = "\" Then
                ExePath = ExePath & ExeString & ".exe"
            Else
                ExePath = ExePath & "\" & ExeString & ".exe"
            End If
        Catch autEx As Exception
        Finally
            ' The key is closed on success and on failure alike.
            If reg IsNot Nothing Then reg.Close()
        End Try
        Return ExePath

    End Function

    ''' <summary>
    ''' Wraps the Win32 PlaySound call to play a named system sound.
    ''' </summary>
    Public Class SystemSound

        ''' <summary>
        ''' SND_ASYNC returns without waiting for the sound, SND_ALIAS treats the name as a system
        ''' event alias, and SND_NODEFAULT plays nothing if the alias is unknown.
        ''' </summary>
        Private Const SND_ASYNC As Integer = &H1
        Private Const SND_ALIAS As Integer = &H10000
        Private Const SND_NODEFAULT As Integer = &H2

        <DllImport("winmm.dll")> _
            Public Shared Function PlaySound( _
                ByVal szSound As String, _
                ByVal hModule As IntPtr, _
                ByVal flags As Integer) As Integer
        End Function

        Public Shared Sub PlaySystemSound(ByVal sndname As String)
            ' hModule is zero because the sound is named by alias, not loaded from a module
            ' resource.
            PlaySound(sndname, IntPtr.Zero, SND_ALIAS Or SND_ASYNC Or SND_NODEFAULT)
        End Sub

    End Class

    ''' <summary>
    ''' Returns False only when all four DRO slots hold the -32767 marker; a single real value means
    ''' Mach3 is communicating.
    ''' </summary>
    Public Function IsMach3Communicating(ByVal Slave As Byte) As Boolean
        Dim i As Integer, Anzahl As Integer
        For i = 1 To 4
            If Variable.Mach3DroValue(i, Slave) = -32767 Then Anzahl += 1
        Next
        If Anzahl = 4 Then Return False
        Return True
    End Function


End Module
