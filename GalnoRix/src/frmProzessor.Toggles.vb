' Handles the per-channel state changes of the processor settings form: putting a tool-table entry
' into the current tool offset, filling captions from the string table, switching a channel
' between absolute and relative, count direction, mm and inch or diameter mode, and presetting a
' channel's value. The toggles share one pattern: save Offset and the processor result without
' tool offset, change the channel's factor or unit, then rebuild Offset and shift the stored
' AbsoluteOffset/RelativeOffset pair so the shown value carries over. Offset holds the active
' mode's value while the other mode's value waits in AbsoluteOffset or RelativeOffset. Only
' ToggleAbsInc calls FormUpdate without waiting for the start timer to set IsfrmProzessorLoaded.
Partial Public Class frmProzessor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each cmdEinsetzenN handler copies tool-table slot N of the channel being configured into the
    ''' text box, then parses that text back with ValIP into the channel's current tool offset. The
    ''' two always agree because the offset is taken from the same text the user sees.
    ''' </summary>
    Private Sub cmdEinsetzen5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen5.Click
        txtOffset.Text = WerkzeugOffset(ProzessorKonfKanal, 5).ToString
        AktualWerkzeugOffset(ProzessorKonfKanal) = ValIP(txtOffset.Text)
    End Sub
    Private Sub cmdEinsetzen6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen6.Click
        txtOffset.Text = WerkzeugOffset(ProzessorKonfKanal, 6).ToString
        AktualWerkzeugOffset(ProzessorKonfKanal) = ValIP(txtOffset.Text)
    End Sub
    Private Sub cmdEinsetzen7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen7.Click
        txtOffset.Text = WerkzeugOffset(ProzessorKonfKanal, 7).ToString
        AktualWerkzeugOffset(ProzessorKonfKanal) = ValIP(txtOffset.Text)
    End Sub
    Private Sub cmdEinsetzen8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen8.Click
        txtOffset.Text = WerkzeugOffset(ProzessorKonfKanal, 8).ToString
        AktualWerkzeugOffset(ProzessorKonfKanal) = ValIP(txtOffset.Text)
    End Sub
    Private Sub cmdEinsetzen9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen9.Click
        txtOffset.Text = WerkzeugOffset(ProzessorKonfKanal, 9).ToString
        AktualWerkzeugOffset(ProzessorKonfKanal) = ValIP(txtOffset.Text)
    End Sub
    Private Sub cmdEinsetzen10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen10.Click
        txtOffset.Text = WerkzeugOffset(ProzessorKonfKanal, 10).ToString
        AktualWerkzeugOffset(ProzessorKonfKanal) = ValIP(txtOffset.Text)
    End Sub
    ''' <summary>
    ''' Captions come from fixed indices in strfrmProzessor, so the string table must keep this
    ''' numbering. The indices skip ranges (17–20, 25–28, 30–33 and others), and all ten insert
    ''' buttons share entry 83.
    ''' </summary>
    Public Sub InsertStrings()
        fraKanalWahl.Text = strfrmProzessor(10)
        optKanal1.Text = strfrmProzessor(11)
        optKanal2.Text = strfrmProzessor(12)
        optKanal3.Text = strfrmProzessor(13)
        optKanal4.Text = strfrmProzessor(14)
        optKanal5.Text = strfrmProzessor(15)
        optKanal6.Text = strfrmProzessor(16)
        fraProzessor.Text = strfrmProzessor(21)
        lblVorzeichen.Text = strfrmProzessor(22)
        lblFaktor.Text = strfrmProzessor(23)
        lblVersatz.Text = strfrmProzessor(24)
        chkEnable.Text = strfrmProzessor(29)
        cmdReset.Text = strfrmProzessor(34)
        cmdOk.Text = strfrmProzessor(35)
        cmdCancel.Text = strfrmProzessor(36)
        fraGleichung.Text = strfrmProzessor(41)
        lblErgebnis.Text = strfrmProzessor(42)
        lblMultiplikatorGl.Text = strfrmProzessor(43)
        lblInput.Text = strfrmProzessor(44)
        lblVersatzGl.Text = strfrmProzessor(45)
        fraAufsummierung.Text = strfrmProzessor(50)
        lblSumme.Text = strfrmProzessor(51)
        lblErgebnis1.Text = strfrmProzessor(52)
        chkKanal1.Text = strfrmProzessor(53)
        chkKanal2.Text = strfrmProzessor(54)
        chkKanal3.Text = strfrmProzessor(55)
        chkKanal4.Text = strfrmProzessor(56)
        chkKanal5.Text = strfrmProzessor(57)
        chkKanal6.Text = strfrmProzessor(58)
        fraWerkzeugkorrektur.Text = strfrmProzessor(63)
        lblOutput.Text = strfrmProzessor(64)
        lblSumme1.Text = strfrmProzessor(65)
        lblOffset.Text = strfrmProzessor(66)
        cmdRezise.Text = strfrmProzessor(67)
        fraWerkzeugTabelle.Text = strfrmProzessor(72)
        lblWerkzeug1.Text = strfrmProzessor(73)
        lblWerkzeug2.Text = strfrmProzessor(74)
        lblWerkzeug3.Text = strfrmProzessor(75)
        lblWerkzeug4.Text = strfrmProzessor(76)
        lblWerkzeug5.Text = strfrmProzessor(77)
        lblWerkzeug6.Text = strfrmProzessor(78)
        lblWerkzeug7.Text = strfrmProzessor(79)
        lblWerkzeug8.Text = strfrmProzessor(80)
        lblWerkzeug9.Text = strfrmProzessor(81)
        lblWerkzeug10.Text = strfrmProzessor(82)
        cmdEinsetzen1.Text = strfrmProzessor(83)
        cmdEinsetzen2.Text = strfrmProzessor(83)
        cmdEinsetzen3.Text = strfrmProzessor(83)
        cmdEinsetzen4.Text = strfrmProzessor(83)
        cmdEinsetzen5.Text = strfrmProzessor(83)
        cmdEinsetzen6.Text = strfrmProzessor(83)
        cmdEinsetzen7.Text = strfrmProzessor(83)
        cmdEinsetzen8.Text = strfrmProzessor(83)
        cmdEinsetzen9.Text = strfrmProzessor(83)
        cmdEinsetzen10.Text = strfrmProzessor(83)
    End Sub
    Public Sub ToggleAbsInc(ByVal Kanal As Byte)
        ' Channels whose processor is disabled are left untouched, and no FormUpdate runs for
        ' them.
        If Not ProzessorEnable(Kanal) Then Exit Sub
        If blnAbsolute(Kanal) = True Then
            'Umschalten von Absolutmodus in Relativmodus
            blnAbsolute(Kanal) = False
            ' The value being left is parked in its own slot before the other mode's stored value
            ' is loaded. Example: absolute, Offset 5, RelativeOffset 2 gives AbsoluteOffset 5 and
            ' Offset 2, and switching back gives Offset 5 again.
            AbsoluteOffset(Kanal) = Offset(Kanal)
            Offset(Kanal) = RelativeOffset(Kanal)
        Else
            'Umschalten von Relativ in Absolutmodus
            blnAbsolute(Kanal) = True
            RelativeOffset(Kanal) = Offset(Kanal)
            Offset(Kanal) = AbsoluteOffset(Kanal)
        End If
        'Übernahme des Modus in alle Kanäle, die so gesetzt sind (Funktionstaste)
        For x As Byte = 1 To 6
            'Kanal nur behandeln, wenn links überhaupt aktiv ist
            If blnAbsAll(x) = True Then
                ' Only channels flagged in blnAbsAll whose mode differs are switched, so calling
                ' again never swaps an already matching channel a second time. The triggering
                ' channel is skipped because it was switched above.
                If x <> Kanal AndAlso blnAbsolute(x) <> blnAbsolute(Kanal) Then
                    blnAbsolute(x) = blnAbsolute(Kanal)
                    If blnAbsolute(x) = False Then
                        AbsoluteOffset(x) = Offset(x)
                        Offset(x) = RelativeOffset(x)
                    Else
                        RelativeOffset(x) = Offset(x)
                        Offset(x) = AbsoluteOffset(x)
                    End If
                End If
            End If
        Next x
        ' FormUpdate is called here even if the form has not finished loading, unlike the other
        ' toggles.
        FormUpdate()
    End Sub
    Public Sub ToggleCountDirection(ByVal Kanal As Byte)

        Dim localOffset As Decimal
        Dim ProzessorResultClient As Decimal

        If Not ProzessorEnable(Kanal) Then Exit Sub
        'Sichern des akt. Wertes des Offsets und des Prozessorergebnisses
        localOffset = Offset(Kanal)
        ' The result must be read before Multiplikator changes, because afterwards the processor
        ' would report it with the new sign.
        ProzessorResultClient = ProzessorResultohneWerkzeugOffset(Kanal)
        'Umpolen
        Multiplikator(Kanal) = -Multiplikator(Kanal)
        'Reset um die Zählrichtung anzupassen
        Reset(Kanal)
        'Hinzufügen des gesicherten Prozessorergebnisses
        Offset(Kanal) = Offset(Kanal) + ProzessorResultClient
        'Einstellen auf relativ oder absolut gemäß gesetztem Merker
        If blnAbsolute(Kanal) = True Then
            ' In absolute mode the relative value waiting in storage gets the same shift as
            ' Offset, so switching to relative later continues from the current reading.
            RelativeOffset(Kanal) = RelativeOffset(Kanal) + ProzessorResultClient
        Else
            'Verrechnete Differenz aus absolutem offset zum relativen rückrechnen
            'und mit akt. relativem offset addieren
            AbsoluteOffset(Kanal) = AbsoluteOffset(Kanal) + Offset(Kanal) - localOffset
        End If
        If IsfrmProzessorLoaded = True Then FormUpdate()
    End Sub
    Public Sub ToggleUnits(ByVal Kanal As Byte)
        Dim localOffset As Decimal
        Dim ProzessorResultClient As Decimal
        Dim localmodus As Boolean

        If Not ProzessorEnable(Kanal) Then Exit Sub
        'Sichern des akt. Wertes des Offsets und des Prozessorergebnisses
        localOffset = Offset(Kanal)
        ProzessorResultClient = ProzessorResultohneWerkzeugOffset(Kanal)
        'Neues SystemUnit wird genommen, damit alle Offset/add_offset-Werte konvertiert werden können
        localmodus = optMm_checked(Kanal)
        ' The six cases differ only in which frmSystemstatus controls they use. Each one switches
        ' on the channel's units checkbox if it is enabled and unchecked, inverts the mm/inch
        ' radio pair, and copies the new state into optMm_checked and optInch_checked.
        Select Case Kanal
            Case 1
                With frmSystemstatus
                    If ckbUnits_enabled(1) <> 0 Then
                        If ckbUnits_checkstate(1) = 0 Then
                            ckbUnits_checkstate(1) = 1
                            .ckbKanal1units.CheckState = CheckState.Checked
                        End If
                    End If
                    .optKanal1mm.Checked = Not optMm_checked(Kanal)
                    .optKanal1inch.Checked = Not .optKanal1mm.Checked
                    optMm_checked(Kanal) = .optKanal1mm.Checked
                    optInch_checked(Kanal) = .optKanal1inch.Checked
                End With
            Case 2
                With frmSystemstatus
                    If ckbUnits_enabled(2) <> 0 Then
                        If ckbUnits_checkstate(2) = 0 Then
                            ckbUnits_checkstate(2) = 1
                            .ckbKanal2units.CheckState = CheckState.Checked
                        End If
                    End If
                    .optKanal2mm.Checked = Not optMm_checked(Kanal)
                    .optKanal2inch.Checked = Not .optKanal2mm.Checked
                    optMm_checked(Kanal) = .optKanal2mm.Checked
                    optInch_checked(Kanal) = .optKanal2inch.Checked
                End With
            Case 3
                With frmSystemstatus
                    If ckbUnits_enabled(3) <> 0 Then
                        If ckbUnits_checkstate(3) = 0 Then
                            ckbUnits_checkstate(3) = 1
                            .ckbKanal3units.CheckState = CheckState.Checked
                        End If
                    End If
                    .optKanal3mm.Checked = Not optMm_checked(Kanal)
                    .optKanal3inch.Checked = Not .optKanal3mm.Checked
                    optMm_checked(Kanal) = .optKanal3mm.Checked
                    optInch_checked(Kanal) = .optKanal3inch.Checked
                End With
            Case 4
                With frmSystemstatus
                    If ckbUnits_enabled(4) <> 0 Then
                        If ckbUnits_checkstate(4) = 0 Then
                            ckbUnits_checkstate(4) = 1
                            .ckbKanal4units.CheckState = CheckState.Checked
                        End If
                    End If
                    .optKanal4mm.Checked = Not optMm_checked(Kanal)
                    .optKanal4inch.Checked = Not .optKanal4mm.Checked
                    optMm_checked(Kanal) = .optKanal4mm.Checked
                    optInch_checked(Kanal) = .optKanal4inch.Checked
                End With
            Case 5
                With frmSystemstatus
                    If ckbUnits_enabled(5) <> 0 Then
                        If ckbUnits_checkstate(5) = 0 Then
                            ckbUnits_checkstate(5) = 1
                            .ckbKanal5units.CheckState = CheckState.Checked
                        End If
                    End If
                    .optKanal5mm.Checked = Not optMm_checked(Kanal)
                    .optKanal5inch.Checked = Not .optKanal5mm.Checked
                    optMm_checked(Kanal) = .optKanal5mm.Checked
                    optInch_checked(Kanal) = .optKanal5inch.Checked
                End With
            Case 6
                With frmSystemstatus
                    If ckbUnits_enabled(6) <> 0 Then
                        If ckbUnits_checkstate(6) = 0 Then
                            ckbUnits_checkstate(6) = 1
                            .ckbKanal6units.CheckState = CheckState.Checked
                        End If
                    End If
                    .optKanal6mm.Checked = Not optMm_checked(Kanal)
                    .optKanal6inch.Checked = Not .optKanal6mm.Checked
                    optMm_checked(Kanal) = .optKanal6mm.Checked
                    optInch_checked(Kanal) = .optKanal6inch.Checked
                End With
        End Select
        ' Waits 50 ms on the calling thread before Offset is rebuilt.
        Threading.Thread.Sleep(50)
        'Aufruf der Prozessorfunktion, die dann unter AddOffsets die Werte berechnet
        'Den offset daher von errechnetem Wert (ohne Kompensationswerte) wieder abziehen
        Offset(Kanal) = -1 * Multiplikator(Kanal) * ValIP(GlobalKanal(Kanal))
        ' Offset is rebuilt from the raw channel value (GlobalKanal), the processor output and the
        ' current tool and point offsets, and Prozessor is called again while this happens.
        ' SetValue uses the same four steps.
        Offset(Kanal) = Offset(Kanal) - ValIP(Prozessor(Kanal, GlobalKanal(Kanal)))
        Offset(Kanal) = Offset(Kanal) + AktualWerkzeugOffset(Kanal) + AktualPointOffset(Kanal)
        Offset(Kanal) = Offset(Kanal) - ValIP(Prozessor(Kanal, GlobalKanal(Kanal))) + AktualWerkzeugOffset(Kanal) + AktualPointOffset(Kanal)
        'Umpolen auf lokale Einheiten und addieren der alten Offserdifferenz passend zur eingestellten Abs/Rel-Funktion
        If localmodus = True Then
            'vorher mm
            Offset(Kanal) = Offset(Kanal) + (ProzessorResultClient / 25.4)
            ' Both stored mode values are converted too, so a later ToggleAbsInc loads a value in
            ' the new unit. Example: 50.8 mm becomes 2 inch, and 2 inch becomes 50.8 mm on the way
            ' back.
            AbsoluteOffset(Kanal) = AbsoluteOffset(Kanal) / 25.4
            RelativeOffset(Kanal) = RelativeOffset(Kanal) / 25.4
        Else
            'vorher inch
            Offset(Kanal) = Offset(Kanal) + (ProzessorResultClient * 25.4)
            AbsoluteOffset(Kanal) = AbsoluteOffset(Kanal) * 25.4
            RelativeOffset(Kanal) = RelativeOffset(Kanal) * 25.4
        End If
        If IsfrmProzessorLoaded = True Then
            FormUpdate()
        End If
        ' frmOffsets is refreshed every time, whether or not this form is loaded.
        frmOffsets.FormUpdate()
    End Sub
    Public Sub ToggleDiameterMode(ByVal Kanal As Byte)
        'Umschalten der Halb/Ganz-Einstellung im Prozessor
        Dim localOffset As Decimal
        Dim ProzessorResultClient As Decimal

        If Not ProzessorEnable(Kanal) Then Exit Sub
        'Sichern des akt. Wertes des Offsets und des Prozessorergebnisses
        localOffset = Offset(Kanal)
        ProzessorResultClient = ProzessorResultohneWerkzeugOffset(Kanal)
        'Umpolen
        If blnDiameterMode(Kanal) = True Then
            ' The flag's current value picks the factor: True doubles it and False halves it. An
            ' alternating pair of calls therefore returns to the start, for example 1.5 to 3 to
            ' 1.5.
            Multiplikator(Kanal) = 2 * Multiplikator(Kanal)
        Else
            Multiplikator(Kanal) = 0.5 * Multiplikator(Kanal)
        End If
        'Reset um die Zählrichtung anzupassen
        Reset(Kanal)
        'Hinzufügen des gesicherten Prozessorergebnisses
        Offset(Kanal) = Offset(Kanal) + ProzessorResultClient
        'Einstellen auf relativ oder absolut gemäß gesetztem Merker
        If blnAbsolute(Kanal) = True Then
            ' As in ToggleCountDirection, the saved result is added to the stored value of the
            ' inactive mode so the reading continues after the factor change.
            RelativeOffset(Kanal) = RelativeOffset(Kanal) + ProzessorResultClient
        Else
            'Verrechnete Differenz aus absolutem offset zum relativen rückrechnen
            'und mit akt. relativem offset addieren
            AbsoluteOffset(Kanal) = AbsoluteOffset(Kanal) + Offset(Kanal) - localOffset
        End If
        If IsfrmProzessorLoaded = True Then FormUpdate()
    End Sub
    ''' <summary>
    ''' Presets the channel to Value, with no ProzessorEnable check, by rebuilding Offset from the
    ''' raw channel data and adding Value.
    ''' </summary>
    Public Sub SetValue(ByVal Kanal As Byte, ByVal Value As Decimal)
        Dim localOffset As Decimal

        'Sichern des akt. Wertes des Offsets
        localOffset = Offset(Kanal)
        Offset(Kanal) = -1 * Multiplikator(Kanal) * ValIP(GlobalKanal(Kanal))
        Offset(Kanal) = Offset(Kanal) - ValIP(Prozessor(Kanal, GlobalKanal(Kanal)))
        Offset(Kanal) = Offset(Kanal) + AktualWerkzeugOffset(Kanal) + AktualPointOffset(Kanal)
        Offset(Kanal) = Offset(Kanal) - ValIP(Prozessor(Kanal, GlobalKanal(Kanal))) + AktualWerkzeugOffset(Kanal) + AktualPointOffset(Kanal)
        'Hinzufügen des vorgegebenen Wertes
        Offset(Kanal) = Offset(Kanal) + Value
        'Verrechnete Differenz aus absolutem offset zum relativen rückrechnen
        'und mit akt. relativem offset addieren
        localOffset = localOffset - Offset(Kanal)
        'Einstellen auf relativ oder absolut gemäß gesetztem Merker
        If blnAbsolute(Kanal) = True Then
            ' localOffset now holds old minus new Offset, so subtracting it adds the change to the
            ' stored relative value. Example: old 4 and new 9 give RelativeOffset plus 5. In
            ' relative mode the stored absolute value is left as it was.
            RelativeOffset(Kanal) = RelativeOffset(Kanal) - localOffset
        End If
        If IsfrmProzessorLoaded = True Then FormUpdate()
    End Sub
    Private Sub tmrStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStart.Tick
        ' On the first tick the timer marks the form as loaded and stops itself. From then on the
        ' toggles refresh the form, and until then they skip FormUpdate.
        If Not IsfrmProzessorLoaded Then
            IsfrmProzessorLoaded = True
            tmrStart.Enabled = False
        End If
    End Sub
End Class
