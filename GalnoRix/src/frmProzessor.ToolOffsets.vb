' Lets the processor configuration form edit per-channel tool offsets, channel links (KAA) and the
' processor offset. All of these live in shared arrays indexed by channel 1 to 6, and the channel
' being edited is always ProzessorKonfKanal. Edits go straight into the live arrays as the user
' works. The matching ...Temp arrays hold the values to go back to: IsChanged compares both sets,
' and Rueckgaengig copies Temp back and refreshes each channel's display form. Every KAA write
' here is followed by recomputing RangMatrix through STEUERFUNKTION.RankMaker. Text entries are
' cleaned with NumericString and parsed with ValIP, on Enter or when focus leaves.
#Region "Option Statements"
Option Explicit On
Option Strict On
#End Region

Partial Public Class frmProzessor
    Inherits System.Windows.Forms.Form

#Region " Class Variables "

#End Region

#Region " Procedures "

    ''' <summary>
    ''' Check if any value has been modify
    ''' </summary>
    ''' <returns>return true if any change has happend</returns>
    Private Function IsChanged() As Boolean
        ' Compares every editable value of channels 1 to 6 against its ...Temp copy and collects
        ' one flag per channel, so a difference in any single entry of any channel makes the
        ' result True.
        Dim IsModified As Boolean
        Dim i As Byte
        ' Sized 0 to 6 so channel numbers index it directly; element 0 is never set or read.
        Dim modified(6) As Boolean
        IsModified = False
        For i = 1 To 6
            modified(i) = False
            ' The four scalar settings of channel i: enable flag, multiplier, offset and current
            ' tool offset.
            If ((ProzessorEnableTemp(i) <> ProzessorEnable(i)) Or (MultiplikatorTemp(i) <> Multiplikator(i)) Or _
           (OffsetTemp(i) <> Offset(i)) Or (AktualWerkzeugOffsetTemp(i) <> AktualWerkzeugOffset(i))) Then
                modified(i) = True
            End If
            ' All six KAA columns of row i are compared, and any mismatch marks the channel.
            For c As Byte = 1 To 6
                If KAATemp(i, c) <> KAA(i, c) Then modified(i) = True
            Next
            ' Each channel keeps ten stored tool offsets, and every slot is compared.
            For c As Byte = 1 To 10
                If WerkzeugOffsetTemp(i, c) <> WerkzeugOffset(i, c) Then modified(i) = True
            Next
        Next
        ' Example: if only WerkzeugOffset(3, 7) differs from its Temp copy, modified(3) is True
        ' and the function returns True.
        If modified(1) Or modified(2) Or modified(3) Or modified(4) Or modified(5) _
            Or modified(6) Then IsModified = True
        Return IsModified
    End Function

    ''' <summary>
    ''' Function to set all variable that are on this form to the previous value
    ''' before any modification.  
    ''' </summary>
    ''' <remarks>Make sure to enclose all variable in the For Next loop</remarks>
    Private Sub Rueckgaengig()
        ' Restores channels 1 to 6 from the ...Temp arrays. Each channel's display form is
        ' refreshed only after all of that channel's values are copied back.
        For c As Byte = 1 To 6
            ProzessorEnable(c) = ProzessorEnableTemp(c)
            Multiplikator(c) = MultiplikatorTemp(c)
            Offset(c) = OffsetTemp(c)
            For e As Byte = 1 To 6
                KAA(c, e) = KAATemp(c, e)
                ' RangMatrix is rebuilt after each KAA entry is copied back, so once entry (6, 6)
                ' is restored it reflects the fully restored KAA.
                RangMatrix = STEUERFUNKTION.RankMaker()
            Next
            For e As Byte = 1 To 10
                WerkzeugOffset(c, e) = WerkzeugOffsetTemp(c, e)
            Next
            AktualWerkzeugOffset(c) = AktualWerkzeugOffsetTemp(c)
            ' Runs after AktualWerkzeugOffset is restored, so the channel form shows the complete
            ' restored state.
            DisplayUpdate(c)
        Next
        ' The zero menu item on the channel 5 display follows the restored enable flag, but only
        ' when channel 5 is the one being configured; other channels' menu items are left as they
        ' are.
        If ProzessorKonfKanal = 5 And ProzessorEnableTemp(5) Then frmAnzK5.ZeroToolStripMenuItem.Enabled = True
        If ProzessorKonfKanal = 5 And Not ProzessorEnableTemp(5) Then frmAnzK5.ZeroToolStripMenuItem.Enabled = False
        ' Same rule for channel 6 and its display form.
        If ProzessorKonfKanal = 6 And ProzessorEnableTemp(6) Then frmAnzK6.ZeroToolStripMenuItem.Enabled = True
        If ProzessorKonfKanal = 6 And Not ProzessorEnableTemp(6) Then frmAnzK6.ZeroToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Update the display when "Ruekgaengig" is pressed.  
    ''' </summary>
    Private Sub DisplayUpdate(ByVal Kanal As Byte)
        ' Sends the refresh to the display form of the given channel; a Kanal outside 1 to 6
        ' matches no case and nothing is refreshed.
        Select Case Kanal
            Case 1
                frmAnzK1.DisplayUpdate()
            Case 2
                frmAnzK2.DisplayUpdate()
            Case 3
                frmAnzK3.DisplayUpdate()
            Case 4
                frmAnzK4.DisplayUpdate()
            Case 5
                frmAnzK5.DisplayUpdate()
            Case 6
                frmAnzK6.DisplayUpdate()
        End Select
    End Sub


