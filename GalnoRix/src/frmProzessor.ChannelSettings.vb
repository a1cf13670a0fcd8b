' Shows and edits the settings of the one channel held in ProzessorKonfKanal: its enable flag,
' multiplier, offset, its row of the 6x6 channel matrix KAA and ten tool offsets. Edits go
' straight into the shared working arrays (ProzessorEnable, Multiplikator, Offset, KAA,
' WerkzeugOffset). cmdOk copies those arrays into the matching ...Temp arrays and closes the form.
' Most handlers store a value and then call FormUpdate, which rebuilds every control from the
' arrays; several also refresh frmCP or frmOffsets. Wertesetzen fills the result labels on its
' own, and Reset recomputes a channel's offset from GlobalKanal, Prozessor and the active tool and
' point offsets.
Option Strict Off
Option Explicit On
Partial Public Class frmProzessor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every control from the arrays for channel ProzessorKonfKanal. The only array it
    ''' writes is ProzessorEnable, and that value has just been loaded into chkEnable, so repeated
    ''' calls leave the arrays unchanged.
    ''' </summary>
    Public Sub FormUpdate()
        ' The change handlers that call this method can fire while IsInitializing is set; nothing
        ' is refreshed in that phase.
        If IsInitializing Then
            Exit Sub
        End If
        ' Declared As Object, so the loop below runs late-bound under Option Strict Off. It is
        ' used as both a row index and a column index of KAA.
        Dim Kanal As Object

        'Überschrift
        Me.Text = strfrmProzessor(1) & ProzessorKonfKanal

        'chekboxen
        chkEnable.Checked = ProzessorEnable(ProzessorKonfKanal)

        'textboxen
        txtMultiplikator.Text = Multiplikator(ProzessorKonfKanal)
        txtVersatz.Text = Offset(ProzessorKonfKanal)

        'label
        ' lblMultiplikatorWert
        ' lblVersatzWert
        ' lblInputWert
        ' lblErgebnisWert
        ' lblErgebnisWert1
        ' lblSummeWert
        ' lblSummeWert1
        ' lblOutputWert
        ' lblOutputOhneWert
        ' lblInputFunktion
        ' lblOutputeFunktion
        'Image lblRichtung

        Select Case chkEnable.Checked
            ' With the processor off, the equation labels show the neutral values 1 and 0 instead
            ' of the stored ones, e.g. a stored multiplier of 2.5 and offset of 3 are displayed as
            ' 1 and 0.
            Case False
                lblMultiplikatorWert.Text = "1"
                lblVersatzWert.Text = "0"
            Case True
                lblMultiplikatorWert.Text = txtMultiplikator.Text
                lblVersatzWert.Text = txtVersatz.Text
        End Select

        ' The direction image follows the sign of the stored multiplier even when the channel is
        ' disabled; a multiplier of zero shows as plus.
        If (Multiplikator(ProzessorKonfKanal) < 0) Then lblRichtung.Image = MinusBMP Else lblRichtung.Image = PlusBMP
        If ProzessorEnable(ProzessorKonfKanal) Then lblProzessor.Image = ProzessorBMP Else lblProzessor.Image = NoProzessorBMP


        'gruppen
        'fraProzessorKonfig
        'fraProzessor
        'fraGleichung
        'fraAufsummierung
        'fraWerkzeugkorrektur
        '
        With chkEnable
            ' This matches the value chkEnable was loaded with above. If loading the box raised
            ' chkEnable_CheckedChanged, that handler has already stored the same value and called
            ' this method again, and setting Checked to an unchanged value raises no further
            ' event, so the recursion stops.
            ProzessorEnable(ProzessorKonfKanal) = .Checked
            cmdReset.Enabled = .Checked
            fraProzessor.Enabled = .Checked
            fraGleichung.Enabled = .Checked
            fraAufsummierung.Enabled = .Checked
            fraWerkzeugkorrektur.Enabled = .Checked
            ' lblOutGleichIn is visible exactly when the processor is off, the opposite of the
            ' groups above.
            lblOutGleichIn.Visible = Not (.Checked)
        End With


        'Checkboxen
        'chkKanal1
        'chkKanal2
        'chkKanal3
        'chkKanal4
        'chkKanal5
        'chkKanal6

        'sonst krieg ich einen Event-Overflow
        Select Case ProzessorKonfKanal
            ' Channel 1 is being edited. Its own box is always off. The box of another channel is
            ' off when that channel has any true entry in its KAA row, and all other boxes are off
            ' when any other channel has a true entry in column 1. Example: KAA(3,5) true disables
            ' chkKanal3, and KAA(4,1) true disables chkKanal2 to chkKanal6. Cases 2 to 6 repeat
            ' this pattern with their own index.
            Case 1
                chkKanal1.Enabled = False
                chkKanal2.Enabled = True
                chkKanal3.Enabled = True
                chkKanal4.Enabled = True
                chkKanal5.Enabled = True
                chkKanal6.Enabled = True
                If KAA(2, 1) Or KAA(2, 3) Or KAA(2, 4) Or KAA(2, 5) Or KAA(2, 6) Then chkKanal2.Enabled = False
                If KAA(3, 1) Or KAA(3, 2) Or KAA(3, 4) Or KAA(3, 5) Or KAA(3, 6) Then chkKanal3.Enabled = False
                If KAA(4, 1) Or KAA(4, 2) Or KAA(4, 3) Or KAA(4, 5) Or KAA(4, 6) Then chkKanal4.Enabled = False
                If KAA(5, 1) Or KAA(5, 2) Or KAA(5, 3) Or KAA(5, 4) Or KAA(5, 6) Then chkKanal5.Enabled = False
                If KAA(6, 1) Or KAA(6, 2) Or KAA(6, 3) Or KAA(6, 4) Or KAA(6, 5) Then chkKanal6.Enabled = False

                ' A true entry in the edited channel's column overrides the row tests above and
                ' blocks every other box.
                If KAA(2, 1) Or KAA(3, 1) Or KAA(4, 1) Or KAA(5, 1) Or KAA(6, 1) Then
                    chkKanal2.Enabled = False
                    chkKanal3.Enabled = False
                    chkKanal4.Enabled = False
                    chkKanal5.Enabled = False
                    chkKanal6.Enabled = False
                End If

            Case 2
                chkKanal1.Enabled = True
                chkKanal2.Enabled = False
                chkKanal3.Enabled = True
                chkKanal4.Enabled = True
                chkKanal5.Enabled = True
                chkKanal6.Enabled = True
                If KAA(1, 2) Or KAA(1, 3) Or KAA(1, 4) Or KAA(1, 5) Or KAA(1, 6) Then chkKanal1.Enabled = False
                If KAA(3, 1) Or KAA(3, 2) Or KAA(3, 4) Or KAA(3, 5) Or KAA(3, 6) Then chkKanal3.Enabled = False
                If KAA(4, 1) Or KAA(4, 2) Or KAA(4, 3) Or KAA(4, 5) Or KAA(4, 6) Then chkKanal4.Enabled = False
                If KAA(5, 1) Or KAA(5, 2) Or KAA(5, 3) Or KAA(5, 4) Or KAA(5, 6) Then chkKanal5.Enabled = False
                If KAA(6, 1) Or KAA(6, 2) Or KAA(6, 3) Or KAA(6, 4) Or KAA(6, 5) Then chkKanal6.Enabled = False

                If KAA(1, 2) Or KAA(3, 2) Or KAA(4, 2) Or KAA(5, 2) Or KAA(6, 2) Then
                    chkKanal1.Enabled = False
                    chkKanal3.Enabled = False
                    chkKanal4.Enabled = False
                    chkKanal5.Enabled = False
                    chkKanal6.Enabled = False
                End If

            Case 3
                chkKanal1.Enabled = True
                chkKanal2.Enabled = True
                chkKanal3.Enabled = False
                chkKanal4.Enabled = True
                chkKanal5.Enabled = True
                chkKanal6.Enabled = True
                If KAA(1, 2) Or KAA(1, 3) Or KAA(1, 4) Or KAA(1, 5) Or KAA(1, 6) Then chkKanal1.Enabled = False
                If KAA(2, 1) Or KAA(2, 3) Or KAA(2, 4) Or KAA(2, 5) Or KAA(2, 6) Then chkKanal2.Enabled = False
                If KAA(4, 1) Or KAA(4, 2) Or KAA(4, 3) Or KAA(4, 5) Or KAA(4, 6) Then chkKanal4.Enabled = False
                If KAA(5, 1) Or KAA(5, 2) Or KAA(5, 3) Or KAA(5, 4) Or KAA(5, 6) Then chkKanal5.Enabled = False
                If KAA(6, 1) Or KAA(6, 2) Or KAA(6, 3) Or KAA(6, 4) Or KAA(6, 5) Then chkKanal6.Enabled = False

                If KAA(1, 3) Or KAA(2, 3) Or KAA(4, 3) Or KAA(5, 3) Or KAA(6, 3) Then
                    chkKanal1.Enabled = False
                    chkKanal2.Enabled = False
                    chkKanal4.Enabled = False
                    chkKanal5.Enabled = False
                    chkKanal6.Enabled = False
                End If

            Case 4
                chkKanal1.Enabled = True
                chkKanal2.Enabled = True
                chkKanal3.Enabled = True
                chkKanal4.Enabled = False
                chkKanal5.Enabled = True
                chkKanal6.Enabled = True
                If KAA(1, 2) Or KAA(1, 3) Or KAA(1, 4) Or KAA(1, 5) Or KAA(1, 6) Then chkKanal1.Enabled = False
                If KAA(2, 1) Or KAA(2, 3) Or KAA(2, 4) Or KAA(2, 5) Or KAA(2, 6) Then chkKanal2.Enabled = False
                If KAA(3, 1) Or KAA(3, 2) Or KAA(3, 4) Or KAA(3, 5) Or KAA(3, 6) Then chkKanal3.Enabled = False
                If KAA(5, 1) Or KAA(5, 2) Or KAA(5, 3) Or KAA(5, 4) Or KAA(5, 6) Then chkKanal5.Enabled = False
                If KAA(6, 1) Or KAA(6, 2) Or KAA(6, 3) Or KAA(6, 4) Or KAA(6, 5) Then chkKanal6.Enabled = False

                If KAA(1, 4) Or KAA(2, 4) Or KAA(3, 4) Or KAA(5, 4) Or KAA(6, 4) Then
                    chkKanal1.Enabled = False
                    chkKanal2.Enabled = False
                    chkKanal3.Enabled = False
                    chkKanal5.Enabled = False
                    chkKanal6.Enabled = False
                End If

            Case 5
                chkKanal1.Enabled = True
                chkKanal2.Enabled = True
                chkKanal3.Enabled = True
                chkKanal4.Enabled = True
                chkKanal5.Enabled = False
                chkKanal6.Enabled = True
                If KAA(1, 2) Or KAA(1, 3) Or KAA(1, 4) Or KAA(1, 5) Or KAA(1, 6) Then chkKanal1.Enabled = False
                If KAA(2, 1) Or KAA(2, 3) Or KAA(2, 4) Or KAA(2, 5) Or KAA(2, 6) Then chkKanal2.Enabled = False
                If KAA(3, 1) Or KAA(3, 2) Or KAA(3, 4) Or KAA(3, 5) Or KAA(3, 6) Then chkKanal3.Enabled = False
                If KAA(4, 1) Or KAA(4, 2) Or KAA(4, 3) Or KAA(4, 5) Or KAA(4, 6) Then chkKanal4.Enabled = False
                If KAA(6, 1) Or KAA(6, 2) Or KAA(6, 3) Or KAA(6, 4) Or KAA(6, 5) Then chkKanal6.Enabled = False

                If KAA(1, 5) Or KAA(2, 5) Or KAA(3, 5) Or KAA(4, 5) Or KAA(6, 5) Then
                    chkKanal1.Enabled = False
                    chkKanal2.Enabled = False
                    chkKanal3.Enabled = False
                    chkKanal4.Enabled = False
                    chkKanal6.Enabled = False
                End If

            Case 6
                chkKanal1.Enabled = True
                chkKanal2.Enabled = True
                chkKanal3.Enabled = True
                chkKanal4.Enabled = True
                chkKanal5.Enabled = True
                chkKanal6.Enabled = False
                If KAA(1, 2) Or KAA(1, 3) Or KAA(1, 4) Or KAA(1, 5) Or KAA(1, 6) Then chkKanal1.Enabled = False
                If KAA(2, 1) Or KAA(2, 3) Or KAA(2, 4) Or KAA(2, 5) Or KAA(2, 6) Then chkKanal2.Enabled = False
                If KAA(3, 1) Or KAA(3, 2) Or KAA(3, 4) Or KAA(3, 5) Or KAA(3, 6) Then chkKanal3.Enabled = False
                If KAA(4, 1) Or KAA(4, 2) Or KAA(4, 3) Or KAA(4, 5) Or KAA(4, 6) Then chkKanal4.Enabled = False
                If KAA(5, 1) Or KAA(5, 2) Or KAA(5, 3) Or KAA(5, 4) Or KAA(5, 6) Then chkKanal5.Enabled = False

                If KAA(1, 6) Or KAA(2, 6) Or KAA(3, 6) Or KAA(4, 6) Or KAA(5, 6) Then
                    chkKanal1.Enabled = False
                    chkKanal2.Enabled = False
                    chkKanal3.Enabled = False
                    chkKanal4.Enabled = False
                    chkKanal5.Enabled = False
                End If
        End Select

        ' Second pass over every other channel: a box is disabled when its channel appears as row
        ' or column of a true KAA entry belonging to another channel. With channel 1 edited,
        ' KAA(3,5) disables chkKanal5 through the row test (Kanal = 3) and chkKanal3 through the
        ' column test (Kanal = 5). Entries that involve the edited channel reach only its own box,
        ' which is already off.
        For Kanal = 1 To 6
            If KAA(Kanal, 1) And (Kanal <> ProzessorKonfKanal) Then chkKanal1.Enabled = False
            If KAA(Kanal, 2) And (Kanal <> ProzessorKonfKanal) Then chkKanal2.Enabled = False
            If KAA(Kanal, 3) And (Kanal <> ProzessorKonfKanal) Then chkKanal3.Enabled = False
            If KAA(Kanal, 4) And (Kanal <> ProzessorKonfKanal) Then chkKanal4.Enabled = False
            If KAA(Kanal, 5) And (Kanal <> ProzessorKonfKanal) Then chkKanal5.Enabled = False
            If KAA(Kanal, 6) And (Kanal <> ProzessorKonfKanal) Then chkKanal6.Enabled = False

            If KAA(1, Kanal) And (Kanal <> ProzessorKonfKanal) Then chkKanal1.Enabled = False
            If KAA(2, Kanal) And (Kanal <> ProzessorKonfKanal) Then chkKanal2.Enabled = False
            If KAA(3, Kanal) And (Kanal <> ProzessorKonfKanal) Then chkKanal3.Enabled = False
            If KAA(4, Kanal) And (Kanal <> ProzessorKonfKanal) Then chkKanal4.Enabled = False
            If KAA(5, Kanal) And (Kanal <> ProzessorKonfKanal) Then chkKanal5.Enabled = False
            If KAA(6, Kanal) And (Kanal <> ProzessorKonfKanal) Then chkKanal6.Enabled = False
        Next Kanal
        'Markieren der Kanäle
        chkKanal1.Checked = KAA(ProzessorKonfKanal, 1)
        ' After all the disabling above, boxes already ticked in the edited channel's row are
        ' enabled again so an existing entry can still be unticked; unticked boxes keep the state
        ' computed above.
        If chkKanal1.Checked Then chkKanal1.Enabled = True
        chkKanal2.Checked = KAA(ProzessorKonfKanal, 2)
        If chkKanal2.Checked Then chkKanal2.Enabled = True
        chkKanal3.Checked = KAA(ProzessorKonfKanal, 3)
        If chkKanal3.Checked Then chkKanal3.Enabled = True
        chkKanal4.Checked = KAA(ProzessorKonfKanal, 4)
        If chkKanal4.Checked Then chkKanal4.Enabled = True
        chkKanal5.Checked = KAA(ProzessorKonfKanal, 5)
        If chkKanal5.Checked Then chkKanal5.Enabled = True
        chkKanal6.Checked = KAA(ProzessorKonfKanal, 6)
        If chkKanal6.Checked Then chkKanal6.Enabled = True


        'txtOffset
        txtOffset.Text = AktualWerkzeugOffset(ProzessorKonfKanal)

        'txtWerkzeug(10)
        txtWerkzeug1.Text = WerkzeugOffset(ProzessorKonfKanal, 1)
        ' The boxes 1 to 10 map one to one onto WerkzeugOffset(channel, 1..10); the numbers become
        ' text implicitly under Option Strict Off.
        txtWerkzeug2.Text = WerkzeugOffset(ProzessorKonfKanal, 2)
        txtWerkzeug3.Text = WerkzeugOffset(ProzessorKonfKanal, 3)
        txtWerkzeug4.Text = WerkzeugOffset(ProzessorKonfKanal, 4)
        txtWerkzeug5.Text = WerkzeugOffset(ProzessorKonfKanal, 5)
        txtWerkzeug6.Text = WerkzeugOffset(ProzessorKonfKanal, 6)
        txtWerkzeug7.Text = WerkzeugOffset(ProzessorKonfKanal, 7)
        txtWerkzeug8.Text = WerkzeugOffset(ProzessorKonfKanal, 8)
        txtWerkzeug9.Text = WerkzeugOffset(ProzessorKonfKanal, 9)
        txtWerkzeug10.Text = WerkzeugOffset(ProzessorKonfKanal, 10)
    End Sub


    ''' <summary>
    ''' Fills the result labels for the edited channel. All values are gathered first; only the
    ''' label assignments sit inside the Try, whose empty Catch discards an error and leaves the
    ''' remaining labels unchanged. Errors raised while gathering are not caught here.
    ''' </summary>
    Public Sub Wertesetzen()
        If IsInitializing Then
            Exit Sub
        End If
        ' Indexes 0 to 7 exist; slot 0 is unused, so the values occupy 1 to 7.
        Dim Wert(7) As String


        'Werte sammeln
        Wert(1) = ProzessorInputstring(ProzessorKonfKanal)
        Wert(2) = ProzessorOutputstring(ProzessorKonfKanal)
        Wert(3) = strfrmProzessor(3) & ProzessorKonfKanal.ToString
        ' Both sum labels receive the same strProzessorResultohneWerkzeugOffset string.
        Wert(4) = strProzessorResultohneWerkzeugOffset(ProzessorKonfKanal)
        Wert(5) = strProzessorResultohneWerkzeugOffset(ProzessorKonfKanal)
        ' Prozessor gets the channel number as a string together with that channel's GlobalKanal
        ' entry, and its result goes to lblOutputWert.
        Wert(6) = Prozessor(ProzessorKonfKanal.ToString(), GlobalKanal(ProzessorKonfKanal.ToString))
        Wert(7) = AktualWerkzeugOffset(ProzessorKonfKanal).ToString

        Try
            'Werte setzen
            lblInputWert.Text = Wert(1)
            lblErgebnisWert.Text = Wert(2)
            lblErgebnisWert1.Text = Wert(3)
            lblSummeWert.Text = Wert(4)
            lblSummeWert1.Text = Wert(5)
            lblOutputWert.Text = Wert(6)
            lblAktiveToolOffset.Text = Wert(7)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The option handlers do not test Checked, so each one also runs when its button is unchecked.
    ''' ProzessorKonfKanal ends up as the number of whichever button raised its event last, and
    ''' FormUpdate then reloads the form for it.
    ''' </summary>
    Private Sub optKanal1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKanal1.CheckedChanged
        ProzessorKonfKanal = 1
        FormUpdate()
    End Sub
    Private Sub optKanal2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKanal2.CheckedChanged
        ProzessorKonfKanal = 2
        FormUpdate()
    End Sub
    Private Sub optKanal3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKanal3.CheckedChanged
        ProzessorKonfKanal = 3
        FormUpdate()
    End Sub
    Private Sub optKanal4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKanal4.CheckedChanged
        ProzessorKonfKanal = 4
        FormUpdate()
    End Sub
    Private Sub optKanal5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKanal5.CheckedChanged
        ProzessorKonfKanal = 5
        FormUpdate()
    End Sub
    Private Sub optKanal6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKanal6.CheckedChanged
        ProzessorKonfKanal = 6
        FormUpdate()
    End Sub

    ''' <summary>
    ''' Commits the edits: for all six channels the working arrays are copied into their ...Temp
    ''' counterparts, including the full 6x6 KAA matrix and ten tool offsets per channel. Then frmCP
    ''' is refreshed if it is loaded, and the form closes.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim Kanal As Byte
        Dim Tool As Byte

        'Werte übernehmen
        For Kanal = 1 To 6
            ProzessorEnableTemp(Kanal) = ProzessorEnable(Kanal)
            MultiplikatorTemp(Kanal) = Multiplikator(Kanal)
            OffsetTemp(Kanal) = Offset(Kanal)

            ' Tool runs 1 to 6 here as the KAA column index, and 1 to 10 below as the tool number.
            For Tool = 1 To 6
                KAATemp(Kanal, Tool) = KAA(Kanal, Tool)
            Next Tool
            For Tool = 1 To 10
                WerkzeugOffsetTemp(Kanal, Tool) = WerkzeugOffset(Kanal, Tool)
            Next Tool

            AktualWerkzeugOffsetTemp(Kanal) = AktualWerkzeugOffset(Kanal)
        Next Kanal
        If IsfrmCPLoaded Then frmCP.FormUpdate()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies a change of the enable box: it stores the flag for the edited channel and switches
    ''' the edit groups. For channels 5 and 6 it also copies the flag onto the Zero menu item of
    ''' frmAnzK5 or frmAnzK6; for channels 1 to 4 none of the four tests below matches.
    ''' </summary>
    Private Sub chkEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnable.CheckedChanged
        If IsInitializing Then
            Exit Sub
        End If

        With chkEnable
            ProzessorEnable(ProzessorKonfKanal) = .Checked
            cmdReset.Enabled = .Checked
            fraProzessor.Enabled = .Checked
            fraGleichung.Enabled = .Checked
            fraAufsummierung.Enabled = .Checked
            fraWerkzeugkorrektur.Enabled = .Checked
        End With

        If (ProzessorKonfKanal = 5 And ProzessorEnable(5)) Then frmAnzK5.ZeroToolStripMenuItem.Enabled = True
        If (ProzessorKonfKanal = 5 And (Not ProzessorEnable(5))) Then frmAnzK5.ZeroToolStripMenuItem.Enabled = False
        If (ProzessorKonfKanal = 6 And ProzessorEnable(6)) Then frmAnzK6.ZeroToolStripMenuItem.Enabled = True
        If (ProzessorKonfKanal = 6 And (Not ProzessorEnable(6))) Then frmAnzK6.ZeroToolStripMenuItem.Enabled = False

        ' FormUpdate repeats the group switching and also sets lblOutGleichIn, the images and the
        ' channel boxes.
        FormUpdate()

        If IsfrmCPLoaded Then frmCP.FormUpdate()
    End Sub

    Private Sub txtMultiplikator_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMultiplikator.KeyPress
        ' Enter (character code 13) commits the text: NumericString normalises it, ValIP turns it
        ' into the stored multiplier, and the caret moves to the end of the rewritten text.
        If (Asc(e.KeyChar) = 13) Then 'enter
            With txtMultiplikator
                .Text = NumericString(.Text)
                Multiplikator(ProzessorKonfKanal) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With

            ' This refresh also switches lblRichtung when the sign of the multiplier changed;
            ' frmCP is refreshed only if loaded, frmOffsets every time.
            FormUpdate()
            If IsfrmCPLoaded Then frmCP.FormUpdate()
            frmOffsets.FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box commits the text the same way as Enter, so a value typed without pressing
    ''' Enter is still stored; afterwards this form and frmOffsets are refreshed.
    ''' </summary>
    Private Sub txtMultiplikator_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMultiplikator.LostFocus
        With txtMultiplikator
            .Text = NumericString(.Text)
            Multiplikator(ProzessorKonfKanal) = ValIP(.Text)
        End With

        FormUpdate()
        frmOffsets.FormUpdate()
    End Sub

    Private Sub txtVersatz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVersatz.KeyPress
        ' Same Enter handling as the multiplier box, but the parsed value goes into Offset for the
        ' edited channel.
        If (Asc(e.KeyChar) = 13) Then 'enter
            With txtVersatz
                .Text = NumericString(.Text)
                Offset(ProzessorKonfKanal) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With

            FormUpdate()
            frmOffsets.FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box stores the offset the same way as Enter does.
    ''' </summary>
    Private Sub txtVersatz_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVersatz.LostFocus
        With txtVersatz
            .Text = NumericString(.Text)
            Offset(ProzessorKonfKanal) = ValIP(.Text)
        End With

        FormUpdate()
        frmOffsets.FormUpdate()
    End Sub

    ''' <summary>
    ''' Hands the edited channel to Reset. The button is enabled only while that channel's processor
    ''' is on, and Reset itself exits for a disabled channel.
    ''' </summary>
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Reset(ProzessorKonfKanal)
    End Sub

    ''' <summary>
    ''' Recomputes Offset for one channel in accumulating steps and, when blnAbsolute is set for
    ''' that channel, moves the change into RelativeOffset. It is Public and guards its own form
    ''' refresh with IsfrmProzessorLoaded, so it also runs while this form is not loaded.
    ''' </summary>
    Public Sub Reset(ByVal Kanal As Byte)
        If (Not ProzessorEnable(Kanal)) Then Exit Sub

        ' The value before recomputation is kept so the change can be measured at the end.
        Dim alteToolOffset As Decimal = Offset(Kanal)

        ' The first step negates the scaled input, e.g. multiplier 2 and GlobalKanal 5 give -10.
        Offset(Kanal) = -1 * Multiplikator(Kanal) * _
                ValIP(GlobalKanal(Kanal))
        ' Each step reads Offset as the previous step left it, so the order of these assignments
        ' matters.
        Offset(Kanal) = Offset(Kanal) - _
                ValIP(Prozessor(Kanal, _
                GlobalKanal(Kanal)))
        Offset(Kanal) = Offset(Kanal) + _
                AktualWerkzeugOffset(Kanal) + _
                AktualPointOffset(Kanal)

        ' This step again subtracts the Prozessor result and adds the active tool and point
        ' offsets on top of the value built by the previous three steps.
        Offset(Kanal) = Offset(Kanal) - _
                ValIP(Prozessor(Kanal, _
                GlobalKanal(Kanal))) + AktualWerkzeugOffset(Kanal) + AktualPointOffset(Kanal)

        ' alteToolOffset now holds the old value minus the new one; e.g. old 3 and new -10 give
        ' 13, and with blnAbsolute set RelativeOffset then drops by 13.
        alteToolOffset -= Offset(Kanal)

        If blnAbsolute(Kanal) Then RelativeOffset(Kanal) -= alteToolOffset 'Differenz in RelativeOffset einpflegen

        ' frmOffsets is refreshed every time, whether or not this form is loaded.
        If IsfrmProzessorLoaded Then FormUpdate()
        frmOffsets.FormUpdate()
    End Sub
End Class
