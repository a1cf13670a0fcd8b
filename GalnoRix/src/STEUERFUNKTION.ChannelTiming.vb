Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Net.Sockets
Partial Module STEUERFUNKTION

    '****************************************************************************
    '
    '****************************************************************************
    Public Sub Zero()
        ' Must be called repeatedly. Each call drives the output active while a request is
        ' pending. The first call after ZeroTimeFlag + ZeroDauer drives it inactive and clears the
        ' request. Only channels 1 to 4 have a zero output here. A request for a channel whose
        ' write is blocked stays pending.
        Dim writenabled(4) As Boolean
        writenabled(1) = True : writenabled(2) = True : writenabled(3) = True : writenabled(4) = True
        ' The version is compared as a whole, so the block applies when MSB is below 2, or MSB is
        ' 2 and LSB at most 21. For example, 2.21 blocks adapter channels and 2.22 does not.
        If (FirmwareVersionMSB < 2) Or ((FirmwareVersionMSB = 2) And (FirmwareVersionLSB <= 21)) Then
            writenabled(1) = Not IsAdapter(1)
            writenabled(2) = Not IsAdapter(2)
            writenabled(3) = Not IsAdapter(3)
            writenabled(4) = Not IsAdapter(4)
        End If
        If Zero1Request = True Then
            If writenabled(1) Then
                Zero1Command = &H1
                Zero1Command = IOInvOut(Zero1Command, IOInvertOutput(1))
                ' Now.Ticks counts 100 ns units, so ZeroDauer is in the same unit; a 200 ms pulse
                ' needs 2,000,000. On the closing call the output is set active and then inactive
                ' within the same pass, so only the inactive value remains.
                If (Now.Ticks > (Zero1TimeFlag + ZeroDauer)) Then
                    Zero1Command = &H0
                    Zero1Command = IOInvOut(Zero1Command, IOInvertOutput(1))
                    Zero1Request = False
                End If
            End If
        End If
        If Zero2Request = True Then
            If writenabled(2) Then
                Zero2Command = &H1
                Zero2Command = IOInvOut(Zero2Command, IOInvertOutput(2))
                If (Now.Ticks > (Zero2TimeFlag + ZeroDauer)) Then
                    Zero2Command = &H0
                    Zero2Command = IOInvOut(Zero2Command, IOInvertOutput(2))
                    Zero2Request = False
                End If
            End If
        End If
        If Zero3Request = True Then
            If writenabled(3) Then
                Zero3Command = &H1
                Zero3Command = IOInvOut(Zero3Command, IOInvertOutput(3))
                If (Now.Ticks > (Zero3TimeFlag + ZeroDauer)) Then
                    Zero3Command = &H0
                    Zero3Command = IOInvOut(Zero3Command, IOInvertOutput(3))
                    Zero3Request = False
                End If
            End If
        End If
        If Zero4Request = True Then
            If writenabled(4) Then
                Zero4Command = &H1
                Zero4Command = IOInvOut(Zero4Command, IOInvertOutput(4))
                If (Now.Ticks > (Zero4TimeFlag + ZeroDauer)) Then
                    Zero4Command = &H0
                    Zero4Command = IOInvOut(Zero4Command, IOInvertOutput(4))
                    Zero4Request = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same scheme as Trigtimes, with these differences: failure counters advance on every call,
    ''' ages also run for channels without a device, claiming a channel zeroes the other failure
    ''' counters, and the force step runs only for the channel that claimed. There is no 400 ms hold
    ''' on kanalForced.
    ''' </summary>
    Public Sub TrigtimesOld()                                                                                   'alte Achslenkung, die funktioniert hatte
        ' ___Diese Funktion vergibt die Fahrtwerden_____
        ' ___Die Fahrtfreigabewerte je Kanal sind in"TrigtimesWerte() gespeicher,
        ' ___nnen von diesem Werten kann bei Bedarf abgewichen werden
        ' ___z.B. wird die Freigabe im Modul "Steuerfunktion_Bedienung" (Funktion"ZeroAll()"
        ' ___kurzfristig aufgehoben wenn die evtl. Kanaltausche legenomen wird
        Dim ChannelForceTimeout As Integer = 3                                                                  'letzten Timeout für Fahrt

        Dim ChannelForceTimeoutIdleTimeExtraWifi As Integer                                                     'letzten Timeout für Fahrt nur bei Wifi auf zusätzliche Leerlaufzeiten
        Dim test As Integer
        Dim maxtrigtime As Integer
        Dim maxtrigkanal As Integer = 0
        Dim calculate As Boolean = False

        kanalForced = 0

        If WifiConnected = True Then
            ChannelForceTimeout = 30 : ChannelForceTimeoutIdleTimeExtraWifi = 240                               'letzten Timeout für Fahrt nur bei Wifi
        Else
            ChannelForceTimeout = 3 : ChannelForceTimeoutIdleTimeExtraWifi = 0                                  'timeout von etwa 3 Geräteabfragen (etwa 3*10 sec)
        End If

        Try

            If strSuccessTransfer(1) = "1" Then OldestChannel(1) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
            If (K1Getriggert <> 1) Or (strSuccessTransfer(1) <> "1") Then OldestChannel(1) += 1                'sonst hochzählen - bis zum Überlauf ???
            If strSuccessTransfer(2) = "1" Then OldestChannel(2) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
            If (K2Getriggert <> 1) Or (strSuccessTransfer(2) <> "1") Then OldestChannel(2) += 1                'sonst hochzählen - bis zum Überlauf ???
            If strSuccessTransfer(3) = "1" Then OldestChannel(3) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
            If (K3Getriggert <> 1) Or (strSuccessTransfer(3) <> "1") Then OldestChannel(3) += 1                'sonst hochzählen - bis zum Überlauf ???
            If strSuccessTransfer(4) = "1" Then OldestChannel(4) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
            If (K4Getriggert <> 1) Or (strSuccessTransfer(4) <> "1") Then OldestChannel(4) += 1                'sonst hochzählen - bis zum Überlauf ???
            If strSuccessTransfer(5) = "1" Then OldestChannel(5) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
            If (K5Getriggert <> 1) Or (strSuccessTransfer(5) <> "1") Then OldestChannel(5) += 1                'sonst hochzählen - bis zum Überlauf ???
            If strSuccessTransfer(6) = "1" Then OldestChannel(6) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
            If (K6Getriggert <> 1) Or (strSuccessTransfer(6) <> "1") Then OldestChannel(6) += 1                'sonst hochzählen - bis zum Überlauf ???


            '--------------------------------------------------------------------------------------------------channel1
            If (Val(typKanal1) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If Zero1Request = True Then kanalForced = 0
                If K1Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K1Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    Debug1 = 0
                    If kanalForced = 1 Then
                        For test = 1 To 6
                        Next
                    End If
                    OldestChannel(1) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(1) = "1" Then
                        Debug1 = 0
                    Else
                        Debug1 += 1 'sonst kanal reinhochcounten
                    End If
                    ' Claiming zeroes the other channels' failure counters, so they must fail
                    ' ChannelForceTimeout more times before they can claim again.
                    If kanalForced = 0 And Debug1 > ChannelForceTimeout Then
                        kanalForced = 1                      'der Trigger darf nur einmal bestimmt werden
                        Debug2 = 0
                        Debug3 = 0
                        Debug4 = 0
                        Debug5 = 0
                        Debug6 = 0
                    End If 'sonst hat der kanal eine nummer hat er eine nummer muss er solange nichts tun bis seine nummer auf oBersten ist
                End If
                '---------------------------------------
                If kanalForced = 1 And Debug1 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    ' Runs only for the channel that claimed in this pass, so at most one channel
                    ' sets the flags per call.
                    Debug1 = 0
                    K1Getriggert = &HFF
                    K2Getriggert = &H1
                    K3Getriggert = &H1
                    K4Getriggert = &H1
                    K5Getriggert = &H1
                    K6Getriggert = &H1
                    AllesOk = 1
                End If
            End If
            '-----------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------channel2
            If (Val(typKanal2) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If Zero2Request = True Then kanalForced = 0
                If K2Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K2Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    Debug2 = 0
                    If kanalForced = 2 Then
                        For test = 1 To 6
                        Next
                    End If
                    OldestChannel(2) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(2) = "1" Then
                        Debug2 = 0
                    Else
                        Debug2 += 1 'sonst kanal reinhochcounten
                    End If
                    If kanalForced = 0 And Debug2 > ChannelForceTimeout Then
                        kanalForced = 2                      'der Trigger darf nur einmal bestimmt werden
                        Debug1 = 0
                        Debug3 = 0
                        Debug4 = 0
                        Debug5 = 0
                        Debug6 = 0
                    End If
                End If
                '---------------------------------------
                If kanalForced = 2 And Debug2 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug2 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &HFF
                    K3Getriggert = &H1
                    K4Getriggert = &H1
                    K5Getriggert = &H1
                    K6Getriggert = &H1
                    AllesOk = 2
                End If
            End If
            '-----------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------channel3
            If (Val(typKanal3) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If Zero3Request = True Then kanalForced = 0
                If K3Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K3Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    Debug3 = 0
                    If kanalForced = 3 Then
                        For test = 1 To 6
                        Next
                    End If
                    OldestChannel(3) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(3) = "1" Then
                        Debug3 = 0
                    Else
                        Debug3 += 1 'sonst kanal reinhochcounten
                    End If
                    If kanalForced = 0 And Debug3 > ChannelForceTimeout Then
                        kanalForced = 3                      'der Trigger darf nur einmal bestimmt werden
                        Debug1 = 0
                        Debug2 = 0
                        Debug4 = 0
                        Debug5 = 0
                        Debug6 = 0
                    End If
                End If
                '---------------------------------------
                If kanalForced = 3 And Debug3 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug3 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &H1
                    K3Getriggert = &HFF
                    K4Getriggert = &H1
                    K5Getriggert = &H1
                    K6Getriggert = &H1
                    AllesOk = 3
                End If
            End If
            '-----------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------channel4
            If (Val(typKanal4) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If Zero4Request = True Then kanalForced = 0
                If K4Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K4Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    Debug4 = 0
                    If kanalForced = 4 Then
                        For test = 1 To 6
                        Next
                    End If
                    OldestChannel(4) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(4) = "1" Then
                        Debug4 = 0
                    Else
                        Debug4 += 1 'sonst kanal reinhochcounten
                    End If
                    If kanalForced = 0 And Debug4 > ChannelForceTimeout Then
                        kanalForced = 4                      'der Trigger darf nur einmal bestimmt werden
                        Debug1 = 0
                        Debug2 = 0
                        Debug3 = 0
                        Debug5 = 0
                        Debug6 = 0
                    End If
                End If
                '---------------------------------------
                If kanalForced = 4 And Debug4 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug4 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &H1
                    K3Getriggert = &H1
                    K4Getriggert = &HFF
                    K5Getriggert = &H1
                    K6Getriggert = &H1
                    AllesOk = 4
                End If
            End If
            '-----------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------channel5
            If (Val(typKanal5) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If K5Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K5Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    Debug5 = 0
                    If kanalForced = 5 Then
                        For test = 1 To 6
                        Next
                    End If
                    OldestChannel(5) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(5) = "1" Then
                        Debug5 = 0
                    Else
                        Debug5 += 1 'sonst kanal reinhochcounten
                    End If
                    If kanalForced = 0 And Debug5 > ChannelForceTimeout Then
                        kanalForced = 5                      'der Trigger darf nur einmal bestimmt werden
                        Debug1 = 0
                        Debug2 = 0
                        Debug3 = 0
                        Debug4 = 0
                        Debug6 = 0
                    End If
                End If
                '---------------------------------------
                If kanalForced = 5 And Debug5 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug5 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &H1
                    K3Getriggert = &H1
                    K4Getriggert = &H1
                    K5Getriggert = &HFF
                    K6Getriggert = &H1
                    AllesOk = 5
                End If
            End If
            '-----------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------channel6
            If (Val(typKanal6) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If K6Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K6Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    Debug6 = 0
                    If kanalForced = 6 Then
                        For test = 1 To 6
                        Next
                    End If
                    OldestChannel(6) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(6) = "1" Then
                        Debug6 = 0
                    Else
                        Debug6 += 1 'sonst kanal reinhochcounten
                    End If
                    If kanalForced = 0 And Debug6 > ChannelForceTimeout Then
                        kanalForced = 6                      'der Trigger darf nur einmal bestimmt werden
                        Debug1 = 0
                        Debug2 = 0
                        Debug3 = 0
                        Debug4 = 0
                        Debug5 = 0
                    End If
                End If
                '---------------------------------------
                If kanalForced = 6 And Debug6 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug6 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &H1
                    K3Getriggert = &H1
                    K4Getriggert = &H1
                    K5Getriggert = &H1
                    K6Getriggert = &HFF
                    AllesOk = 6
                End If
            End If
            '-----------------------------------------------------------------------------------------

            For nummer As Integer = 1 To 6
                calculate = False
                Select Case nummer
                    Case 1
                        If (Val(typKanal1) <= 200) Then calculate = True
                    Case 2
                        If (Val(typKanal2) <= 200) Then calculate = True
                    Case 3
                        If (Val(typKanal3) <= 200) Then calculate = True
                    Case 4
                        If (Val(typKanal4) <= 200) Then calculate = True
                    Case 5
                        If (Val(typKanal5) <= 200) Then calculate = True
                    Case 6
                        If (Val(typKanal6) <= 200) Then calculate = True
                End Select
                If calculate = True Then If OldestChannel(nummer) > maxtrigtime Then maxtrigtime = OldestChannel(nummer) : maxtrigkanal = nummer
            Next

            ' As in Trigtimes, this overrides the per-channel claim with the oldest active
            ' channel.
            If OldestChannel(maxtrigkanal) > ChannelForceTimeout Then
                kanalForced = maxtrigkanal
                If WifiConnected = False Then
                    For test = 1 To 6
                    Next
                End If
            Else
                kanalForced = 0
            End If

            Console.WriteLine("nMax:" & maxtrigkanal.ToString & " OldestChannel: " & OldestChannel(maxtrigkanal).ToString & ", kanalForced: " & kanalForced.ToString)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Called once per polling pass. It ages each channel, claims a channel whose failure count
    ''' passes the timeout, and sets the trigger flags when a failure count passes the idle limit.
    ''' It leaves in kanalForced the oldest active channel, at most once per 400 ms.
    ''' </summary>
    Public Sub Trigtimes()
        ' ___Diese Funktion vergibt die Fahrtwerden_____
        ' ___Die Fahrtfreigabewerte je Kanal sind in"TrigtimesWerte() gespeicher,
        ' ___nnen von diesem Werten kann bei Bedarf abgewichen werden
        ' ___z.B. wird die Freigabe im Modul "Steuerfunktion_Bedienung" (Funktion"ZeroAll()"
        ' ___kurzfristig aufgehoben wenn die evtl. Kanaltausche legenomen wird
        Dim ChannelForceTimeout As Integer = 3                                                                  'letzten Timeout für Fahrt

        Dim ChannelForceTimeoutIdleTimeExtraWifi As Integer                                                     'letzten Timeout für Fahrt nur bei Wifi auf zusätzliche Leerlaufzeiten
        Dim test As Integer
        Dim maxtrigtime As Integer
        Dim maxtrigkanal As Integer = 0
        Dim calculate As Boolean = False
        Dim timeLimit As Boolean

        kanalForced = 0

        If WifiConnected = True Then
            ' Over Wifi the claim timeout is ten times the wired one, and 240 counts are added to
            ' the force limit. Wired adds nothing.
            ChannelForceTimeout = 30 : ChannelForceTimeoutIdleTimeExtraWifi = 240                               'letzten Timeout für Fahrt nur bei Wifi
        Else
            ChannelForceTimeout = 3 : ChannelForceTimeoutIdleTimeExtraWifi = 0                                  'timeout von etwa 3 Geräteabfragen (etwa 3*10 sec)
        End If

        ' timeLimit is True at most once per 15 ms (150,000 ticks), so the failure counters Debug1
        ' to Debug6 advance per time slice, not per call. Calls closer together than 15 ms leave
        ' them unchanged.
        If DateTime.Now.Ticks > (DisconnectTimer + TimeSpan.TicksPerMillisecond * 15) Then
            DisconnectTimer = DateTime.Now.Ticks
            timeLimit = True
        Else
            timeLimit = False
        End If

        ' Any exception ends the pass silently. Flags and counters changed before it keep their
        ' new values, and kanalForced keeps whatever it held at that point.
        Try

            If DeviceIsConnected(1) = True Then
                If strSuccessTransfer(1) = "1" Then OldestChannel(1) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
                ' Order matters here: after a good read the count is reset and then raised again
                ' unless the flag is 1. A good read with K1Getriggert = 1 leaves 0, a good read
                ' with any other flag leaves 1, and a failed read adds 1.
                If (K1Getriggert <> 1) Or (strSuccessTransfer(1) <> "1") Then OldestChannel(1) += 1                'sonst hochzählen - bis zum Überlauf ???
            Else
                ' A channel without a device keeps a count of 0, so it never wins the
                ' oldest-channel choice below.
                OldestChannel(1) = 0
            End If
            If DeviceIsConnected(2) = True Then
                If strSuccessTransfer(2) = "1" Then OldestChannel(2) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
                If (K2Getriggert <> 1) Or (strSuccessTransfer(2) <> "1") Then OldestChannel(2) += 1                'sonst hochzählen - bis zum Überlauf ???
            Else
                OldestChannel(2) = 0
            End If
            If DeviceIsConnected(3) = True Then
                If strSuccessTransfer(3) = "1" Then OldestChannel(3) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
                If (K3Getriggert <> 1) Or (strSuccessTransfer(3) <> "1") Then OldestChannel(3) += 1                'sonst hochzählen - bis zum Überlauf ???
            Else
                OldestChannel(3) = 0
            End If
            If DeviceIsConnected(4) = True Then
                If strSuccessTransfer(4) = "1" Then OldestChannel(4) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
                If (K4Getriggert <> 1) Or (strSuccessTransfer(4) <> "1") Then OldestChannel(4) += 1                'sonst hochzählen - bis zum Überlauf ???
            Else
                OldestChannel(4) = 0
            End If
            If DeviceIsConnected(5) = True Then
                If strSuccessTransfer(5) = "1" Then OldestChannel(5) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
                If (K5Getriggert <> 1) Or (strSuccessTransfer(5) <> "1") Then OldestChannel(5) += 1                'sonst hochzählen - bis zum Überlauf ???
            Else
                OldestChannel(5) = 0
            End If
            If DeviceIsConnected(6) = True Then
                If strSuccessTransfer(6) = "1" Then OldestChannel(6) = 0                                            'auf 0 resetten wenn erfolgreiches lesen
                If (K6Getriggert <> 1) Or (strSuccessTransfer(6) <> "1") Then OldestChannel(6) += 1                'sonst hochzählen - bis zum Überlauf ???
            Else
                OldestChannel(6) = 0
            End If


            '--------------------------------------------------------------------------------------------------channel1
            If (Val(typKanal1) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If Zero1Request = True Then kanalForced = 0
                If K1Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K1Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    OldestChannel(1) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(1) = "1" Then
                        Debug1 = 0
                    Else
                        If timeLimit = True Then
                            Debug1 += 1 'sonst kanal reinhochcounten
                        End If
                    End If
                    ' Later blocks only claim while kanalForced is still 0, so the first channel
                    ' in order 1 to 6 that passes ChannelForceTimeout holds the claim for the rest
                    ' of the pass.
                    If kanalForced = 0 And Debug1 > ChannelForceTimeout Then
                        kanalForced = 1                      'der Trigger darf nur einmal bestimmt werden
                    End If 'sonst hat der kanal eine nummer hat er eine nummer muss er solange nichts tun bis seine nummer auf oBersten ist
                End If
                '-----------------------------------------------------------------------------------------

                '---------------------------------------
                If Debug1 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    ' Reached without any check of kanalForced, so any channel past the limit
                    ' raises this. When several do in one pass, the higher channel number runs
                    ' last and its flags and AllesOk stand. Example, wired with Leerlaeufe = 5:
                    ' the limit is more than 10 counts, so at least 11 slices of over 15 ms each.
                    ' Over Wifi the same Leerlaeufe needs more than 250 counts.
                    Debug1 = 0
                    ' The chosen channel gets &HFF and every other channel gets 1. On the next
                    ' pass each channel holding 1 takes the branch that clears its flag and its
                    ' OldestChannel. &HFF is not 1, so the chosen channel's age keeps counting.
                    K1Getriggert = &HFF
                    K2Getriggert = &H1
                    K3Getriggert = &H1
                    K4Getriggert = &H1
                    K5Getriggert = &H1
                    K6Getriggert = &H1

                    AllesOk = 1
                End If
            End If
            '-----------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------channel2
            If (Val(typKanal2) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If Zero2Request = True Then kanalForced = 0
                ' The line before drops a claim that channel 1 made in this pass while
                ' Zero2Request is pending. Channels 1 to 4 do this; channels 5 and 6 have no such
                ' check.
                If K2Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K2Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    OldestChannel(2) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(2) = "1" Then
                        Debug2 = 0
                    Else
                        If timeLimit = True Then
                            Debug2 += 1 'sonst kanal reinhochcounten
                        End If
                    End If
                    If kanalForced = 0 And Debug2 > ChannelForceTimeout Then
                        kanalForced = 2                      'der Trigger darf nur einmal bestimmt werden
                    End If 'sonst hat der kanal eine nummer hat er eine nummer muss er solange nichts tun bis seine nummer auf oBersten ist
                End If
                '-----------------------------------------------------------------------------------------

                '---------------------------------------
                If Debug2 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug2 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &HFF
                    K3Getriggert = &H1
                    K4Getriggert = &H1
                    K5Getriggert = &H1
                    K6Getriggert = &H1

                    AllesOk = 2
                End If
            End If

            '-----------------------------------------------------------------------------------------
            '------------------------------------------------------------------------------------------channel3


            If (Val(typKanal3) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If Zero3Request = True Then kanalForced = 0
                If K3Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K3Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    OldestChannel(3) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(3) = "1" Then
                        Debug3 = 0
                    Else
                        If timeLimit = True Then
                            Debug3 += 1 'sonst kanal reinhochcounten
                        End If
                    End If
                    If kanalForced = 0 And Debug3 > ChannelForceTimeout Then
                        kanalForced = 3                      'der Trigger darf nur einmal bestimmt werden
                    End If 'sonst hat der kanal eine nummer hat er eine nummer muss er solange nichts tun bis seine nummer auf oBersten ist
                End If
                '-----------------------------------------------------------------------------------------

                '---------------------------------------
                If Debug3 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug3 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &H1
                    K3Getriggert = &HFF
                    K4Getriggert = &H1
                    K5Getriggert = &H1
                    K6Getriggert = &H1

                    AllesOk = 3
                End If
            End If
            '-----------------------------------------------------------------------------------------


            '------------------------------------------------------------------------------------------channel4
            If (Val(typKanal4) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If Zero4Request = True Then kanalForced = 0
                If K4Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K4Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    OldestChannel(4) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(4) = "1" Then
                        Debug4 = 0
                    Else
                        If timeLimit = True Then
                            Debug4 += 1 'sonst kanal reinhochcounten
                        End If
                    End If
                    If kanalForced = 0 And Debug4 > ChannelForceTimeout Then
                        kanalForced = 4                      'der Trigger darf nur einmal bestimmt werden
                    End If 'sonst hat der kanal eine nummer hat er eine nummer muss er solange nichts tun bis seine nummer auf oBersten ist
                End If
                '-----------------------------------------------------------------------------------------

                '---------------------------------------
                If Debug4 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug4 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &H1
                    K3Getriggert = &H1
                    K4Getriggert = &HFF
                    K5Getriggert = &H1
                    K6Getriggert = &H1

                    AllesOk = 4
                End If
            End If
            '-----------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------channel5
            If (Val(typKanal5) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If K5Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K5Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    OldestChannel(5) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(5) = "1" Then
                        Debug5 = 0
                    Else
                        If timeLimit = True Then
                            Debug5 += 1 'sonst kanal reinhochcounten
                        End If
                    End If
                    If kanalForced = 0 And Debug5 > ChannelForceTimeout Then
                        kanalForced = 5                      'der Trigger darf nur einmal bestimmt werden
                    End If 'sonst hat der kanal eine nummer hat er eine nummer muss er solange nichts tun bis seine nummer auf oBersten ist
                End If
                '-----------------------------------------------------------------------------------------

                '---------------------------------------
                If Debug5 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug5 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &H1
                    K3Getriggert = &H1
                    K4Getriggert = &H1
                    K5Getriggert = &HFF
                    K6Getriggert = &H1

                    AllesOk = 5
                End If
            End If
            '-----------------------------------------------------------------------------------------
            '------------------------------------------------------------------------------------------channel6
            If (Val(typKanal6) <= 200) Then             'zum testen nur einzelne kanäle
                '---------------------------------------
                If K6Getriggert = 1 Then            'wir sollten einen kanal ungetriggert
                    K6Getriggert = &H0                  'wir markieren den channel als nicht getriggert
                    OldestChannel(6) = 0
                Else                                'sonst müssen wir den Sensor triggern
                    If strSuccessTransfer(6) = "1" Then
                        Debug6 = 0
                    Else
                        If timeLimit = True Then
                            Debug6 += 1 'sonst kanal reinhochcounten
                        End If
                    End If
                    If kanalForced = 0 And Debug6 > ChannelForceTimeout Then
                        kanalForced = 6                      'der Trigger darf nur einmal bestimmt werden
                    End If 'sonst hat der kanal eine nummer hat er eine nummer muss er solange nichts tun bis seine nummer auf oBersten ist
                End If
                '-----------------------------------------------------------------------------------------

                '---------------------------------------
                If Debug6 > 2 * (Leerlaeufe) + ChannelForceTimeoutIdleTimeExtraWifi Then
                    Debug6 = 0
                    K1Getriggert = &H1
                    K2Getriggert = &H1
                    K3Getriggert = &H1
                    K4Getriggert = &H1
                    K5Getriggert = &H1
                    K6Getriggert = &HFF

                    AllesOk = 6
                End If
            End If
            '-----------------------------------------------------------------------------------------



            For nummer As Integer = 1 To 6
                calculate = False
                Select Case nummer
                    Case 1
                        If (Val(typKanal1) <= 200) Then calculate = True
                    Case 2
                        If (Val(typKanal2) <= 200) Then calculate = True
                    Case 3
                        If (Val(typKanal3) <= 200) Then calculate = True
                    Case 4
                        If (Val(typKanal4) <= 200) Then calculate = True
                    Case 5
                        If (Val(typKanal5) <= 200) Then calculate = True
                    Case 6
                        If (Val(typKanal6) <= 200) Then calculate = True
                End Select
                ' The test is strictly greater-than and maxtrigtime starts at 0. Ties go to the
                ' lower channel number. When no active channel has a count above 0, maxtrigkanal
                ' stays 0 and index 0 of OldestChannel is read below.
                If calculate = True Then If OldestChannel(nummer) > maxtrigtime Then maxtrigtime = OldestChannel(nummer) : maxtrigkanal = nummer

            Next

            ' This replaces whatever the per-channel blocks left in kanalForced. The result is
            ' always the active channel with the highest OldestChannel, and only when that count
            ' is above ChannelForceTimeout; otherwise it is 0.
            If OldestChannel(maxtrigkanal) > ChannelForceTimeout Then
                kanalForced = maxtrigkanal
                If WifiConnected = False Then
                    For test = 1 To 6
                    Next
                End If
            Else
                kanalForced = 0
            End If
            ' The Else belongs to the inner If, so a forced channel survives only when more than
            ' 400 ms (4,000,000 ticks) have passed since the last one kept; otherwise kanalForced
            ' is cleared for this pass. Example: kept at 0 ms, cleared at 250 ms, kept again at
            ' 410 ms.
            If kanalForced <> 0 Then If DateTime.Now.Ticks > (KanalForceTimer + TimeSpan.TicksPerMillisecond * 400) Then KanalForceTimer = DateTime.Now.Ticks Else kanalForced = 0

            Console.WriteLine("nMax:" & maxtrigkanal.ToString & " OldestChannel: " & OldestChannel(maxtrigkanal).ToString & ", kanalForced: " & kanalForced.ToString & _
                              ", K6Getriggert: " & K6Getriggert.ToString)

        Catch ex As Exception
        End Try

    End Sub

    Public Function ApplHandle(ByVal Caption As String) As Integer

        '========================================================================
        ' Ermitteln des Handles eines laufenden Programmes
        '------------------------------------------------------------------------
        ' Parameter:
        ' Caption - Text aus der Titelleiste
        '------------------------------------------------------------------------
        ' Rückgabewert:
        ' Das Handle oder 0 wenn nicht gefunden
        '------------------------------------------------------------------------

        Dim Ret As Integer

        ' The four classes are tried in this order and the first one that yields a handle wins.
        ' The Nothing entry is tried last. Returns 0 when none matches.
        For Each i As Object In New Object() {"ThunderRT5MDIForm", "ThunderRT6MDIForm", "ThunderRT5Form", "ThunderRT6Form", Nothing}
            Ret = GetHandle(CStr(i), Caption)
            If Ret <> 0 Then Exit For
        Next i
        Return (Ret)
    End Function

    Public Function GetHandle(ByVal Class_Renamed As String, ByVal Caption As String) As Integer

        '========================================================================
        ' Ermitteln eines Fensterhandles
        '------------------------------------------------------------------------
        ' Parameter:
        ' Class_Renamed - Klassenname des Fensters
        ' Caption - Text aus der Titelleiste
        ' Class_Renamed ist Pflicht. Wenn Caption keine Wert oder "" enthält, so
        ' wird es ignoriert
        '------------------------------------------------------------------------
        ' Rückgabewert:
        ' Das Handle oder 0 wenn nicht gefunden
        '------------------------------------------------------------------------

        ' Erst mal prüfen ob ein solches Fenster ganz oben existiert
        ' denn dann können wir uns den Rest sparen

        Dim Ret As Integer

        ' An exact class-and-caption match is tried first, which skips the slower walk below.
        Ret = API.FindWindow(Class_Renamed, Caption)
        If (Ret <> 0) Then Return (Ret)

        ' Der einfache Weg war leider nicht erfolgreich
        ' Also müssen wir wohl oder übel alle obersten Fenster auf
        ' sich überprüfen
        '------------------------------------------------------------------------

        Dim Buffer As String
        Dim k As Integer

        ' Trimming and upper-casing makes the fallback match ignore case and the argument's
        ' surrounding spaces.
        Caption = UCase(Trim(Caption))
        ' The walk starts at the first window of this class.
        Ret = API.FindWindow(Class_Renamed, vbNullString)

        While Ret <> 0
            ' Only top-level windows are compared; child windows are passed over.
            If API.GetParent(Ret) = 0 Then
                Buffer = Space(255)
                ' GetWindowTextA returns at most 254 characters with a 255 buffer, and k is the
                ' count copied. Left cuts off the space padding, and longer titles are compared
                ' truncated.
                k = API.GetWindowTextA(Ret, Buffer, 255)    'Buffer ist ein String
                Buffer = UCase(Left(Buffer, k))
                If Buffer = Caption Then Exit While     ' Der Text ist gleich > alles OK
                ' Caption is used as a Like pattern, so *, ?, # or [ in it act as wildcards.
                ' Example: "EDITOR" also matches "EDITOR - FILE.TXT".
                If Buffer Like Caption & " - *" Then Exit While   'Erlaubt Anhängsel wie Dokumentname bei Word
            End If
            ' 2 asks for the next window in z-order, which may be of any class. When the list runs
            ' out this yields 0, which ends the loop and is returned as not found.
            Ret = API.GetWindow(Ret, 2)             ' Ein weiteres Fenster holen
        End While

        Return (Ret)
    End Function


    ''' <summary>
    ''' Int floors, so halves round toward plus infinity rather than to even. With 1 digit, 1.25
    ''' gives 1.3 and -1.25 gives -1.2; with 0 digits, 2.5 gives 3. This differs from Math.Round,
    ''' which gives 1.2 for 1.25.
    ''' </summary>
    Public Function Roundneu(ByVal Number As Double, ByVal Digits As Short) As Double

        '-------------------------------------------------------------------------------------------------------------------------
        'Neue Round Funktion, weil die alte fehlerhafte Ergebnisse liefert
        'Derzeit z.B. für Geber beim Lesen und Vergleichen des Wunsch-Drehwinkels
        '-------------------------------------------------------------------------------------------------------------------------

        Return Int(Number * (10 ^ Digits) + 0.5) / (10 ^ Digits)

    End Function

End Module
