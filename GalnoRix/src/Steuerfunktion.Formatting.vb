' Formats the latest readings of up to six measurement channels into display text once the
' channel-ready value parses to 6 and no receive is in progress. For each channel in turn it picks
' a unit label and runs whichever formatter matches the channel's type string or analog flag. It
' then applies that channel's separator and unit-stripping settings and adjusts the mm/inch option
' flags. The result moves through OutputText, GlobalKanal, Prozessor and NPGlobalKanal into
' strKeyData, and a numeric unit code is stored in GlobalUnitsKanal. Shared values such as
' einheitTypA, nA and nB are overwritten channel by channel, so after the pass they hold whatever
' the last matching channel set. A one-time dialog at the end reports a nonzero AllesOk and can
' request re-initialisation.
Imports GalnoRix.STRINGFUNCTIONS

Partial Module STEUERFUNKTION

	''' <summary>
	''' Runs the whole six-channel pass and returns nothing. It reads configuration arrays indexed 1
	''' to 6 and writes its results back into shared module arrays, so callers read GlobalKanal,
	''' strKeyData and GlobalUnitsKanal after it returns.
	''' </summary>
	Public Sub Verarbeiten()
		' Stays at the Integer default 0 unless the disconnect box is shown in this call, so the
		' re-initialisation test at the end reacts only to a real answer.
		Dim AntwortDialogBox As Integer
        ' Used only as the constant True in the Case labels below, so "Case IstKalibriert" matches
        ' exactly when RotaryEnabled(n) is True.
        Dim IstKalibriert As Boolean = True 'für die Fallunterscheidung
		' Val reads only the leading number of kanalfertig; text that does not start with digits
		' yields 0, so nothing is formatted until it reads as 6.
		If Val(kanalfertig) = 6 Then
			' While EmfangenBusy is set, the whole pass is skipped, including the disconnect
			' dialog at the end.
			If Not EmfangenBusy Then
                ' Sets the shared unit label for channel 1 before its formatters run: degrees for
                ' a rotary channel, otherwise mm or inch from the mm option.
                Select Case RotaryEnabled(1)
                    Case False
                        If optMm_checked(1) = True Then
                            einheitTypA = "mm"
                        Else
                            einheitTypA = "inch"
                        End If
                    Case IstKalibriert '= True
                        einheitTypA = "°"
                End Select
				' The type tests are separate If blocks, not ElseIf. If several match, for example
				' an analog adapter plus a type string, the last one run overwrites OutputText(1).
				' The spaces around the name are part of the compared text.
				If typKanal1AB = " BIN6 " Then 'Typ 3
                ' BIN6 and the "Mitutoyo" type set the units flag to 255, while 21BIT, QUAD and
                ' analog set it to 0. Types A and B leave it unchanged.
                ckbUnits_enabled(1) = 255
				' nA grows by 6 per channel: 5, 11, 17, 23, 29, 35 for channels 1 to 6, that is 5
				' + 6 × (n − 1).
				nA = 5
                ' The formatter gets the units checkbox state and the mm option, and its text is
                ' then passed through Trennzeichensetzen with this channel's separator setting
                ' from ckbTz_text.
                OutputText(1) = Trennzeichensetzen(TypBIN6(ckbUnits_checkstate(1), optMm_checked(1)), ckbTz_text(1))
                OutputText(1) = Killunits(OutputText(1), ckbUs_checkstate(1)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                ' State 0 forces the mm/inch pair to SetoptUnits and locks both options, state 1
                ' unlocks them, and any other state leaves them as they were.
                Select Case ckbUnits_checkstate(1)
                    Case 0
                        optMm_checked(1) = SetoptUnits
                        ' Keeps the pair exclusive: inch is set to the negation of mm whenever the
                        ' choice is forced.
                        optInch_checked(1) = Not optMm_checked(1)
                        optMm_enabled(1) = False
                        optInch_enabled(1) = False
                    Case 1
                        optMm_enabled(1) = True
                        optInch_enabled(1) = True
                End Select
            End If


            ' 21BIT depends only on the mm option. The units checkbox is disabled and both unit
            ' options stay selectable.
            If typKanal1AB = " 21BIT " Then 'Typ 3
                ckbUnits_enabled(1) = 0
                nA = 5 'neue laenge !!
                OutputText(1) = Trennzeichensetzen(Typ21BIT(optMm_checked(1)), ckbTz_text(1))
                OutputText(1) = Killunits(OutputText(1), ckbUs_checkstate(1)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(1) = True
                optInch_enabled(1) = True
            End If

            ' Same handling as 21BIT, only with the QUAD formatter.
            If typKanal1AB = " QUAD " Then 'Typ 2
                ckbUnits_enabled(1) = 0
                nA = 5
                OutputText(1) = Trennzeichensetzen(TypQUAD(optMm_checked(1)), ckbTz_text(1))
                OutputText(1) = Killunits(OutputText(1), ckbUs_checkstate(1)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(1) = True
                optInch_enabled(1) = True
            End If

				' Tested by a flag instead of the type string, so it can run in addition to a type
				' match. The "Mitutoyo", A and B tests come after it and can still overwrite its
				' text.
				If AnalogAdapter(1) = True Then
					ckbUnits_enabled(1) = 0
					nA = 5
					OutputText(1) = Trennzeichensetzen(TypANLOG(optMm_checked(1)), ckbTz_text(1))
					' Passes a fixed 0 instead of ckbUs_checkstate(1), so the configured strip
					' setting does not reach Killunits for analog channels.
					OutputText(1) = Killunits(OutputText(1), 0) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					' Both unit options are locked for analog input without changing which one is
					' selected.
					optMm_enabled(1) = False
					optInch_enabled(1) = False
				End If

				' Handled like BIN6: units flag 255 and the same checkbox-driven option locking
				' after formatting.
				If typKanal1AB = "Mitutoyo" Then 'Mitutoyo
					ckbUnits_enabled(1) = 255
					nA = 5
					OutputText(1) = Trennzeichensetzen(TypMitutoyo(ckbUnits_checkstate(1), optMm_checked(1)), ckbTz_text(1))
					OutputText(1) = Killunits(OutputText(1), ckbUs_checkstate(1)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					Select Case ckbUnits_checkstate(1)
						Case 0
							optMm_checked(1) = SetoptUnits
							optInch_checked(1) = Not optMm_checked(1)
							optMm_enabled(1) = False
							optInch_enabled(1) = False
						Case 1
							optMm_enabled(1) = True
							optInch_enabled(1) = True
					End Select
				End If

				' TypA takes no arguments, so its output does not see this channel's unit
				' settings, and the option flags are left untouched.
				If typKanal1AB = "A" Then 'Mahr
					nA = 5
					OutputText(1) = Trennzeichensetzen(TypA(), ckbTz_text(1))
					OutputText(1) = Killunits(OutputText(1), ckbUs_checkstate(1)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If

				' Type B sets nB instead of nA. nB runs 2, 6, 10, 14, 18, 22 for channels 1 to 6,
				' that is 2 + 4 × (n − 1).
				If typKanal1AB = "B" Then 'Mahr
					nB = 2
					OutputText(1) = Trennzeichensetzen(TypB(ckbUnits_checkstate(1), optMm_checked(1)), ckbTz_text(1))
					OutputText(1) = Killunits(OutputText(1), ckbUs_checkstate(1)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If

				' Same locking rule as the Select Case used for BIN6, written as two separate
				' tests that both require type B.
				If typKanal1AB = "B" And ckbUnits_checkstate(1) = 0 Then
					optMm_checked(1) = SetoptUnits
					optInch_checked(1) = Not optMm_checked(1)
					optMm_enabled(1) = False
					optInch_enabled(1) = False
				End If
				If typKanal1AB = "B" And ckbUnits_checkstate(1) = 1 Then
					optMm_enabled(1) = True
					optInch_enabled(1) = True
				End If
                ' Runs after every formatter, so it overrides any text. For example, Val("250") =
                ' 250 > 200 gives "N.C.", while a non-numeric typKanal1 reads as 0 and keeps the
                ' formatted text.
                If Val(typKanal1) > 200 Then OutputText(1) = "N.C."

                ' Fixed chain per channel: GlobalKanal keeps the formatted text, Prozessor(1, …)
                ' derives NPGlobalKanal from it, and strKeyData receives that processed value.
                GlobalKanal(1) = OutputText(1)
				NPGlobalKanal(1) = Prozessor(1, GlobalKanal(1))
				strKeyData(1) = NPGlobalKanal(1)
            ' Unit code is 5 for a rotary channel, otherwise InvertCBool(optInch_checked(1)) + 1.
            ' It uses the option state after the locking above, so a forced SetoptUnits choice is
            ' reflected.
            If RotaryEnabled(1) = True Then GlobalUnitsKanal(1) = 5 Else GlobalUnitsKanal(1) = InvertCBool(optInch_checked(1)) + 1
            ' Checked last, so an ANLOG adapter type yields 6 even on a rotary channel.
            ' AdapterType is a different array from the AnalogAdapter flag tested earlier.
            If AdapterType(1) = " ANLOG " Then GlobalUnitsKanal(1) = 6
            '************************************************************************************************
            '************************************************************************************************

            Select Case RotaryEnabled(2)
                ' Channel 2 repeats channel 1's steps with index 2. einheitTypA is overwritten
                ' here, so channel 1's label is no longer held.
                Case False
                    If optMm_checked(2) = True Then
                        einheitTypA = "mm"
                    Else
                        einheitTypA = "inch"
                    End If
                Case IstKalibriert '= True
                    einheitTypA = "°"
            End Select
            ' Channel 2 BIN6 sets nA to 11 (5 + 6 × 1).
            If typKanal2AB = " BIN6 " Then 'Typ 1
            ckbUnits_enabled(2) = 255
				nA = 11
            OutputText(2) = Trennzeichensetzen(TypBIN6(ckbUnits_checkstate(2), optMm_checked(2)), ckbTz_text(2))
            OutputText(2) = Killunits(OutputText(2), ckbUs_checkstate(2)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt

            ' Only states 0 and 1 change the options; other states keep channel 2's current
            ' mm/inch flags.
            Select Case ckbUnits_checkstate(2)
                Case 0
                    optMm_checked(2) = SetoptUnits
                    optInch_checked(2) = Not optMm_checked(2)
                    optMm_enabled(2) = False
                    optInch_enabled(2) = False
                Case 1
                    optMm_enabled(2) = True
                    optInch_enabled(2) = True
            End Select
            End If

            ' 21BIT for channel 2 also sets nA to 11 and leaves both unit options enabled.
            If typKanal2AB = " 21BIT " Then 'Typ
                ckbUnits_enabled(2) = 0
                nA = 11
                OutputText(2) = Trennzeichensetzen(Typ21BIT(optMm_checked(2)), ckbTz_text(2))
                OutputText(2) = Killunits(OutputText(2), ckbUs_checkstate(2)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(2) = True
                optInch_enabled(2) = True
            End If

            If typKanal2AB = " QUAD " Then 'Typ 2
                ckbUnits_enabled(2) = 0
                nA = 11
                OutputText(2) = Trennzeichensetzen(TypQUAD(optMm_checked(2)), ckbTz_text(2))
                OutputText(2) = Killunits(OutputText(2), ckbUs_checkstate(2)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(2) = True
                optInch_enabled(2) = True
            End If

				' As with channel 1, the analog test sits between the type-string tests, so block
				' order decides which text survives.
				If AnalogAdapter(2) = True Then
					ckbUnits_enabled(2) = 0
					nA = 11
					OutputText(2) = Trennzeichensetzen(TypANLOG(optMm_checked(2)), ckbTz_text(2))
					' The fixed 0 again bypasses ckbUs_checkstate(2) for analog text.
					OutputText(2) = Killunits(OutputText(2), 0) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					optMm_enabled(2) = False
					optInch_enabled(2) = False
				End If
				' Units flag 255 for this type, like BIN6, with the checkbox deciding whether the
				' options are locked.
				If typKanal2AB = "Mitutoyo" Then 'Mitutoyo
					ckbUnits_enabled(2) = 255
					nA = 11
					OutputText(2) = Trennzeichensetzen(TypMitutoyo(ckbUnits_checkstate(2), optMm_checked(2)), ckbTz_text(2))
					OutputText(2) = Killunits(OutputText(2), ckbUs_checkstate(2)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					Select Case ckbUnits_checkstate(2)
						Case 0
							optMm_checked(2) = SetoptUnits
							optInch_checked(2) = Not optMm_checked(2)
							optMm_enabled(2) = False
							optInch_enabled(2) = False
						Case 1
							optMm_enabled(2) = True
							optInch_enabled(2) = True
					End Select
				End If

				' Type A on channel 2 also uses nA = 11.
				If typKanal2AB = "A" Then 'Mahr
					nA = 11
					OutputText(2) = Trennzeichensetzen(TypA(), ckbTz_text(2))
					OutputText(2) = Killunits(OutputText(2), ckbUs_checkstate(2)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If

				' nB = 6 for channel 2 (2 + 4 × 1).
				If typKanal2AB = "B" Then 'Mahr
					nB = 6
					OutputText(2) = Trennzeichensetzen(TypB(ckbUnits_checkstate(2), optMm_checked(2)), ckbTz_text(2))
					OutputText(2) = Killunits(OutputText(2), ckbUs_checkstate(2)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If

				If typKanal2AB = "B" And ckbUnits_checkstate(2) = 0 Then
					optMm_checked(2) = SetoptUnits
					optInch_checked(2) = Not optMm_checked(2)
					optMm_enabled(2) = False
					optInch_enabled(2) = False
				End If
				If typKanal2AB = "B" And ckbUnits_checkstate(2) = 1 Then
					optMm_enabled(2) = True
					optInch_enabled(2) = True
				End If
                ' Same override as channel 1, tested on typKanal2 rather than typKanal2AB.
                If Val(typKanal2) > 200 Then OutputText(2) = "N.C."
                GlobalKanal(2) = OutputText(2)
				' Prozessor is given the channel number along with the text, so it knows which
				' channel the value belongs to.
				NPGlobalKanal(2) = Prozessor(2, GlobalKanal(2))
				strKeyData(2) = NPGlobalKanal(2)
            GlobalUnitsKanal(2) = InvertCBool(optInch_checked(2)) + 1
            ' A rotary channel gets 5, otherwise InvertCBool(optInch_checked(2)) + 1. The ANLOG
            ' test below can still replace either with 6.
            If RotaryEnabled(2) = True Then GlobalUnitsKanal(2) = 5 Else GlobalUnitsKanal(2) = InvertCBool(optInch_checked(2)) + 1
            If AdapterType(2) = " ANLOG " Then GlobalUnitsKanal(2) = 6
            '************************************************************************************************
            '************************************************************************************************
            Select Case RotaryEnabled(3)
                ' Channel 3 starts here. The label follows the same rotary/mm/inch rule with index
                ' 3.
                Case False
                    If optMm_checked(3) = True Then
                        einheitTypA = "mm"
                    Else
                        einheitTypA = "inch"
                    End If
                Case IstKalibriert '= True
                    einheitTypA = "°"

            End Select
            ' Channel 3 BIN6 sets nA to 17 (5 + 6 × 2).
            If typKanal3AB = " BIN6 " Then 'Typ 1
            ckbUnits_enabled(3) = 255
				nA = 17
            OutputText(3) = Trennzeichensetzen(TypBIN6(ckbUnits_checkstate(3), optMm_checked(3)), ckbTz_text(3))
            OutputText(3) = Killunits(OutputText(3), ckbUs_checkstate(3)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
            ' Forced choice for state 0 comes from SetoptUnits, the same source used for every
            ' channel.
            Select Case ckbUnits_checkstate(3)
                Case 0
                    optMm_checked(3) = SetoptUnits
                    optInch_checked(3) = Not optMm_checked(3)
                    optMm_enabled(3) = False
                    optInch_enabled(3) = False
                Case 1
                    optMm_enabled(3) = True
                    optInch_enabled(3) = True
            End Select
            End If

            ' nA is 17 for every type-string branch of channel 3 except B.
            If typKanal3AB = " 21BIT " Then 'Typ 2
                ckbUnits_enabled(3) = 0
                nA = 17
                OutputText(3) = Trennzeichensetzen(Typ21BIT(optMm_checked(3)), ckbTz_text(3))
                OutputText(3) = Killunits(OutputText(3), ckbUs_checkstate(3)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(3) = True
                optInch_enabled(3) = True
            End If

            If typKanal3AB = " QUAD " Then 'Typ 2
                ckbUnits_enabled(3) = 0
                nA = 17
                OutputText(3) = Trennzeichensetzen(TypQUAD(optMm_checked(3)), ckbTz_text(3))
                OutputText(3) = Killunits(OutputText(3), ckbUs_checkstate(3)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(3) = True
                optInch_enabled(3) = True
            End If

				' The analog flag for channel 3 can run together with a type match. Later blocks
				' win.
				If AnalogAdapter(3) = True Then
					ckbUnits_enabled(3) = 0
					nA = 17
					OutputText(3) = Trennzeichensetzen(TypANLOG(optMm_checked(3)), ckbTz_text(3))
					OutputText(3) = Killunits(OutputText(3), 0) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					optMm_enabled(3) = False
					optInch_enabled(3) = False
				End If
				' For channel 3, this type locks or unlocks the options from
				' ckbUnits_checkstate(3) after formatting.
				If typKanal3AB = "Mitutoyo" Then 'Mitutoyo
					ckbUnits_enabled(3) = 255
					nA = 17
					OutputText(3) = Trennzeichensetzen(TypMitutoyo(ckbUnits_checkstate(3), optMm_checked(3)), ckbTz_text(3))
					OutputText(3) = Killunits(OutputText(3), ckbUs_checkstate(3)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					Select Case ckbUnits_checkstate(3)
						Case 0
							optMm_checked(3) = SetoptUnits
							optInch_checked(3) = Not optMm_checked(3)
							optMm_enabled(3) = False
							optInch_enabled(3) = False
						Case 1
							optMm_enabled(3) = True
							optInch_enabled(3) = True
					End Select
				End If
				' Type A keeps nA = 17 for channel 3.
				If typKanal3AB = "A" Then 'Mahr
					nA = 17
					OutputText(3) = Trennzeichensetzen(TypA(), ckbTz_text(3))
					OutputText(3) = Killunits(OutputText(3), ckbUs_checkstate(3)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If

				' nB = 10 for channel 3 (2 + 4 × 2).
				If typKanal3AB = "B" Then 'Mahr
					nB = 10
					OutputText(3) = Trennzeichensetzen(TypB(ckbUnits_checkstate(3), optMm_checked(3)), ckbTz_text(3))
					OutputText(3) = Killunits(OutputText(3), ckbUs_checkstate(3)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If


				' Locking for type B depends on the checkbox state read after formatting, so the
				' formatter sees the option values from before this pass's forcing.
				If typKanal3AB = "B" And ckbUnits_checkstate(3) = 0 Then
					optMm_checked(3) = SetoptUnits
					optInch_checked(3) = Not optMm_checked(3)
					optMm_enabled(3) = False
					optInch_enabled(3) = False
				End If
				If typKanal3AB = "B" And ckbUnits_checkstate(3) = 1 Then
					optMm_enabled(3) = True
					optInch_enabled(3) = True
				End If
                ' The "N.C." override happens before GlobalKanal is set, so Prozessor receives
                ' "N.C." for such channels.
                If Val(typKanal3) > 200 Then OutputText(3) = "N.C."
                GlobalKanal(3) = OutputText(3)
				' Processed value for channel 3 goes to NPGlobalKanal(3) and then strKeyData(3).
				NPGlobalKanal(3) = Prozessor(3, GlobalKanal(3))
				strKeyData(3) = NPGlobalKanal(3)
            GlobalUnitsKanal(3) = InvertCBool(optInch_checked(3)) + 1
                ' Example: non-rotary with inch unchecked gives InvertCBool(False) + 1, and rotary
                ' gives 5 regardless of the options.
                If RotaryEnabled(3) = True Then GlobalUnitsKanal(3) = 5 Else GlobalUnitsKanal(3) = InvertCBool(optInch_checked(3)) + 1
            ' ANLOG on channel 3 sets the code to 6 last.
            If AdapterType(3) = " ANLOG " Then GlobalUnitsKanal(3) = 6
            '************************************************************************************************
            '************************************************************************************************

            Select Case RotaryEnabled(4)
                ' Channel 4 uses the same label rule. The "°" label applies only when
                ' RotaryEnabled(4) is True.
                Case False
                    If optMm_checked(4) = True Then
                        einheitTypA = "mm"
                    Else
                        einheitTypA = "inch"
                    End If
                Case IstKalibriert '= True
                    einheitTypA = "°"
            End Select
            ' Channel 4 BIN6 sets nA to 23 (5 + 6 × 3).
            If typKanal4AB = " BIN6 " Then 'Typ 1
            ckbUnits_enabled(4) = 255
				nA = 23
            OutputText(4) = Trennzeichensetzen(TypBIN6(ckbUnits_checkstate(4), optMm_checked(4)), ckbTz_text(4))
            OutputText(4) = Killunits(OutputText(4), ckbUs_checkstate(4)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
            Select Case ckbUnits_checkstate(4)
                Case 0
                    optMm_checked(4) = SetoptUnits
                    optInch_checked(4) = Not optMm_checked(4)
                    optMm_enabled(4) = False
                    optInch_enabled(4) = False
                Case 1
                    optMm_enabled(4) = True
                    optInch_enabled(4) = True
            End Select
            End If

            ' 21BIT on channel 4 uses nA = 23 and leaves both options enabled.
            If typKanal4AB = " 21BIT " Then 'Typ 2
                ckbUnits_enabled(4) = 0
                nA = 23
                OutputText(4) = Trennzeichensetzen(Typ21BIT(optMm_checked(4)), ckbTz_text(4))
                OutputText(4) = Killunits(OutputText(4), ckbUs_checkstate(4)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(4) = True
                optInch_enabled(4) = True
            End If

            ' QUAD on channel 4 matches 21BIT apart from the formatter called.
            If typKanal4AB = " QUAD " Then 'Typ 2
                ckbUnits_enabled(4) = 0
                nA = 23
                OutputText(4) = Trennzeichensetzen(TypQUAD(optMm_checked(4)), ckbTz_text(4))
                OutputText(4) = Killunits(OutputText(4), ckbUs_checkstate(4)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(4) = True
                optInch_enabled(4) = True
            End If

				' Analog handling for channel 4 disables the units checkbox and locks both
				' options.
				If AnalogAdapter(4) = True Then
					ckbUnits_enabled(4) = 0
					nA = 23
					OutputText(4) = Trennzeichensetzen(TypANLOG(optMm_checked(4)), ckbTz_text(4))
					OutputText(4) = Killunits(OutputText(4), 0) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					optMm_enabled(4) = False
					optInch_enabled(4) = False
				End If
				' Channel 4 with this type uses flag 255 and checkbox-driven locking.
				If typKanal4AB = "Mitutoyo" Then 'Mitutoyo
					ckbUnits_enabled(4) = 255
					nA = 23
					OutputText(4) = Trennzeichensetzen(TypMitutoyo(ckbUnits_checkstate(4), optMm_checked(4)), ckbTz_text(4))
					OutputText(4) = Killunits(OutputText(4), ckbUs_checkstate(4)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					Select Case ckbUnits_checkstate(4)
						Case 0
							optMm_checked(4) = SetoptUnits
							optInch_checked(4) = Not optMm_checked(4)
							optMm_enabled(4) = False
							optInch_enabled(4) = False
						Case 1
							optMm_enabled(4) = True
							optInch_enabled(4) = True
					End Select
				End If
				' nA = 23 again for type A.
				If typKanal4AB = "A" Then 'Mahr
					nA = 23
					OutputText(4) = Trennzeichensetzen(TypA(), ckbTz_text(4))
					OutputText(4) = Killunits(OutputText(4), ckbUs_checkstate(4)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If
				' nB = 14 for channel 4 (2 + 4 × 3).
				If typKanal4AB = "B" Then 'Mahr
					nB = 14
					OutputText(4) = Trennzeichensetzen(TypB(ckbUnits_checkstate(4), optMm_checked(4)), ckbTz_text(4))
					OutputText(4) = Killunits(OutputText(4), ckbUs_checkstate(4)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If

				If typKanal4AB = "B" And ckbUnits_checkstate(4) = 0 Then
					optMm_checked(4) = SetoptUnits
					optInch_checked(4) = Not optMm_checked(4)
					optMm_enabled(4) = False
					optInch_enabled(4) = False
				End If
				If typKanal4AB = "B" And ckbUnits_checkstate(4) = 1 Then
					optMm_enabled(4) = True
					optInch_enabled(4) = True
				End If
                ' typKanal4 above 200 replaces channel 4's text with "N.C.".
                If Val(typKanal4) > 200 Then OutputText(4) = "N.C."
                GlobalKanal(4) = OutputText(4)
				' NPGlobalKanal(4) is derived from GlobalKanal(4) and copied to strKeyData(4).
				NPGlobalKanal(4) = Prozessor(4, GlobalKanal(4))
				strKeyData(4) = NPGlobalKanal(4)
            GlobalUnitsKanal(4) = InvertCBool(optInch_checked(4)) + 1
            ' Unit code for channel 4 is 5 if rotary, else derived from optInch_checked(4).
            If RotaryEnabled(4) = True Then GlobalUnitsKanal(4) = 5 Else GlobalUnitsKanal(4) = InvertCBool(optInch_checked(4)) + 1
            If AdapterType(4) = " ANLOG " Then GlobalUnitsKanal(4) = 6

            '************************************************************************************************
            '************************************************************************************************
            Select Case RotaryEnabled(5)
                ' Channel 5 uses the label rule with index 5.
                Case False
                    If optMm_checked(5) = True Then
                        einheitTypA = "mm"
                    Else
                        einheitTypA = "inch"
                    End If
                Case IstKalibriert '= True
                    einheitTypA = "°"

            End Select
            ' Channel 5 BIN6 sets nA to 29 (5 + 6 × 4).
            If typKanal5AB = " BIN6 " Then 'Typ 1
            ckbUnits_enabled(5) = 255
				nA = 29
            OutputText(5) = Trennzeichensetzen(TypBIN6(ckbUnits_checkstate(5), optMm_checked(5)), ckbTz_text(5))
            OutputText(5) = Killunits(OutputText(5), ckbUs_checkstate(5)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
            Select Case ckbUnits_checkstate(5)
                Case 0
                    optMm_checked(5) = SetoptUnits
                    optInch_checked(5) = Not optMm_checked(5)
                    optMm_enabled(5) = False
                    optInch_enabled(5) = False
                Case 1
                    optMm_enabled(5) = True
                    optInch_enabled(5) = True
            End Select
            End If

            ' nA = 29 for 21BIT on channel 5.
            If typKanal5AB = " 21BIT " Then 'Typ 2
                ckbUnits_enabled(5) = 0
                nA = 29
                OutputText(5) = Trennzeichensetzen(Typ21BIT(optMm_checked(5)), ckbTz_text(5))
                OutputText(5) = Killunits(OutputText(5), ckbUs_checkstate(5)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(5) = True
                optInch_enabled(5) = True
            End If

            If typKanal5AB = " QUAD " Then 'Typ 2
                ckbUnits_enabled(5) = 0
                nA = 29
                OutputText(5) = Trennzeichensetzen(TypQUAD(optMm_checked(5)), ckbTz_text(5))
                OutputText(5) = Killunits(OutputText(5), ckbUs_checkstate(5)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(5) = True
                optInch_enabled(5) = True
            End If

				' The analog branch for channel 5 again ignores the configured strip setting.
				If AnalogAdapter(5) = True Then
					ckbUnits_enabled(5) = 0
					nA = 29
					OutputText(5) = Trennzeichensetzen(TypANLOG(optMm_checked(5)), ckbTz_text(5))
					OutputText(5) = Killunits(OutputText(5), 0) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					optMm_enabled(5) = False
					optInch_enabled(5) = False
				End If
				' Same flag and locking behaviour as BIN6 for channel 5.
				If typKanal5AB = "Mitutoyo" Then 'Mitutoyo
					ckbUnits_enabled(5) = 255
					nA = 29
					OutputText(5) = Trennzeichensetzen(TypMitutoyo(ckbUnits_checkstate(5), optMm_checked(5)), ckbTz_text(5))
					OutputText(5) = Killunits(OutputText(5), ckbUs_checkstate(5)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					Select Case ckbUnits_checkstate(5)
						Case 0
							optMm_checked(5) = SetoptUnits
							optInch_checked(5) = Not optMm_checked(5)
							optMm_enabled(5) = False
							optInch_enabled(5) = False
						Case 1
							optMm_enabled(5) = True
							optInch_enabled(5) = True
					End Select
				End If
				' Type A on channel 5 sets nA = 29.
				If typKanal5AB = "A" Then 'Mahr
					nA = 29
					OutputText(5) = Trennzeichensetzen(TypA(), ckbTz_text(5))
					OutputText(5) = Killunits(OutputText(5), ckbUs_checkstate(5)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If
				' nB = 18 for channel 5 (2 + 4 × 4).
				If typKanal5AB = "B" Then 'Mahr
					nB = 18
					OutputText(5) = Trennzeichensetzen(TypB(ckbUnits_checkstate(5), optMm_checked(5)), ckbTz_text(5))
					OutputText(5) = Killunits(OutputText(5), ckbUs_checkstate(5)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If

				If typKanal5AB = "B" And ckbUnits_checkstate(5) = 0 Then
					optMm_checked(5) = SetoptUnits
					optInch_checked(5) = Not optMm_checked(5)
					optMm_enabled(5) = False
					optInch_enabled(5) = False
				End If
				If typKanal5AB = "B" And ckbUnits_checkstate(5) = 1 Then
					optMm_enabled(5) = True
					optInch_enabled(5) = True
				End If
                ' Non-numeric typKanal5 reads as 0 and keeps the formatted text.
                If Val(typKanal5) > 200 Then OutputText(5) = "N.C."
                GlobalKanal(5) = OutputText(5)
				NPGlobalKanal(5) = Prozessor(5, GlobalKanal(5))
				strKeyData(5) = NPGlobalKanal(5)
            GlobalUnitsKanal(5) = InvertCBool(optInch_checked(5)) + 1
            ' The ANLOG test that follows can still change channel 5's code to 6.
            If RotaryEnabled(5) = True Then GlobalUnitsKanal(5) = 5 Else GlobalUnitsKanal(5) = InvertCBool(optInch_checked(5)) + 1
            If AdapterType(5) = " ANLOG " Then GlobalUnitsKanal(5) = 6
            '************************************************************************************************
            '************************************************************************************************

            Select Case RotaryEnabled(6)
                ' Channel 6 is the last channel. After it, einheitTypA holds channel 6's label.
                Case False
                    If optMm_checked(6) = True Then
                        einheitTypA = "mm"
                    Else
                        einheitTypA = "inch"
                    End If
                Case IstKalibriert '= True
                    einheitTypA = "°"

            End Select
            ' Channel 6 BIN6 sets nA to 35 (5 + 6 × 5), the last value nA can take in this pass.
            If typKanal6AB = " BIN6 " Then 'Typ 1
            ckbUnits_enabled(6) = 255
				nA = 35
            OutputText(6) = Trennzeichensetzen(TypBIN6(ckbUnits_checkstate(6), optMm_checked(6)), ckbTz_text(6))
            OutputText(6) = Killunits(OutputText(6), ckbUs_checkstate(6)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
            Select Case ckbUnits_checkstate(6)
                Case 0
                    optMm_checked(6) = SetoptUnits
                    optInch_checked(6) = Not optMm_checked(6)
                    optMm_enabled(6) = False
                    optInch_enabled(6) = False
                Case 1
                    optMm_enabled(6) = True
                    optInch_enabled(6) = True
            End Select
            End If

            ' 21BIT on channel 6 uses nA = 35.
            If typKanal6AB = " 21BIT " Then 'Typ
                ckbUnits_enabled(6) = 0
                nA = 35
                OutputText(6) = Trennzeichensetzen(Typ21BIT(optMm_checked(6)), ckbTz_text(6))
                OutputText(6) = Killunits(OutputText(6), ckbUs_checkstate(6)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(6) = True
                optInch_enabled(6) = True
            End If

            If typKanal6AB = " QUAD " Then 'Typ 2
                ckbUnits_enabled(6) = 0
                nA = 35
                OutputText(6) = Trennzeichensetzen(TypQUAD(optMm_checked(6)), ckbTz_text(6))
                OutputText(6) = Killunits(OutputText(6), ckbUs_checkstate(6)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
                optMm_enabled(6) = True
                optInch_enabled(6) = True
            End If

				' Analog handling for channel 6 follows channels 1 to 5 exactly.
				If AnalogAdapter(6) = True Then
					ckbUnits_enabled(6) = 0
					nA = 35
					OutputText(6) = Trennzeichensetzen(TypANLOG(optMm_checked(6)), ckbTz_text(6))
					OutputText(6) = Killunits(OutputText(6), 0) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					optMm_enabled(6) = False
					optInch_enabled(6) = False
				End If
				' Flag 255 and checkbox-driven locking for this type on channel 6.
				If typKanal6AB = "Mitutoyo" Then 'Mitutoyo
					ckbUnits_enabled(6) = 255
					nA = 35
					OutputText(6) = Trennzeichensetzen(TypMitutoyo(ckbUnits_checkstate(6), optMm_checked(6)), ckbTz_text(6))
					OutputText(6) = Killunits(OutputText(6), ckbUs_checkstate(6)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
					Select Case ckbUnits_checkstate(6)
						Case 0
							optMm_checked(6) = SetoptUnits
							optInch_checked(6) = Not optMm_checked(6)
							optMm_enabled(6) = False
							optInch_enabled(6) = False
						Case 1
							optMm_enabled(6) = True
							optInch_enabled(6) = True
					End Select
				End If
				' Type A on channel 6 uses nA = 35.
				If typKanal6AB = "A" Then 'Mahr
					nA = 35
					OutputText(6) = Trennzeichensetzen(TypA(), ckbTz_text(6))
					OutputText(6) = Killunits(OutputText(6), ckbUs_checkstate(6)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If
				' nB = 22 for channel 6 (2 + 4 × 5).
				If typKanal6AB = "B" Then 'Mahr
					nB = 22
					OutputText(6) = Trennzeichensetzen(TypB(ckbUnits_checkstate(6), optMm_checked(6)), ckbTz_text(6))
					OutputText(6) = Killunits(OutputText(6), ckbUs_checkstate(6)) ' Units rechts abschneiden wenn in der Konfiguration eigestellt
				End If

				If typKanal6AB = "B" And ckbUnits_checkstate(6) = 0 Then
					optMm_checked(6) = SetoptUnits
					optInch_checked(6) = Not optMm_checked(6)
					optMm_enabled(6) = False
					optInch_enabled(6) = False
				End If
				If typKanal6AB = "B" And ckbUnits_checkstate(6) = 1 Then
					optMm_enabled(6) = True
					optInch_enabled(6) = True
				End If
                ' The override for channel 6 is tested on typKanal6.
                If Val(typKanal6) > 200 Then OutputText(6) = "N.C."
                GlobalKanal(6) = OutputText(6)
				NPGlobalKanal(6) = Prozessor(6, GlobalKanal(6))
				strKeyData(6) = NPGlobalKanal(6)
                GlobalUnitsKanal(6) = InvertCBool(optInch_checked(6)) + 1
            ' Rotary gives 5, otherwise the inch option decides. ANLOG below can replace either
            ' with 6.
            If RotaryEnabled(6) = True Then GlobalUnitsKanal(6) = 5 Else GlobalUnitsKanal(6) = InvertCBool(optInch_checked(6)) + 1
                If AdapterType(6) = " ANLOG " Then GlobalUnitsKanal(6) = 6

                ' The box appears only when AllesOk is above zero, it has not been shown yet, and
                ' no system initialisation is running.
                If AllesOk > 0 And Not DeviceDisconnectedShown And Not InitialisierenSysBusy Then
                ' Set before the modal box opens, so later passes skip the dialog for as long as
                ' this flag stays True.
                DeviceDisconnectedShown = True
                ' Str puts a leading space before a positive number (Str(2) is " 2"), which
                ' separates it from strSystem(4). The box has only an OK button and is brought to
                ' the foreground.
                AntwortDialogBox = MsgBox(strSystem(4) & Str(AllesOk) & strSystem(5), MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Exclamation, Nothing)
            End If
            ' Sits outside the If, but AntwortDialogBox stays 0 unless the box was shown in this
            ' call. The OK-only box returns 1 (MsgBoxResult.Ok), so InitAfterDevDisconnect is set
            ' only after the dialog was answered in this pass.
            If AntwortDialogBox = 1 Then InitAfterDevDisconnect = True
			End If
		End If
	End Sub

End Module
