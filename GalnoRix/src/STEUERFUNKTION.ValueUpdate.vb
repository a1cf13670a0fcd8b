' Refreshes every channel and linked form once per call, and a busy flag makes overlapping calls
' return at once. Each channel's raw string becomes a processed output string and then an adjusted
' display string in GlobalKanalAngepasst. That string feeds the six channel displays, the virtual
' display, the Oberschlitten and the Pantograph. The routine then writes channel texts and capture
' bytes to the MemoryShare objects, reads zero commands back, answers pending Modbus slave
' requests and updates connection icons and menus. The *Old arrays are copied only after all
' consumers have compared against them, so they always hold the previous call's values.
Partial Module STEUERFUNKTION


    ''' <summary>
    ''' Keeps no state of its own between calls; all state lives in module-level arrays and flags.
    ''' WerteaktualisierenBusy is cleared only by the last statement, so a call has to run to the
    ''' end before any later call does work again.
    ''' </summary>
    Public Sub WerteAktualisieren()

        Dim Kanal As Short

        Dim x As Short
        Dim y As Short


        Dim strMessage As String
        Dim strBasis As String

        ' Indices 0 to 6 exist; the status-strip loop uses index Kanal from 1 upward.
        Dim intFactor(6) As Integer

        ' Serves only as the label of a Select Case branch further down, so that branch matches
        ' DisplayFixPoint values equal to True.
        Dim blnSonderbedingung As Boolean = True

        ' One timestamp taken at entry is shared by the blink timing and by ProcessVelocity, so
        ' every channel in this call sees the same time.
        Dim Zeit As Long = System.DateTime.Now.Ticks
        Dim Zeit2 As Long = System.DateTime.Now.Ticks
 

        ' A call that arrives while an earlier one is still running, for example through the
        ' Thread.Sleep or a form call below, does nothing.
        If WerteaktualisierenBusy Then
            Exit Sub
        End If
        WerteaktualisierenBusy = True
        ' Counts calls. Because the reset happens only once the count exceeds 29, the status-strip
        ' block runs on every 30th call: from 0, calls 1 to 29 skip it and call 30 runs it and
        ' resets the count.
        Aktualisierungsteiler += CType((1), Byte)

        If Aktualisierungsteiler > 29 Then

            Aktualisierungsteiler = 0

            With MDIMain

                ' Statusanzeige erneuern
                For Kanal = 1 To MAX_KANAELE

                    ' A channel with no transfer time difference, or any channel while USB reports
                    ' an error without a WiFi link, gets its status item reset to the control
                    ' colour instead of a computed margin.
                    If decSuccessTransferZeitDifferenz(Kanal) = 0 Or (USB.Fehler > 0 _
                    And WifiConnected = False) Then

                        'Statusone löschen
                        .StatusStrip1.Items(strProgressbarName(Kanal)).BackColor = SystemColors.Control
                    Else

                        ' Maps the transfer time difference to a top margin, so a shorter
                        ' difference gives a larger margin. Example: difference 20 gives 18.382 -
                        ' 7.7 = 10.682, rounded to 11. Difference 40 gives 2.982, which rounds to
                        ' 3. Difference 50 gives -0.868, which rounds to -1 and is then raised to
                        ' the floor of 3. Math.Round with 0 digits rounds midpoints to the even
                        ' integer.
                        intFactor(Kanal) = CInt(Math.Round(18.382 - CDbl((decSuccessTransferZeitDifferenz(Kanal)) * 0.385), 0))
                        If intFactor(Kanal) < 3 Then
                            intFactor(Kanal) = 3
                        End If


                        .StatusStrip1.Items(strProgressbarName(Kanal)).BackColor = Color.Black
                        ' Left 2, top from the formula above (at least 3), right 0, bottom 3; only
                        ' the top margin varies between channels.
                        .StatusStrip1.Items(strProgressbarName(Kanal)).Margin = New Padding(2, intFactor(Kanal), 0, 3)

                    End If

                Next

            End With
        End If

        ' When the caller is not the status form's UI thread, Abtasten is queued there with
        ' BeginInvoke and runs later without this routine waiting for it; otherwise it runs
        ' inline.
        If IsfrmSystemstatusLoaded Then
            With frmSystemstatus
                If .InvokeRequired Then
                    Dim d As New dlgInvoke(AddressOf .Abtasten)
                    .BeginInvoke(d)
                Else
                    .Abtasten()
                End If
            End With
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Prozessor
        For Kanal = 1 To MAX_KANAELE

            ' Virtuelles Interface: ein zugeschalteter virtueller Messschieber liefert den Kanal in mm
            If EmulatorMode And VCConnected(Kanal) Then
                ' The invariant culture always gives a dot as decimal separator, so 12.5 becomes
                ' "12.50 mm" on any system locale; the unit index is forced to 1 alongside it.
                GlobalKanal(Kanal) = VirtualCaliper(Kanal).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & " mm"
                GlobalUnitsKanal(Kanal) = 1
            End If

            ' A string containing "N.C" is passed through unchanged as both input and output,
            ' skipping ValIP and the multiply/offset step so that the marker survives to the
            ' display stage.
            If InStr(GlobalKanal(Kanal), "N.C") > 0 Then
                'aktuellen Messwert speichern
                ProzessorInputstring(Kanal) = GlobalKanal(Kanal)
                ProzessorOutputstring(Kanal) = ProzessorInputstring(Kanal)

            Else


                'Kanal speichern
                ProzessorInputstring(Kanal) = ValIP(GlobalKanal(Kanal))

                ' Multiplikation und Offset durchführen, Ergebnis runden
                ProzessorResult(Kanal) = Roundneu(Multiplikator(Kanal) * ValIP(GlobalKanal(Kanal)) + Offset(Kanal), 4)

                ' abhändig vom Status Prozessor weitergeben


                Select Case ProzessorEnable(Kanal)
                    ' By this point ProzessorResult has been computed for every connected channel
                    ' as Multiplikator * value + Offset, passed through Roundneu with 4 places.
                    ' For example, factor 2, offset 0.5 and input 1.25 give 3 before rounding.
                    ' Whether the result or the plain parsed input reaches ProzessorOutputstring
                    ' depends only on ProzessorEnable.
                    Case 0
                        'Prozessor ist aus, nur Input in Output eintragen
                        ProzessorOutputstring(Kanal) = ProzessorInputstring(Kanal)

                    Case True
                        ProzessorOutputstring(Kanal) = ProzessorResult(Kanal)


                End Select

            End If

        Next

        ' Runs after the loop, so the processor form reads all channels' input and output strings
        ' from the same call.
        If IsfrmProzessorLoaded Then
            frmProzessor.Wertesetzen()
        End If

        For Kanal = 1 To MAX_KANAELE
            ' strMessage is the text Prozessor returns for the raw channel string. It feeds
            ' DisplayValue and the adjusted display text, and the "N.C" check below reads it too.
            strMessage = Prozessor(Kanal, GlobalKanal(Kanal))


            DisplayValue(Kanal) = ValIP(strMessage)


            ' Set optimistically here; the disconnection check at the end of this loop iteration
            ' clears it again.
            ChannelConnected(Kanal) = True


            If RotaryEnabled(Kanal) = True And RotaryDMSEnabled(Kanal) = True Then

                ' Rotary channels shown in degrees-minutes-seconds: the degree sign, "m" and "s"
                ' from DEG2DMS are swapped for fixed $-prefixed tokens. A "0" at character 2
                ' becomes "X", and the "0" at character 3 only when character 2 was replaced;
                ' character 1 is never touched.
                strBasis = DEG2DMS(DisplayValue(Kanal), True)
                strBasis = Replace(strBasis, "°", "$abfgxxxx")
                strBasis = Replace(strBasis, "m", "$fxxxxxxx")
                strBasis = Replace(strBasis, "s", "$bfxxxxxx")
                If Mid(strBasis, 2, 1) = "0" Then
                    Mid(strBasis, 2, 1) = "X"
                    If Mid(strBasis, 3, 1) = "0" Then
                        Mid(strBasis, 3, 1) = "X"
                    End If
                End If

                GlobalKanalAngepasst(Kanal) = strBasis

            Else

                ' A DisplayFixPoint value that matches neither branch leaves GlobalKanalAngepasst
                ' unchanged from the previous call, unless the disconnection check below
                ' overwrites it.
                Select Case DisplayFixPoint(Kanal)

                    ' Negative values keep their "-" in front, and positive ones get an "X" in
                    ' that position. For example, "12.345" becomes "X12.345" and "-12.345" stays
                    ' as it is.
                    Case blnNicht

                        If Mid(strMessage, 1, 1) = "-" Then

                            GlobalKanalAngepasst(Kanal) = strMessage
                        Else
                            GlobalKanalAngepasst(Kanal) = "X" & strMessage
                        End If

                    ' Same leading character as above, but FillSpaces output for DisplayDigits is
                    ' placed between it and the digits. For a negative value, Mid from position 2
                    ' takes everything after the "-", so the sign is not doubled.
                    Case blnSonderbedingung

                        If Mid(strMessage, 1, 1) = "-" Then

                            GlobalKanalAngepasst(Kanal) = Mid(strMessage, 1, 1) & FillSpaces((strMessage), DisplayDigits(Kanal)) & Mid(strMessage, 2, strMessage.Length)
                        Else
                            GlobalKanalAngepasst(Kanal) = "X" & FillSpaces((strMessage), DisplayDigits(Kanal)) & strMessage
                        End If


                End Select

            End If

            ' Overrides any formatting above: a "N.C" message, or a USB error without WiFi, yields
            ' the dash string and marks the channel disconnected. An emulated channel with its
            ' virtual caliper connected is exempt from the USB/WiFi part. VB's Or/And evaluate
            ' every operand.
            If InStr(strMessage, "N.C") > 0 Or (USB.Fehler > 0 And WifiConnected = False And Not (EmulatorMode And VCConnected(Kanal))) Then

                GlobalKanalAngepasst(Kanal) = "-----------"
                ChannelConnected(Kanal) = False

            End If

            ' Called for every channel, including disconnected ones, with the timestamp taken at
            ' entry.
            ProcessVelocity(Kanal, Zeit)

        Next Kanal


        ' The six display blocks below differ only in index and form, so any change to one has to
        ' be repeated in all six. A redraw happens when the units or title differ from the
        ' previous call's *Old values, when the shown text differs, or when an update was
        ' requested.
        If DisplayLoaded(1) Then

            If GlobalUnitsKanalOld(1) <> GlobalUnitsKanal(1) Or frmAnzK1.Anzeige.Value <> GlobalKanalAngepasst(1) _
            Or strDisplayTitelOld(1) <> strDisplayTitel(1) Or DisplayUpdateRequest(1) Then


                With frmAnzK1
                    ' The units font is written only when it differs, so an unchanged units index
                    ' causes no property set.
                    If .Anzeige.Unitsfont <> GlobalUnitsKanal(1) Then .Anzeige.Unitsfont = GlobalUnitsKanal(1)

                    .Anzeige.Value = GlobalKanalAngepasst(1)

                    If .Anzeige.Stellenanzahl <> DisplayDigits(1) Then
                        .Anzeige.Stellenanzahl = DisplayDigits(1)
                        ' A changed digit count alters the display's layout, so the form's resize
                        ' handler is called directly with Nothing as event arguments to recompute
                        ' it.
                        .frmAnzK1_Resize(frmAnzK1, Nothing)

                    End If
                End With

            End If


            ' Runs before DisplayBlink(1) is read below, so the blink decision in this call uses
            ' whatever that routine sets.
            BlinkInNullnaehe(1)

            With frmAnzK1.Anzeige
                If DisplayBlink(1) Then
                    ' Ticks are 100 ns, so 700 * 10000 ticks is 700 ms. The digits toggle at most
                    ' once per 700 ms, so a full on/off cycle takes at least 1.4 s, and in
                    ' practice a multiple of the call interval.
                    If Zeit > (DisplayBlinkTimeFlag(1) + CType((700 * 10000), Long)) Then
                        .Digits_On = Not .Digits_On
                        DisplayBlinkTimeFlag(1) = Zeit
                    End If
                Else
                    ' When blinking stops, the digits are switched back on so the display is never
                    ' left dark in its off phase.
                    If .Digits_On = False Then .Digits_On = True
                End If
            End With


            If WithVelocity(1) Then

                ' The velocity LED is written only when VelocityUpdate(1) is set, and the flag is
                ' consumed here. "0.0000" uses the current culture, so 1.5 shows as 1.5000 with
                ' the local decimal separator.
                If VelocityUpdate(1) = True Then
                    frmAnzK1.ledVelocity.Value = VelocityValue(1).ToString("0.0000")
                    VelocityUpdate(1) = False
                End If

            End If

            ' Cleared after the block, so one request forces exactly one redraw of this display.
            DisplayUpdateRequest(1) = False
        End If

        ' Same sequence as channel 1, applied to frmAnzK2.
        If DisplayLoaded(2) Then

            If GlobalUnitsKanalOld(2) <> GlobalUnitsKanal(2) Or frmAnzK2.Anzeige.Value <> GlobalKanalAngepasst(2) _
            Or strDisplayTitelOld(2) <> strDisplayTitel(2) Or DisplayUpdateRequest(2) Then

                With frmAnzK2
                    If .Anzeige.Unitsfont <> GlobalUnitsKanal(2) Then .Anzeige.Unitsfont = GlobalUnitsKanal(2)

                    .Anzeige.Value = GlobalKanalAngepasst(2)

                    If .Anzeige.Stellenanzahl <> DisplayDigits(2) Then
                        .Anzeige.Stellenanzahl = DisplayDigits(2)
                        .frmAnzK2_Resize(frmAnzK2, Nothing)

                    End If
                End With

            End If


            BlinkInNullnaehe(2)

            With frmAnzK2.Anzeige
                If DisplayBlink(2) Then
                    If Zeit > (DisplayBlinkTimeFlag(2) + CType((700 * 10000), Long)) Then
                        .Digits_On = Not .Digits_On
                        DisplayBlinkTimeFlag(2) = Zeit
                    End If
                Else
                    If .Digits_On = False Then .Digits_On = True
                End If
            End With


            If WithVelocity(2) Then

                If VelocityUpdate(2) = True Then
                    frmAnzK2.ledVelocity.Value = VelocityValue(2).ToString("0.0000")
                    VelocityUpdate(2) = False
                End If

            End If

            DisplayUpdateRequest(2) = False
        End If

        ' Same sequence as channel 1, applied to frmAnzK3.
        If DisplayLoaded(3) Then

            If GlobalUnitsKanalOld(3) <> GlobalUnitsKanal(3) Or frmAnzK3.Anzeige.Value <> GlobalKanalAngepasst(3) _
            Or strDisplayTitelOld(3) <> strDisplayTitel(3) Or DisplayUpdateRequest(3) Then

                With frmAnzK3
                    If .Anzeige.Unitsfont <> GlobalUnitsKanal(3) Then .Anzeige.Unitsfont = GlobalUnitsKanal(3)

                    .Anzeige.Value = GlobalKanalAngepasst(3)

                    If .Anzeige.Stellenanzahl <> DisplayDigits(3) Then
                        .Anzeige.Stellenanzahl = DisplayDigits(3)
                        .frmAnzK3_Resize(frmAnzK3, Nothing)

                    End If
                End With

            End If

            BlinkInNullnaehe(3)

            With frmAnzK3.Anzeige
                If DisplayBlink(3) Then
                    If Zeit > (DisplayBlinkTimeFlag(3) + CType((700 * 10000), Long)) Then
                        .Digits_On = Not .Digits_On
                        DisplayBlinkTimeFlag(3) = Zeit
                    End If
                Else
                    If .Digits_On = False Then .Digits_On = True
                End If
            End With


            If WithVelocity(3) Then

                If VelocityUpdate(3) = True Then
                    frmAnzK3.ledVelocity.Value = VelocityValue(3).ToString("0.0000")
                    VelocityUpdate(3) = False
                End If

            End If

            DisplayUpdateRequest(3) = False
        End If

        ' Same sequence as channel 1, applied to frmAnzK4.
        If DisplayLoaded(4) Then

            If GlobalUnitsKanalOld(4) <> GlobalUnitsKanal(4) Or frmAnzK4.Anzeige.Value <> GlobalKanalAngepasst(4) _
            Or strDisplayTitelOld(4) <> strDisplayTitel(4) Or DisplayUpdateRequest(4) Then

                With frmAnzK4
                    If .Anzeige.Unitsfont <> GlobalUnitsKanal(4) Then .Anzeige.Unitsfont = GlobalUnitsKanal(4)

                    .Anzeige.Value = GlobalKanalAngepasst(4)

                    If .Anzeige.Stellenanzahl <> DisplayDigits(4) Then
                        .Anzeige.Stellenanzahl = DisplayDigits(4)
                        .frmAnzK4_Resize(frmAnzK4, Nothing)

                    End If
                End With

            End If

            BlinkInNullnaehe(4)

            With frmAnzK4.Anzeige
                If DisplayBlink(4) Then
                    If Zeit > (DisplayBlinkTimeFlag(4) + CType((700 * 10000), Long)) Then
                        .Digits_On = Not .Digits_On
                        DisplayBlinkTimeFlag(4) = Zeit
                    End If
                Else
                    If .Digits_On = False Then .Digits_On = True
                End If
            End With

            If WithVelocity(4) Then

                If VelocityUpdate(4) = True Then
                    frmAnzK4.ledVelocity.Value = VelocityValue(4).ToString("0.0000")
                    VelocityUpdate(4) = False
                End If

            End If

            DisplayUpdateRequest(4) = False
        End If

        ' Same sequence as channel 1, applied to frmAnzK5.
        If DisplayLoaded(5) Then

            If GlobalUnitsKanalOld(5) <> GlobalUnitsKanal(5) Or frmAnzK5.Anzeige.Value <> GlobalKanalAngepasst(5) _
            Or strDisplayTitelOld(5) <> strDisplayTitel(5) Or DisplayUpdateRequest(5) Then

                With frmAnzK5
                    If .Anzeige.Unitsfont <> GlobalUnitsKanal(5) Then .Anzeige.Unitsfont = GlobalUnitsKanal(5)

                    .Anzeige.Value = GlobalKanalAngepasst(5)

                    If .Anzeige.Stellenanzahl <> DisplayDigits(5) Then
                        .Anzeige.Stellenanzahl = DisplayDigits(5)
                        .frmAnzK5_Resize(frmAnzK5, Nothing)
                    End If
                End With

            End If

            BlinkInNullnaehe(5)

            With frmAnzK5.Anzeige
                If DisplayBlink(5) Then
                    If Zeit > (DisplayBlinkTimeFlag(5) + CType((700 * 10000), Long)) Then
                        .Digits_On = Not .Digits_On
                        DisplayBlinkTimeFlag(5) = Zeit
                    End If
                Else
                    If .Digits_On = False Then .Digits_On = True
                End If
            End With

            If WithVelocity(5) Then

                If VelocityUpdate(5) = True Then
                    frmAnzK5.ledVelocity.Value = VelocityValue(5).ToString("0.0000")
                    VelocityUpdate(5) = False
                End If

            End If

            DisplayUpdateRequest(5) = False
        End If

        ' Same sequence as channel 1, applied to frmAnzK6.
        If DisplayLoaded(6) Then

            If GlobalUnitsKanalOld(6) <> GlobalUnitsKanal(6) Or frmAnzK6.Anzeige.Value <> GlobalKanalAngepasst(6) _
            Or strDisplayTitelOld(6) <> strDisplayTitel(6) Or DisplayUpdateRequest(6) Then

                With frmAnzK6

                    If .Anzeige.Unitsfont <> GlobalUnitsKanal(6) Then .Anzeige.Unitsfont = GlobalUnitsKanal(6)

                    .Anzeige.Value = GlobalKanalAngepasst(6)

                    If .Anzeige.Stellenanzahl <> DisplayDigits(6) Then
                        .Anzeige.Stellenanzahl = DisplayDigits(6)
                        .frmAnzK6_Resize(frmAnzK6, Nothing)
                    End If
                End With

            End If

            BlinkInNullnaehe(6)

            With frmAnzK6.Anzeige
                If DisplayBlink(6) Then
                    If Zeit > (DisplayBlinkTimeFlag(6) + CType((700 * 10000), Long)) Then
                        .Digits_On = Not .Digits_On
                        DisplayBlinkTimeFlag(6) = Zeit
                    End If
                Else
                    If .Digits_On = False Then .Digits_On = True
                End If
            End With


            If WithVelocity(6) Then

                If VelocityUpdate(6) = True Then
                    frmAnzK6.ledVelocity.Value = VelocityValue(6).ToString("0.0000")
                    VelocityUpdate(6) = False
                End If

            End If

            DisplayUpdateRequest(6) = False
        End If

        ' Virtuelle Anzeigen: der angepasste Text ihres Kanals, mit eigenem Titel, eigener Einheit und Farbe
        For Kanal = 1 To MAX_KANAELE
            ' Every channel's adjusted text is copied, but only virtual display 1 is written here.
            GlobalVirtualDisplayAngepasst(Kanal) = GlobalKanalAngepasst(Kanal)
        Next
        ' AndAlso stops the form's Anzeige from being read when virtual display 1 is not loaded.
        If VirtualDisplayLoaded(1) AndAlso frmVirtualDisplay1.Anzeige.Value <> GlobalVirtualDisplayAngepasst(1) Then frmVirtualDisplay1.Anzeige.Value = GlobalVirtualDisplayAngepasst(1)

        ' Both event raisers run only after every channel's adjusted text is final for this call.
        MDIMain.MyIOOutputEvents.IOEventRaiser()
        MDIMain.MyPantographEvents.PantographEventRaiser()

        If IsfrmOberschlittenLoaded Then

            With frmOberschlitten
                ' When the OSA channel's units change, all three LEDs (OSA, ZOS, XOS) take that
                ' channel's units font. If that channel's display block ran above, its
                ' DisplayUpdateRequest is already cleared by the time it is checked here.
                If GlobalUnitsKanalOld(ChannelAssignmentOSA) <> GlobalUnitsKanal(ChannelAssignmentOSA) Or DisplayUpdateRequest(ChannelAssignmentOSA) Then
                    If .ledOSA.Unitsfont <> GlobalUnitsKanal(ChannelAssignmentOSA) Then
                        .ledOSA.Unitsfont = GlobalUnitsKanal(ChannelAssignmentOSA)

                        .ledZOS.Unitsfont = GlobalUnitsKanal(ChannelAssignmentOSA)

                        .ledXOS.Unitsfont = GlobalUnitsKanal(ChannelAssignmentOSA)
                    End If

                    .ledOSA.Value = GlobalKanalAngepasst(ChannelAssignmentOSA)

                End If

            End With

            With frmOberschlitten

                ' Runs on every call regardless of the check above, so ledOSA follows its channel
                ' even when units and requests are unchanged.
                If .ledOSA.Value <> GlobalKanalAngepasst(ChannelAssignmentOSA) Then
                    .ledOSA.Value = GlobalKanalAngepasst(ChannelAssignmentOSA)

                End If

                ' OSASetValues is called when the channel added to X changed its adjusted text
                ' since the previous call. If both the X and Z channels changed, it is called
                ' twice in one pass.
                If OSAAddToX = True Then
                    If OSAChannelToAddToX > 0 Then

                        If OSAValueXTemp <> GlobalKanalAngepasst(OSAChannelToAddToX) Then


                            .OSASetValues()

                        End If
                    End If
                End If
                ' The last-seen X text is stored on every call, even with OSAAddToX off, so
                ' switching it on later compares against a current value.
                OSAValueXTemp = GlobalKanalAngepasst(OSAChannelToAddToX)


                If OSAAddToZ = True Then
                    If OSAChannelToAddToZ > 0 Then

                        If OSAValueZTemp <> GlobalKanalAngepasst(OSAChannelToAddToZ) Then

                            .OSASetValues()

                        End If
                    End If
                End If
                ' The Z counterpart of the X bookkeeping above, likewise stored on every call.
                OSAValueZTemp = GlobalKanalAngepasst(OSAChannelToAddToZ)
            End With

        End If

        ' Has to stay after the display and OSA blocks. Copying earlier would make every
        ' Old/current comparison above equal and suppress the redraws they trigger.
        For Kanal = 1 To MAX_KANAELE
            GlobalUnitsKanalOld(Kanal) = GlobalUnitsKanal(Kanal)
            GlobalKanalOld(Kanal) = GlobalKanal(Kanal)
            NPGlobalKanalOld(Kanal) = NPGlobalKanal(Kanal)
            strDisplayTitelOld(Kanal) = strDisplayTitel(Kanal)
            OldDisplayValue(Kanal) = DisplayValue(Kanal)
        Next

        If IsfrmPantographLoaded = True Then

            If PantographShowDRO Then

                With frmPantograph


                    ' Each DRO label is assigned only when its text differs from the form's
                    ' prepared string.
                    If .lblPOSX.Text <> .strDROX Then .lblPOSX.Text = .strDROX

                    If .lblPOSY.Text <> .strDROY Then .lblPOSY.Text = .strDROY

                    If .lblPOSZ.Text <> .strDROZ Then .lblPOSZ.Text = .strDROZ

                    ' Channel assignments are zero-based while optMm_checked is indexed from 1,
                    ' hence the +1. A channel not set to mm gets Chr(34), the double-quote
                    ' character.
                    If optMm_checked(PantographChannelAssignmentX + 1) Then
                        .lblXUnits.Text = "mm"
                    Else
                        .lblXUnits.Text = Chr(34)
                    End If

                    If optMm_checked(PantographChannelAssignmentY + 1) Then
                        .lblYUnits.Text = "mm"
                    Else
                        .lblYUnits.Text = Chr(34)
                    End If

                    If optMm_checked(PantographChannelAssignmentZ + 1) Then
                        .lblZUnits.Text = "mm"
                    Else
                        .lblZUnits.Text = Chr(34)
                    End If

                    If .upnlDRO.ForeColor <> PantographDrawColor Then .upnlDRO.ForeColor = PantographDrawColor

                End With
            End If

        End If

        If IsfrmExcelLoaded Then
            ' Shows the NP value of the active channel on every call, not on a divided schedule.
            frmExcel.lblMesswert.Text = NPGlobalKanal(Aktiverkanal)
        End If


        For Kanal = 1 To MAX_KANAELE

        Next

        ' A second call counter with the same every-30th-call schedule as the status strip, used
        ' for the speed-sensor displays.
        AktualisierungsteilerDrehzahl += CType((1), Byte)

        If AktualisierungsteilerDrehzahl > 29 Then
            AktualisierungsteilerDrehzahl = 0

            For Kanal = 1 To MAX_KANAELE

                If DrehzahlLoaded(Kanal) = True Then

                    strMessage = ""
                    ' Left-pads with "X" to six characters: "1234" gives x = 2 and becomes
                    ' "XX1234", while text of six or more characters is used unpadded.
                    x = CType(6 - GlobalSensor(Kanal).Length(), Short)

                    If x > 0 Then
                        For y = 0 To x - 1
                            strMessage = strMessage & "X"
                        Next
                    End If

                    strMessage = strMessage & GlobalSensor(Kanal)
                    GlobalSensorAngepasst(Kanal) = strMessage

                End If

            Next

            ' Only sensors 1 and 2 have forms here. Their update requests are honoured and cleared
            ' only on the every-30th-call pass.
            If frmDreS1.Anzeige.Value <> GlobalSensorAngepasst(1) Or DrehzahlUpdateRequest(1) Then frmDreS1.Anzeige.Value = GlobalSensorAngepasst(1)
            DrehzahlUpdateRequest(1) = False

            If frmDreS2.Anzeige.Value <> GlobalSensorAngepasst(2) Or DrehzahlUpdateRequest(2) Then frmDreS2.Anzeige.Value = GlobalSensorAngepasst(2)
            DrehzahlUpdateRequest(2) = False

        End If
        ' Both routines run on every call, outside the divider.
        Drehzahlzeiten()

        DetectCapture()


        If IsfrmIOLoaded Then
            frmIO.SetOutputStates()
        End If

        If IsfrmIOOutputControlLoaded = True Then
            frmIOOutputControl.SetOutputStates()
        End If

        ' Set before the shared-memory writes below, so readers see "Disconnected" in the same
        ' call that detects the loss.
        If USB.Fehler > 0 And WifiConnected = False Then

            'Anzeige ausschalten
            For Kanal = 1 To MAX_KANAELE
                OutputText(Kanal) = "Disconnected"
                ' Im Emulator zeigen die Drehzahlsensoren die Werte des Virtuellen Interface
                If Not EmulatorMode Then GlobalSensor(Kanal) = "Disconnected"
            Next

        End If


        ' Outbound data, each at offset 0 of its own shared-memory object: channel texts in 1 to
        ' 6, sensor strings in 7 and 8, and capture status bytes in 9 to 14. Objects 15 to 20 are
        ' read further down as inbound command bytes.
        MemoryShare1.writeStringAuto(0, OutputText(1))
        MemoryShare2.writeStringAuto(0, OutputText(2))
        MemoryShare3.writeStringAuto(0, OutputText(3))
        MemoryShare4.writeStringAuto(0, OutputText(4))
        MemoryShare5.writeStringAuto(0, OutputText(5))
        MemoryShare6.writeStringAuto(0, OutputText(6))
        MemoryShare7.writeStringAuto(0, GlobalSensor(1))
        MemoryShare8.writeStringAuto(0, GlobalSensor(2))
        MemoryShare9.writeByte(0, CapK1Status)
        MemoryShare10.writeByte(0, CapK2Status)
        MemoryShare11.writeByte(0, CapK3Status)
        MemoryShare12.writeByte(0, CapK4Status)
        MemoryShare13.writeByte(0, CapK5Status)
        MemoryShare14.writeByte(0, CapK6Status)

        ' The firmware major version selects how the command bytes in MemoryShare15 to 20 are
        ' read.
        Select Case FirmwareVersionMSB
            Case Is < 3
#Region "Alte Version 2.x"
                ' Aufnehmerabgriff per Shared Memory

                If typKanal1AB <> " QUAD " And typKanal1AB <> " BIN6 " And typKanal1AB <> " 21BIT " _
                And typKanal1AB <> "Mitutoyo" Then

                    ' A value of 128 stamps the time and raises a zero request for channel 1; 0
                    ' and 255 change nothing. Channel types " QUAD ", " BIN6 ", " 21BIT " and
                    ' "Mitutoyo" skip the read entirely. The spaces are part of those strings, so
                    ' the comparisons are exact.
                    Select Case MemoryShare15.readByte(0)

                        Case 0 ' Zero On

                        Case 128  ' Zero OFF

                            Zero1TimeFlag = System.DateTime.Now.Ticks()
                            Zero1Request = True

                        Case 255

                    End Select

                    ' Writing 255 back consumes the command, so one write by the other side
                    ' triggers one request; 255 is the value read when nothing new arrived.
                    MemoryShare15.writeByte(0, 255)

                End If

                ' Same handling as channel 1, for channel 2 and its own time flag and request.
                If typKanal2AB <> " QUAD " And typKanal2AB <> " BIN6 " And typKanal2AB <> " 21BIT " _
                And typKanal2AB <> "Mitutoyo" Then

                    Select Case MemoryShare16.readByte(0)

                        Case 0 ' Zero On

                        Case 128  ' Zero OFF

                            Zero2TimeFlag = System.DateTime.Now.Ticks()
                            Zero2Request = True

                        Case 255

                    End Select


                    MemoryShare16.writeByte(0, 255)
                End If

                ' Same handling as channel 1, for channel 3.
                If typKanal3AB <> " QUAD " And typKanal3AB <> " BIN6 " And typKanal3AB <> " 21BIT " _
                 And typKanal3AB <> "Mitutoyo" Then

                    Select Case MemoryShare17.readByte(0)

                        Case 0 ' Zero On

                        Case 128  ' Zero OFF

                            Zero3TimeFlag = System.DateTime.Now.Ticks()
                            Zero3Request = True

                        Case 255
                    End Select

                    MemoryShare17.writeByte(0, 255)
                End If

                ' Same handling as channel 1, for channel 4.
                If typKanal4AB <> " QUAD " And typKanal4AB <> " BIN6 " And typKanal4AB <> " 21BIT " _
                And typKanal4AB <> "Mitutoyo" Then

                    Select Case MemoryShare18.readByte(0)

                        Case 0 ' Zero On

                        Case 128  ' Zero OFF

                            Zero4TimeFlag = System.DateTime.Now.Ticks()
                            Zero4Request = True
                        Case 255
                    End Select


                    MemoryShare18.writeByte(0, 255)
                End If

                If typKanal5AB <> " QUAD " And typKanal5AB <> " BIN6 " And typKanal5AB <> " 21BIT " _
                                And typKanal5AB <> "Mitutoyo" Then

                    Select Case MemoryShare19.readByte(0)

                        Case 0 ' Zero On

                        Case 128  ' Zero OFF


                    End Select
                    MemoryShare19.writeByte(0, 255)
                End If

                If typKanal6AB <> " QUAD " And typKanal6AB <> " BIN6 " And typKanal6AB <> " 21BIT " _
                                And typKanal6AB <> "Mitutoyo" Then

                    Select Case MemoryShare20.readByte(0)

                        Case 0

                        Case 128

                    End Select
                    MemoryShare20.writeByte(0, 255)
                End If


#End Region
            Case Else
#Region "Neue Version 3.x"

                ' Firmware 3 and later: 0 or 1 becomes the channel's zero command, passed through
                ' IOInvOut with that channel's invert setting. Any other byte leaves the command
                ' unchanged, and the byte is reset to 255 either way.
                Select Case MemoryShare15.readByte(0)
                    Case 0 ' Zero OFF
                        Zero1Command = 0
                        Zero1Command = IOInvOut(Zero1Command, IOInvertOutput(1))
                    Case 1 ' Zero ON
                        Zero1Command = 1
                        Zero1Command = IOInvOut(Zero1Command, IOInvertOutput(1))
                End Select

                MemoryShare15.writeByte(0, 255)


                Select Case MemoryShare16.readByte(0)
                    Case 0 ' Zero OFF
                        Zero2Command = 0
                        Zero2Command = IOInvOut(Zero2Command, IOInvertOutput(2))
                    Case 1 ' Zero ON
                        Zero2Command = 1
                        Zero2Command = IOInvOut(Zero2Command, IOInvertOutput(2))

                End Select

                MemoryShare16.writeByte(0, 255)

                Select Case MemoryShare17.readByte(0)
                    Case 0 ' Zero OFF
                        Zero3Command = 0
                        Zero3Command = IOInvOut(Zero3Command, IOInvertOutput(3))
                    Case 1
                        '' Zero ON
                        Zero3Command = 1
                        Zero3Command = IOInvOut(Zero3Command, IOInvertOutput(3))

                End Select

                MemoryShare17.writeByte(0, 255)

                Select Case MemoryShare18.readByte(0)
                    Case 0 ' Zero OFF
                        Zero4Command = 0
                        Zero4Command = IOInvOut(Zero4Command, IOInvertOutput(4))

                    Case 1
                        ' Zero ON
                        Zero4Command = 1
                        Zero4Command = IOInvOut(Zero4Command, IOInvertOutput(4))
                End Select

                MemoryShare18.writeByte(0, 255)

                Select Case MemoryShare19.readByte(0)
                    Case 0 ' Zero OFF
                        Zero5Command = 0
                        Zero5Command = IOInvOut(Zero5Command, IOInvertOutput(5))

                    Case 1
                        ' Zero ON
                        Zero5Command = 1
                        Zero5Command = IOInvOut(Zero5Command, IOInvertOutput(5))
                End Select

                MemoryShare19.writeByte(0, 255)

                Select Case MemoryShare20.readByte(0)
                    Case 0 ' Zero OFF
                        Zero6Command = 0
                        Zero6Command = IOInvOut(Zero6Command, IOInvertOutput(6))

                    Case 1
                        ' Zero ON
                        Zero6Command = 1
                        Zero6Command = IOInvOut(Zero6Command, IOInvertOutput(6))

                End Select

                MemoryShare20.writeByte(0, 255)


                ' Runs after the shared-memory commands, so a pending manual refresh overrides a
                ' command received in the same call. IOSwitchState maps to 1 or 0 before
                ' inversion. The refresh flag is consumed even when the output is not manual.
                For Kanal = 1 To 6

                    If IOOutputRefresh(Kanal) = True Then

                        IOOutputRefresh(Kanal) = False

                        If IOOutputManual(Kanal) Then

                            If IOSwitchState(Kanal) Then


                                Select Case Kanal
                                    Case 1

                                        Zero1Command = IOInvOut(1, IOInvertOutput(1))
                                    Case 2
                                        Zero2Command = IOInvOut(1, IOInvertOutput(2))
                                    Case 3
                                        Zero3Command = IOInvOut(1, IOInvertOutput(3))

                                    Case 4
                                        Zero4Command = IOInvOut(1, IOInvertOutput(4))
                                    Case 5
                                        Zero5Command = IOInvOut(1, IOInvertOutput(5))
                                    Case 6
                                        Zero6Command = IOInvOut(1, IOInvertOutput(6))
                                End Select


                            Else


                                Select Case Kanal
                                    Case 1
                                        Zero1Command = IOInvOut(0, IOInvertOutput(1))
                                    Case 2
                                        Zero2Command = IOInvOut(0, IOInvertOutput(2))
                                    Case 3
                                        Zero3Command = IOInvOut(0, IOInvertOutput(3))
                                    Case 4
                                        Zero4Command = IOInvOut(0, IOInvertOutput(4))
                                    Case 5
                                        Zero5Command = IOInvOut(0, IOInvertOutput(5))
                                    Case 6
                                        Zero6Command = IOInvOut(0, IOInvertOutput(6))
                                End Select
                            End If
                        End If
                    End If
                Next

#End Region

        End Select


        ' Der Server meldet neue und getrennte Clients mit UpdateClientList; nach dem letzten
        ' Client kommt keine Anfrage mehr, darum nicht erst in der Slave-Schleife
        If UpdateClientList Then
            ' The flag stays set until frmMach3 is loaded, so a client-list change is not lost
            ' while that form is closed.
            If IsfrmMach3Loaded Then
                UpdateClientList = False
                RefreshfrmMach3 = True
            End If
        End If

        If TCPModbusEnabled Then

            With myServer
                ' For each slave with a pending request, the request is cleared and that slave is
                ' selected before any read or register write. The four DRO values are read from
                ' addresses 18, 20, 22 and 24 (16 + 2 * Kanal). The event, DRO and deviation steps
                ' then run in that order.
                For Mach3UpdateSlaveIndex = 1 To .MaxSlaves

                    If .UpdateSlaveRequest(Mach3UpdateSlaveIndex) = True Then

                        .UpdateSlaveRequest(Mach3UpdateSlaveIndex) = False
                        .ReadWriteSlave = Mach3UpdateSlaveIndex

                        Mach3.ConnectionAliveToggle(Mach3UpdateSlaveIndex)

                        For Kanal = 1 To 4
                            Mach3DroValue(Kanal, Mach3UpdateSlaveIndex) = Mach3.GetValueFromBrain(16 + (2 * Kanal))

                        Next

                        Mach3.Mach3EventDecoder(Mach3UpdateSlaveIndex)

                        Mach3.GetMach3DROs(Mach3UpdateSlaveIndex)
                        Mach3.GetDeviation(Mach3UpdateSlaveIndex)
                        Mach3.CheckDeviation(Mach3UpdateSlaveIndex)

                        Dim arrwReg(1) As UShort
                        .HoldingReg(1) = 5 'SCALE benötigt Länge 5 als "Protokoll" und Adresse der ersten DW

                        ' Each axis value is encoded into two 16-bit words: X in registers 2-3, Y
                        ' in 4-5, Z in 6-7 and the fourth axis in 8-9. The matching connection
                        ' flags go to Inputs 2 to 5. Assignments are zero-based, hence the +1.
                        arrwReg = Mach3.BrainEncoder(CDec(ProzessorResultohneWerkzeugOffset(ChannelAssignmentX(Mach3UpdateSlaveIndex) + 1)))
                        .HoldingReg(2) = arrwReg(0)
                        .HoldingReg(3) = arrwReg(1)
                        .Inputs(2) = DeviceIsConnected(ChannelAssignmentX(Mach3UpdateSlaveIndex) + 1)

                        arrwReg = Mach3.BrainEncoder(CDec(ProzessorResultohneWerkzeugOffset(ChannelAssignmentY(Mach3UpdateSlaveIndex) + 1)))
                        .HoldingReg(4) = arrwReg(0)
                        .HoldingReg(5) = arrwReg(1)
                        .Inputs(3) = DeviceIsConnected(ChannelAssignmentY(Mach3UpdateSlaveIndex) + 1)

                        arrwReg = Mach3.BrainEncoder(CDec(ProzessorResultohneWerkzeugOffset(ChannelAssignmentZ(Mach3UpdateSlaveIndex) + 1)))
                        .HoldingReg(6) = arrwReg(0)
                        .HoldingReg(7) = arrwReg(1)
                        .Inputs(4) = DeviceIsConnected(ChannelAssignmentZ(Mach3UpdateSlaveIndex) + 1)

                        arrwReg = Mach3.BrainEncoder(CDec(ProzessorResultohneWerkzeugOffset(ChannelAssignment4(Mach3UpdateSlaveIndex) + 1)))
                        .HoldingReg(8) = arrwReg(0)
                        .HoldingReg(9) = arrwReg(1)
                        .Inputs(5) = DeviceIsConnected(ChannelAssignment4(Mach3UpdateSlaveIndex) + 1)

                        ' 327675 / 5 = 65535, so any value below the threshold fits UInt16 after
                        ' division. For example, "1234" gives 246.8, which rounds to 247, and
                        ' "Disconnected" parses to 0. Larger values saturate at UInt16.MaxValue.
                        If Val(GlobalSensor(SensorAssignment(Mach3UpdateSlaveIndex) + 1)) < 327675 Then

                            .HoldingReg(14) = CType(Val(GlobalSensor(SensorAssignment(Mach3UpdateSlaveIndex) + 1)) / 5, UInt16)
                        Else
                            .HoldingReg(14) = UInt16.MaxValue
                        End If

                        ' Inputs 8 to 13 carry the six switch LED states in order.
                        .Inputs(8) = Mach3SwitchLED(1)
                        .Inputs(9) = Mach3SwitchLED(2)
                        .Inputs(10) = Mach3SwitchLED(3)
                        .Inputs(11) = Mach3SwitchLED(4)
                        .Inputs(12) = Mach3SwitchLED(5)
                        .Inputs(13) = Mach3SwitchLED(6)

                    End If

                Next
            End With
        End If

        With MDIMain

            ' Reinitialisation after a USB loss: reset bullets and arrays, force capture
            ' detection, request WiFi open, then wait 300 ms before InitialisierenSys. The sleep
            ' blocks the calling thread, and the busy flag stays set meanwhile.
            If USBhasbeenDisconnected Then

                .InitBullets(False)
                ResetArrays()
                DetectCaptureForce = True
                If myClient.ClientOn = False Then
                    frmWifiTCPClient.txtInfo.Text = ""
                End If
                WifiOpenRequest = True
                System.Threading.Thread.Sleep(300)
                .InitialisierenSys()
                USBhasbeenDisconnected = False
            End If

            ' WiFi loss clears WifiConnected; if the TCP client is still connected, its info box
            ' reports that.
            If WifihasbeenDisconnected Then
                WifiConnected = False
                If WifiTCPClientConnected Then
                    frmWifiTCPClient.txtInfo.Text = "TCP Connected"
                End If
                WifihasbeenDisconnected = False
            End If

            If WifiConnected Then


                If blnBullets Then
                    .InitBullets(False)
                End If

                WifiOnlinePicSelector(700)

                ' IsNot compares references, so the icon is reassigned only when
                ' WifiOnlinePicSelector picked a different image object.
                If .tsslblWifiStatus.Image IsNot .WifiOnline(WifiOnlinePicIndex) Then
                    .tsslblWifiStatus.Image = .WifiOnline(WifiOnlinePicIndex)
                End If

                If FWSupportsWifi = False Then
                    If WifiMenuShown = False Then
                        .MenuWifiVisible()
                    End If
                End If
            End If

            ' With TCP up but WiFi down, the icon turns orange. The virtual interface menu is
            ' disabled while TCP is connected and is not re-enabled in this routine.
            If WifiTCPClientConnected = True Then

                If WifiConnected = False Then
                    If .tsslblWifiStatus.Image IsNot .WifiOrange Then
                        .tsslblWifiStatus.Image = .WifiOrange
                    End If
                End If

                If .mnuVirtualInterface.Enabled Then
                    .mnuVirtualInterface.Enabled = False
                End If

            End If

            ' The status icon is enabled exactly while the TCP client is connected.
            If .tsslblWifiStatus.Enabled <> WifiTCPClientConnected Then
                .tsslblWifiStatus.Enabled = WifiTCPClientConnected
            End If

            ' Menu states are left untouched while InitialisierenSys is running.
            If InitialisierenSysBusy = False Then

                If .mnuWiFi.Enabled <> Not WifiConnected Then
                    .mnuWiFi.Enabled = Not WifiConnected
                End If

                If .mnuWiFiSettings.Enabled <> blnBullets Then
                    .mnuWiFiSettings.Enabled = blnBullets
                End If

                If .mnuWifiDisableUSB.Enabled <> blnBullets Then
                    .mnuWifiDisableUSB.Enabled = blnBullets
                End If

            End If

            ' The initialise menu follows WifiConnected only while blnBullets is False.
            If blnBullets = False Then


                If .mnuInitialisieren.Enabled <> WifiConnected Then
                    .mnuInitialisieren.Enabled = WifiConnected
                End If
            End If

            ' The request is cleared even when Form2 has not been created, so it is dropped rather
            ' than kept until the form exists.
            If WifidatagridviewUpdateRequest Then
                If Form2.Created Then
                    Form2.updateDataGridView(WifiByte, True)
                End If
                WifidatagridviewUpdateRequest = False
            End If

            If WifiReinitDeviceStatus Then

                ' Cleared before InitDeviceStatus runs, so a new request raised during that call
                ' survives to the next pass.
                WifiReinitDeviceStatus = False
                .InitDeviceStatus()

            End If


        End With


        ' Released last, after all UI and shared-memory work, which lets the next call proceed.
        WerteaktualisierenBusy = False

    End Sub

End Module