#End Region

#Region " Event Handlers "


    Public Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Values are restored before frmCP refreshes so that it reads the restored values. frmCP
        ' is only refreshed when IsfrmCPLoaded says it is loaded.
        Rueckgaengig()
        If IsfrmCPLoaded Then frmCP.FormUpdate()
        Me.Close()
    End Sub

    Private Sub lblProzessor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProzessor.Click
        ' Clicking the label or entering any of the frames brings this form to the front.
        Me.Activate()
    End Sub

    Private Sub fraGleichung_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fraGleichung.Enter
        Me.Activate()
    End Sub

    Private Sub fraProzessor_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fraProzessor.Enter
        Me.Activate()
    End Sub

    Private Sub fraKanalWahl_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fraKanalWahl.Enter
        Me.Activate()
    End Sub

    Private Sub chkKanal1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKanal1.CheckedChanged
        ' While the form is loading the check states, the event is ignored, so setting checkboxes
        ' from code doesn't write back into KAA or rebuild RangMatrix.
        If IsInitializing Then Exit Sub

        With chkKanal1
            ' The row is the channel being configured and the column is this checkbox's number
            ' (1).
            KAA(GalnoRix.ProzessorKonfKanal, 1) = .Checked
            ' RangMatrix depends on KAA and must be rebuilt after every KAA change.
            RangMatrix = STEUERFUNKTION.RankMaker()
        End With
    End Sub

    Private Sub chkKanal2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKanal2.CheckedChanged
        ' Same as chkKanal1, writing column 2 of the configured channel's KAA row.
        If IsInitializing Then Exit Sub

        With chkKanal2
            KAA(GalnoRix.ProzessorKonfKanal, 2) = .Checked
            RangMatrix = STEUERFUNKTION.RankMaker()
        End With
    End Sub

    Private Sub chkKanal3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKanal3.CheckedChanged
        ' Same pattern for KAA column 3.
        If IsInitializing Then Exit Sub

        With chkKanal3
            KAA(GalnoRix.ProzessorKonfKanal, 3) = .Checked
            RangMatrix = STEUERFUNKTION.RankMaker()
        End With
    End Sub

    Private Sub chkKanal4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKanal4.CheckedChanged
        ' Same pattern for KAA column 4.
        If IsInitializing Then Exit Sub

        With chkKanal4
            KAA(GalnoRix.ProzessorKonfKanal, 4) = .Checked
            RangMatrix = STEUERFUNKTION.RankMaker()
        End With
    End Sub

    Private Sub chkKanal5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKanal5.CheckedChanged
        ' Same pattern for KAA column 5.
        If IsInitializing Then Exit Sub

        With chkKanal5
            KAA(GalnoRix.ProzessorKonfKanal, 5) = .Checked
            RangMatrix = STEUERFUNKTION.RankMaker()
        End With
    End Sub

    Private Sub chkKanal6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKanal6.CheckedChanged
        ' Same pattern for KAA column 6.
        If IsInitializing Then Exit Sub

        With chkKanal6
            KAA(GalnoRix.ProzessorKonfKanal, 6) = .Checked
            RangMatrix = STEUERFUNKTION.RankMaker()
        End With
    End Sub

    Private Sub chkKanal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKanal1.Click

    End Sub

    Private Sub cmdRezise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRezise.Click
        ' Opens the tool offset grid with the row of the current tool made current and selected.
        frmToolOffset.Show()
        With frmToolOffset.dgvToolOffsets
            ' ActualTool is used as a zero-based row index, so it must be less than the grid's row
            ' count or the Rows indexer throws.
            .CurrentCell = .Rows(ActualTool).Cells(0)
            .Rows(ActualTool).Selected = True
        End With
        ' Moves focus to the grid form after selecting the row.
        frmToolOffset.Select()
    End Sub

    Private Sub txtWerkzeug1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug1.KeyPress
        ' Character code 13 is the carriage return sent by the Enter key. Only Enter commits the
        ' value; other keys are typed normally.
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug1
                ' The text is cleaned first, so the box shows the same string that is parsed and
                ' stored.
                .Text = NumericString(.Text)
                ' Stored as slot 1 of the ten tool offsets of the channel being configured.
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 1) = ValIP(.Text)
                ' Puts the caret back at the end of the rewritten text.
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box commits the value the same way as Enter, so an entry is stored even without
    ''' pressing Enter.
    ''' </summary>
    Private Sub txtWerkzeug1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug1.LostFocus
        With txtWerkzeug1
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 1) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits tool offset slot 2, as for slot 1.
    ''' </summary>
    Private Sub txtWerkzeug2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug2
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 2) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 2.
    ''' </summary>
    Private Sub txtWerkzeug2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug2.LostFocus
        With txtWerkzeug2
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 2) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits slot 3.
    ''' </summary>
    Private Sub txtWerkzeug3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug3
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 3) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 3.
    ''' </summary>
    Private Sub txtWerkzeug3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug3.LostFocus
        With txtWerkzeug3
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 3) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits slot 4.
    ''' </summary>
    Private Sub txtWerkzeug4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug4.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug4
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 4) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 4.
    ''' </summary>
    Private Sub txtWerkzeug4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug4.LostFocus
        With txtWerkzeug4
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 4) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits slot 5.
    ''' </summary>
    Private Sub txtWerkzeug5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug5.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug5
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 5) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 5.
    ''' </summary>
    Private Sub txtWerkzeug5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug5.LostFocus
        With txtWerkzeug5
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 5) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits slot 6.
    ''' </summary>
    Private Sub txtWerkzeug6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug6.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug6
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 6) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 6.
    ''' </summary>
    Private Sub txtWerkzeug6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug6.LostFocus
        With txtWerkzeug6
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 6) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits slot 7.
    ''' </summary>
    Private Sub txtWerkzeug7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug7.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug7
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 7) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 7.
    ''' </summary>
    Private Sub txtWerkzeug7_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug7.LostFocus
        With txtWerkzeug7
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 7) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits slot 8.
    ''' </summary>
    Private Sub txtWerkzeug8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug8.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug8
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 8) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 8.
    ''' </summary>
    Private Sub txtWerkzeug8_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug8.LostFocus
        With txtWerkzeug8
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 8) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits slot 9.
    ''' </summary>
    Private Sub txtWerkzeug9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug9.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug9
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 9) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 9.
    ''' </summary>
    Private Sub txtWerkzeug9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug9.LostFocus
        With txtWerkzeug9
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 9) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Enter commits slot 10.
    ''' </summary>
    Private Sub txtWerkzeug10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWerkzeug10.KeyPress
        If Asc(e.KeyChar) = 13 Then
            With txtWerkzeug10
                .Text = NumericString(.Text)
                WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 10) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss commits slot 10.
    ''' </summary>
    Private Sub txtWerkzeug10_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWerkzeug10.LostFocus
        With txtWerkzeug10
            .Text = NumericString(.Text)
            WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 10) = ValIP(.Text)
            FormUpdate()
        End With
    End Sub

    ''' <summary>
    ''' On Enter, stores the typed current tool offset, then rebuilds the channel's Offset from its
    ''' current inputs and refreshes both this form and frmOffsets.
    ''' </summary>
    Private Sub txtOffset_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOffset.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim force As Double
            With txtOffset
                .Text = NumericString(.Text)
                AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) = ValIP(.Text)
                .SelectionStart = .TextLength
            End With
            ' Read before Offset is touched, so it holds the result string as it was before this
            ' recomputation.
            force = ValIP(strProzessorResultohneWerkzeugOffset(GalnoRix.ProzessorKonfKanal))
            ' The first assignment discards the previous Offset, so each run starts from
            ' -Multiplikator times the channel's parsed GlobalKanal value.
            Offset(GalnoRix.ProzessorKonfKanal) = -1 * Multiplikator(GalnoRix.ProzessorKonfKanal) * _
                ValIP(GlobalKanal(GalnoRix.ProzessorKonfKanal))
            ' The channel number goes through its string form into CByte and CInt; it must be a
            ' valid channel number for both the conversion and the array index.
            Offset(GalnoRix.ProzessorKonfKanal) = Offset(GalnoRix.ProzessorKonfKanal) - _
                ValIP(STEUERFUNKTION.Prozessor(CByte(GalnoRix.ProzessorKonfKanal.ToString), _
                GlobalKanal(CInt(GalnoRix.ProzessorKonfKanal.ToString))))
            Offset(GalnoRix.ProzessorKonfKanal) = Offset(GalnoRix.ProzessorKonfKanal) + _
                AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) + AktualPointOffset(GalnoRix.ProzessorKonfKanal)
            ' Each line reads Offset as the previous line left it, so the Prozessor result is
            ' subtracted twice and the tool and point offsets are added twice. Example: M=2,
            ' GlobalKanal=10, each Prozessor call returning 5, A=1, point offset 0.5 and force 3
            ' give -20, -25, -23.5, -27 and finally -24.
            Offset(GalnoRix.ProzessorKonfKanal) = Offset(GalnoRix.ProzessorKonfKanal) - _
                ValIP(STEUERFUNKTION.Prozessor(CByte(GalnoRix.ProzessorKonfKanal.ToString), _
                GlobalKanal(CInt(GalnoRix.ProzessorKonfKanal.ToString)))) + _
                AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) + _
                AktualPointOffset(GalnoRix.ProzessorKonfKanal)
            ' Adds the value captured before the recomputation began.
            Offset(GalnoRix.ProzessorKonfKanal) = Offset(GalnoRix.ProzessorKonfKanal) + force
            FormUpdate()
            ' frmOffsets is refreshed as well, so it shows the new Offset.
            frmOffsets.FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the offset box runs the same recomputation as Enter, without moving the caret.
    ''' </summary>
    Private Sub txtOffset_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOffset.LostFocus
        Dim force As Double
        With txtOffset
            .Text = NumericString(.Text)
            AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) = ValIP(.Text)
        End With

        force = ValIP(strProzessorResultohneWerkzeugOffset(GalnoRix.ProzessorKonfKanal))
        ' Again starts from -Multiplikator times the channel value, so repeating this handler
        ' doesn't build on its own earlier result.
        Offset(GalnoRix.ProzessorKonfKanal) = -1 * Multiplikator(GalnoRix.ProzessorKonfKanal) * _
            ValIP(GlobalKanal(GalnoRix.ProzessorKonfKanal))
        Offset(GalnoRix.ProzessorKonfKanal) = Offset(GalnoRix.ProzessorKonfKanal) - _
            ValIP(STEUERFUNKTION.Prozessor(CByte(GalnoRix.ProzessorKonfKanal.ToString), _
            GlobalKanal(CInt(GalnoRix.ProzessorKonfKanal.ToString))))
        Offset(GalnoRix.ProzessorKonfKanal) = Offset(GalnoRix.ProzessorKonfKanal) + _
            AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) + AktualPointOffset(GalnoRix.ProzessorKonfKanal)
        Offset(GalnoRix.ProzessorKonfKanal) = Offset(GalnoRix.ProzessorKonfKanal) - _
            ValIP(STEUERFUNKTION.Prozessor(CByte(GalnoRix.ProzessorKonfKanal.ToString), _
            GlobalKanal(CInt(GalnoRix.ProzessorKonfKanal.ToString)))) + _
            AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) + _
            AktualPointOffset(GalnoRix.ProzessorKonfKanal)
        ' Adds force, which was read at the start, before any Offset change.
        Offset(GalnoRix.ProzessorKonfKanal) = Offset(GalnoRix.ProzessorKonfKanal) + force
        FormUpdate()
        frmOffsets.FormUpdate()

    End Sub
    ''' <summary>
    ''' Copies stored tool offset 1 of the configured channel into the offset box and the current
    ''' tool offset. This handler doesn't recompute Offset; that only happens in the txtOffset
    ''' handlers.
    ''' </summary>
    Private Sub cmdEinsetzen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen1.Click
        With txtOffset
            .Text = WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 1).ToString
            AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) = ValIP(.Text)
        End With
    End Sub

    ''' <summary>
    ''' Same for stored tool offset 2.
    ''' </summary>
    Private Sub cmdEinsetzen2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen2.Click
        With txtOffset
            .Text = WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 2).ToString
            AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) = ValIP(.Text)
        End With
    End Sub

    ''' <summary>
    ''' Same for stored tool offset 3.
    ''' </summary>
    Private Sub cmdEinsetzen3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen3.Click
        With txtOffset
            .Text = WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 3).ToString
            AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) = ValIP(.Text)
        End With
    End Sub

    ''' <summary>
    ''' Same for stored tool offset 4.
    ''' </summary>
    Private Sub cmdEinsetzen4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinsetzen4.Click
        With txtOffset
            .Text = WerkzeugOffset(GalnoRix.ProzessorKonfKanal, 4).ToString
            AktualWerkzeugOffset(GalnoRix.ProzessorKonfKanal) = ValIP(.Text)
        End With
    End Sub

#End Region

End Class
