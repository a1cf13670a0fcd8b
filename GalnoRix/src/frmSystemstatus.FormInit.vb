Option Strict Off
Option Explicit On

Partial Friend Class frmSystemstatus
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes the whole form from the module-level channel state: firmware label, type labels,
    ''' which controls are enabled, and the rotary checkboxes. Each channel is decided only from its
    ''' own typKanalN and typKanalNAB values.
    ''' </summary>
    Sub FormularInitialisieren()

        ' Indexes 1 to 6 are used, one per channel; index 0 stays unused.
        Dim lblTyp(6) As String

        lblFirmwareVersion.Text = strFirmwareVersion


        ' Val reads only the leading number of the type string and gives 0 when it starts with
        ' anything else, so such a channel counts as 200 or below. The same Val > 200 test drives
        ' every enable step below, so changing the threshold means changing all of them.
        If Val(typKanal1) > 200 Then
            ' OLE colours are stored as BGR, so &HFF is pure red; &HC000 below is green 192 with
            ' no red or blue.
            lblTypkanal1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblTypkanal1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000) 'dunkelgrün
        End If

        If Val(typKanal2) > 200 Then
            lblTypkanal2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblTypkanal2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000) 'dunkelgrün
        End If

        If Val(typKanal3) > 200 Then
            lblTypkanal3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblTypkanal3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000) 'dunkelgrün
        End If

        If Val(typKanal4) > 200 Then
            lblTypkanal4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblTypkanal4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000) 'dunkelgrün
        End If

        If Val(typKanal5) > 200 Then
            lblTypkanal5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblTypkanal5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000) 'dunkelgrün
        End If

        If Val(typKanal6) > 200 Then
            lblTypkanal6.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            lblTypkanal6.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000) 'dunkelgrün
        End If

        '=== Typenstrings in gewünschtes Layout konvertieren
        lblTyp(1) = strfrmSystemstatus(32) & typKanal1AB & typKanal1 '" DIG  INT 20 AUX DUAL"
        lblTyp(2) = strfrmSystemstatus(32) & typKanal2AB & typKanal2 '" DIG  INT 20 AUX"
        lblTyp(3) = strfrmSystemstatus(32) & typKanal3AB & typKanal3 '" DIG  INT 20"
        lblTyp(4) = strfrmSystemstatus(32) & typKanal4AB & typKanal4 '" DIG  IND 23"
        lblTyp(5) = strfrmSystemstatus(32) & typKanal5AB & typKanal5 '" DIG  QUAD2"
        lblTyp(6) = strfrmSystemstatus(32) & typKanal6AB & typKanal6 '" DIG  QUAD1"

        ' A channel whose typKanalNAB exactly matches one of the special names, spaces included,
        ' shows that name alone and drops the prefix and typKanalN. The tested values are all
        ' different, so at most one override applies per channel and the order of these blocks
        ' does not matter.
        If typKanal1AB = " BIN6 " Then
            lblTyp(1) = typKanal1AB 'Sonderfunktion Binary6 anzeigen
        End If
        If typKanal2AB = " BIN6 " Then
            lblTyp(2) = typKanal2AB 'Sonderfunktion Binary6 anzeigen
        End If
        If typKanal3AB = " BIN6 " Then
            lblTyp(3) = typKanal3AB 'Sonderfunktion Binary6 anzeigen
        End If
        If typKanal4AB = " BIN6 " Then
            lblTyp(4) = typKanal4AB 'Sonderfunktion Binary6 anzeigen
        End If
        If typKanal5AB = " BIN6 " Then
            lblTyp(5) = typKanal5AB 'Sonderfunktion Binary6 anzeigen
        End If
        If typKanal6AB = " BIN6 " Then
            lblTyp(6) = typKanal6AB 'Sonderfunktion Binary6 anzeigen
        End If

        If typKanal1AB = " 21BIT " Then
            lblTyp(1) = typKanal1AB 'Sonderfunktion 21Bit anzeigen
        End If
        If typKanal2AB = " 21BIT " Then
            lblTyp(2) = typKanal2AB 'Sonderfunktion 21Bit anzeigen
        End If
        If typKanal3AB = " 21BIT " Then
            lblTyp(3) = typKanal3AB 'Sonderfunktion 21Bit anzeigen
        End If
        If typKanal4AB = " 21BIT " Then
            lblTyp(4) = typKanal4AB 'Sonderfunktion 21Bit anzeigen
        End If
        If typKanal5AB = " 21BIT " Then
            lblTyp(5) = typKanal5AB 'Sonderfunktion 21Bit anzeigen
        End If
        If typKanal6AB = " 21BIT " Then
            lblTyp(6) = typKanal6AB 'Sonderfunktion 21Bit anzeigen
        End If

        If typKanal1AB = " QUAD " Then
            lblTyp(1) = typKanal1AB 'Sonderfunktion " QUAD" anzeigen
        End If
        If typKanal2AB = " QUAD " Then
            lblTyp(2) = typKanal2AB 'Sonderfunktion " QUAD" anzeigen
        End If
        If typKanal3AB = " QUAD " Then
            lblTyp(3) = typKanal3AB 'Sonderfunktion " QUAD" anzeigen
        End If
        If typKanal4AB = " QUAD " Then
            lblTyp(4) = typKanal4AB 'Sonderfunktion " QUAD" anzeigen
        End If
        If typKanal5AB = " QUAD " Then
            lblTyp(5) = typKanal5AB 'Sonderfunktion " QUAD" anzeigen
        End If
        If typKanal6AB = " QUAD " Then
            lblTyp(6) = typKanal6AB 'Sonderfunktion " QUAD" anzeigen
        End If

        If typKanal1AB = " ANLOG " Then
            lblTyp(1) = typKanal1AB 'Sonderfunktion "ANALOG"
        End If
        If typKanal2AB = " ANLOG " Then
            lblTyp(2) = typKanal2AB 'Sonderfunktion "ANALOG"
        End If
        If typKanal3AB = " ANLOG " Then
            lblTyp(3) = typKanal3AB 'Sonderfunktion "ANALOG"
        End If
        If typKanal4AB = " ANLOG " Then
            lblTyp(4) = typKanal4AB 'Sonderfunktion "ANALOG"
        End If
        If typKanal5AB = " ANLOG " Then
            lblTyp(5) = typKanal5AB 'Sonderfunktion "ANALOG"
        End If
        If typKanal6AB = " ANLOG " Then
            lblTyp(6) = typKanal6AB 'Sonderfunktion "ANALOG"
        End If

        'Mitutoyo HH Tastatur am Anzeigegerät
        If typKanal1AB = "Mitutoyo" Then
            lblTyp(1) = typKanal1AB
        End If
        If typKanal2AB = "Mitutoyo" Then
            lblTyp(2) = typKanal2AB
        End If
        If typKanal3AB = "Mitutoyo" Then
            lblTyp(3) = typKanal3AB
        End If
        If typKanal4AB = "Mitutoyo" Then
            lblTyp(4) = typKanal4AB
        End If
        If typKanal5AB = "Mitutoyo" Then
            lblTyp(5) = typKanal5AB
        End If
        If typKanal6AB = "Mitutoyo" Then
            lblTyp(6) = typKanal6AB
        End If


        lblTypkanal1.Text = lblTyp(1)
        lblTypkanal2.Text = lblTyp(2)
        lblTypkanal3.Text = lblTyp(3)
        lblTypkanal4.Text = lblTyp(4)
        lblTypkanal5.Text = lblTyp(5)
        lblTypkanal6.Text = lblTyp(6)


        ' === Ende Typestrings generieren
        '--------------------------------------------------------------------------
        '=== Anzeigewert und Controls Disable, Tz, us, units (Standard) enablen, neues "ColorDarkGreen" für Externe Handmessgeräte
        If Val(typKanal1) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            Text1.Enabled = False
        Else
            Text1.Enabled = True
        End If
        If Val(typKanal2) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            Text2.Enabled = False
        Else
            Text2.Enabled = True
        End If
        If Val(typKanal3) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            Text3.Enabled = False
        Else
            Text3.Enabled = True
        End If

        If Val(typKanal4) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            Text4.Enabled = False
        Else
            Text4.Enabled = True
        End If
        If Val(typKanal5) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            Text5.Enabled = False
        Else
            Text5.Enabled = True
        End If
        If Val(typKanal6) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            Text6.Enabled = False
        Else
            Text6.Enabled = True
        End If

        '=== Zero-Button disablen wenn "OD D01 05" oder in Externem Messmittel
        If Val(typKanal1) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ' This step sets the zero buttons of channels 1 to 4 only.
            cmdKanal1zero.Enabled = False
        Else
            cmdKanal1zero.Enabled = True
        End If
        If Val(typKanal2) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal2zero.Enabled = False
        Else
            cmdKanal2zero.Enabled = True
        End If
        If Val(typKanal3) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal3zero.Enabled = False
        Else
            cmdKanal3zero.Enabled = True
        End If
        If Val(typKanal4) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal4zero.Enabled = False
        Else
            cmdKanal4zero.Enabled = True
        End If

        '=== Mm ind Inch Optionbuttons deaktivieren wenn "OD D01 05" oder in Externem Messmittel

        'Kanal 1
        If Val(typKanal1) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ' The mm/inch enable state goes into the optMm_enabled and optInch_enabled arrays,
            ' indexed 1 to 6 by channel, not onto controls.
            optMm_enabled(1) = False
            optInch_enabled(1) = False
        Else
            optMm_enabled(1) = True
            optInch_enabled(1) = True
        End If

        'Kanal 2
        If Val(typKanal2) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            optMm_enabled(2) = False
            optInch_enabled(2) = False
        Else
            optMm_enabled(2) = True
            optInch_enabled(2) = True
        End If

        'Kanal 3
        If Val(typKanal3) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            optMm_enabled(3) = False
            optInch_enabled(3) = False
        Else
            optMm_enabled(3) = True
            optInch_enabled(3) = True
        End If

        'Kanal 4
        If Val(typKanal4) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            optMm_enabled(4) = False
            optInch_enabled(4) = False
        Else
            optMm_enabled(4) = True
            optInch_enabled(4) = True
        End If

        'Kanal 5
        If Val(typKanal5) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            optMm_enabled(5) = False
            optInch_enabled(5) = False
        Else
            optMm_enabled(5) = True
            optInch_enabled(5) = True
        End If

        'Kanal 6
        If Val(typKanal6) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            optMm_enabled(6) = False
            optInch_enabled(6) = False
        Else
            optMm_enabled(6) = True
            optInch_enabled(6) = True
        End If
        '--------------------------------------------------------------------------
        '=== Tz aktivieren wenn nicht OD D01 05" oder in Externem Messmittel 

        If Val(typKanal1) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal1tz.Enabled = False
        Else
            ckbKanal1tz.Enabled = True
        End If

        If Val(typKanal2) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal2tz.Enabled = False
        Else
            ckbKanal2tz.Enabled = True
        End If

        If Val(typKanal3) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal3tz.Enabled = False
        Else
            ckbKanal3tz.Enabled = True
        End If

        If Val(typKanal4) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal4tz.Enabled = False
        Else
            ckbKanal4tz.Enabled = True
        End If

        If Val(typKanal5) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal5tz.Enabled = False
        Else
            ckbKanal5tz.Enabled = True
        End If

        If Val(typKanal6) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal6tz.Enabled = False
        Else
            ckbKanal6tz.Enabled = True
        End If
        '--------------------------------------------------------------------------
        '=== µs aktivieren wenn nicht OD D01 05" oder in Externem Messmittel (experimentell in Entwicklung

        If Val(typKanal1) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal1us.Enabled = False
        Else
            ckbKanal1us.Enabled = True
        End If

        If Val(typKanal2) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal2us.Enabled = False
        Else
            ckbKanal2us.Enabled = True
        End If

        If Val(typKanal3) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal3us.Enabled = False
        Else
            ckbKanal3us.Enabled = True
        End If

        If Val(typKanal4) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal4us.Enabled = False
        Else
            ckbKanal4us.Enabled = True
        End If

        If Val(typKanal5) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal5us.Enabled = False
        Else
            ckbKanal5us.Enabled = True
        End If

        If Val(typKanal6) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            ckbKanal6us.Enabled = False
        Else
            ckbKanal6us.Enabled = True
        End If
        '--------------------------------------------------------------------------
        '=== !! für Bluetooth !! Unit-Checkboxen Enablen/disablen je nach Funktion
        If typKanal1AB = "B" Then
            ' Unlike the steps above, this one tests typKanalNAB, and the polarity is reversed:
            ' the units checkbox is enabled only when the string is exactly "B", and disabled for
            ' every other value including the special types.
            ckbKanal1units.Enabled = True
        Else
            ckbKanal1units.Enabled = False
        End If

        If typKanal2AB = "B" Then
            ckbKanal2units.Enabled = True
        Else
            ckbKanal2units.Enabled = False
        End If

        If typKanal3AB = "B" Then
            ckbKanal3units.Enabled = True
        Else
            ckbKanal3units.Enabled = False
        End If

        If typKanal4AB = "B" Then
            ckbKanal4units.Enabled = True
        Else
            ckbKanal4units.Enabled = False
        End If

        If typKanal5AB = "B" Then
            ckbKanal5units.Enabled = True
        Else
            ckbKanal5units.Enabled = False
        End If

        If typKanal6AB = "B" Then
            ckbKanal6units.Enabled = True
        Else
            ckbKanal6units.Enabled = False
        End If

        '--------------------------------------------------------------------------
        '=== capture-Button enablen/disablen je nach Funktion
        If Val(typKanal1) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal1capt.Enabled = False
        Else
            cmdKanal1capt.Enabled = True
        End If

        If Val(typKanal2) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal2capt.Enabled = False
        Else
            cmdKanal2capt.Enabled = True
        End If

        If Val(typKanal3) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal3capt.Enabled = False
        Else
            cmdKanal3capt.Enabled = True
        End If

        If Val(typKanal4) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal4capt.Enabled = False
        Else
            cmdKanal4capt.Enabled = True
        End If

        If Val(typKanal5) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal5capt.Enabled = False
        Else
            cmdKanal5capt.Enabled = True
        End If

        If Val(typKanal6) > 200 Then 'Externes Messgerät (Typenstring beginnt nicht mit "DIG"
            cmdKanal6capt.Enabled = False
        Else
            cmdKanal6capt.Enabled = True
        End If

        '--------------------------------------------------------------------------
        'Z4 rotary Checkboxes
        ckbKanal1Deg.Checked = RotaryEnabled(1)
        ' As for channel 1 above, setting Checked raises CheckedChanged whenever the value
        ' actually changes, so any handler on these checkboxes runs during initialisation.
        ckbKanal2Deg.Checked = RotaryEnabled(2)
        ckbKanal3Deg.Checked = RotaryEnabled(3)
        ckbKanal4Deg.Checked = RotaryEnabled(4)
        ckbKanal5Deg.Checked = RotaryEnabled(5)
        ckbKanal6Deg.Checked = RotaryEnabled(6)

    End Sub

    ''' <summary>
    ''' Waits up to one second for SkipChannelRead to be cleared by other code, then shows or hides
    ''' the Wi-Fi controls, fills strings and sets controls. The wait runs on the UI thread, so the
    ''' form does not respond during it.
    ''' </summary>
    Private Sub frmSystemstatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim start As Long
        Dim millisec As Integer

        ' DateTime ticks are 100 ns, so 10,000 ticks make one millisecond; with millisec = 1000
        ' the limit is start + 10,000,000 ticks, one second.
        start = Now.Ticks

        ' millisec * 10000 is computed as Integer, which stays in range only up to millisec =
        ' 214,748.
        millisec = 1000
        ' Set before waiting; the loop ends as soon as other code resets it to False. On timeout
        ' it is left True.
        SkipChannelRead = True

        Do While SkipChannelRead     'wait max 1s for response   !!
            If Now.Ticks > start + (millisec * 10000) Then 'timeout (max 1s)
                Exit Do
            End If
            ' With 100 ms steps the actual wait can run up to about 100 ms past the limit.
            System.Threading.Thread.Sleep(100)            'Thread-Delay 100ms um OS nicht zu überlasten, muss sein !
        Loop

        ' 11.2.2021
        If blnShowWifiOptions Then
            lblWifi.Visible = True
            lblWifistatus.Visible = True
            cmdNetwork.Visible = True
        Else
            lblWifi.Visible = False
            lblWifistatus.Visible = False
            cmdNetwork.Visible = False
        End If

        InsertStrings()
        Controlssetzen()

        'Formular ist geladen (wichtig wegen Zugriff auf Formularelemente in speedProz)
        IsfrmSystemstatusLoaded = True
    End Sub

    ''' <summary>
    ''' Returns True if any of the six channels has a setting that differs from its saved Old value.
    ''' Tz text and the tz, us and units check states always count; mm/inch changes count only when
    ''' the units checkbox is not both enabled and unchecked.
    ''' </summary>
    Private Function IsChanged() As Boolean

        Dim ChannelIsChanged(6) As Boolean
        Dim ReturnValue As Boolean = False
        Dim i As Byte

        For i = 1 To 6
            ChannelIsChanged(i) = False

            If ckbTz_textOld(i) <> ckbTz_text(i) _
                Or ckbTz_checkstateOld(i) <> ckbTz_checkstate(i) _
                Or ckbUs_checkstateOld(i) <> ckbUs_checkstate(i) _
                Or ckbUnits_checkstateOld(i) <> ckbUnits_checkstate(i) Then

                ChannelIsChanged(i) = True

            End If

            ' CheckState 0 is Unchecked. While the units box is enabled but unchecked, mm/inch
            ' changes are ignored for this channel.
            If (ckbUnits_enabled(i) And ckbUnits_checkstate(i) = 0) Then

                'Do nothing

            Else

                If optMm_checkedOld(i) <> optMm_checked(i) Or optInch_checkedOld(i) <> optInch_checked(i) Then
                    ChannelIsChanged(i) = True
                End If

            End If

        Next 'i

        ' Same as testing whether any ChannelIsChanged entry from 1 to 6 is True; index 0 is never
        ' set or checked.
        If ChannelIsChanged(1) = True Or ChannelIsChanged(2) = True Or ChannelIsChanged(3) = True Or ChannelIsChanged(4) = True Or _
            ChannelIsChanged(5) = True Or ChannelIsChanged(6) = True Then

            ReturnValue = True

        End If

        Return ReturnValue

    End Function

End Class
