' Manages the per-channel options of the system-status form. Controlssetzen copies the six
' channels' stored settings from the shared Variable module into the checkboxes and radio buttons,
' then adapts the layout to the connected firmware version. The CheckedChanged handlers write each
' user change straight back into Variable, and the enable handlers also keep a per-channel bit
' mask and mark it as changed with SkipChannelSet. SetUndoValues and UndoChanges snapshot and
' restore one channel's settings through parallel Old and Temp fields. The handlers that touch
' Variable return early while IsInitializing is set, and the not-connected notice waits until the
' Shown event has set Formshown.
Option Strict Off
Option Explicit On

Partial Friend Class frmSystemstatus
	Inherits System.Windows.Forms.Form
	
#Region "Vom Windows Form Designer generierter Code"
#End Region 

    ''' <summary>
    ''' Pushes the stored settings of all six channels into the controls, then picks one of two
    ''' button layouts by firmware version. It does nothing while IsInitializing is set. Otherwise,
    ''' any assignment that changes a control's Checked or CheckState raises the matching handler
    ''' below, which runs its usual write-back into Variable.
    ''' </summary>
    Sub Controlssetzen()

		If IsInitializing Then Exit Sub


		' The enable boxes are read from SkipChannelinHW, where a set bit unchecks the box. The
		' bits for channels 1 to 6 are 1, 2, 64, 8, 16 and 32, so channel 3 does not use bit 4.
		' For example, SkipChannelinHW = 65 holds bits 1 and 64 and clears the enable boxes of
		' channels 1 and 3.
		If (Variable.SkipChannelinHW And CByte(1)) = 1 Then
			ckbEnableP1.Checked = False
		Else
			ckbEnableP1.Checked = True
		End If
		' The settings arrays are indexed by channel number 1 to 6, the same index the handlers
		' and the undo methods use.
		optKanal1mm.Checked = Variable.optMm_checked(1)
		optKanal1inch.Checked = Variable.optInch_checked(1)
		ckbKanal1units.CheckState = Variable.ckbUnits_checkstate(1)
		' The tz checkbox takes both its caption and its state from Variable, so its text is per
		' channel and is not set by InsertStrings.
		ckbKanal1tz.Text = Variable.ckbTz_text(1)
		ckbKanal1tz.CheckState = Variable.ckbTz_checkstate(1)
		ckbKanal1us.CheckState = Variable.ckbUs_checkstate(1)

        If (Variable.SkipChannelinHW And CByte(2)) = 2 Then
            ckbEnableP2.Checked = False
        Else
            ckbEnableP2.Checked = True
        End If
        optKanal2mm.Checked = Variable.optMm_checked(2)
        optKanal2inch.Checked = Variable.optInch_checked(2)
        ckbKanal2units.CheckState = Variable.ckbUnits_checkstate(2)
        ckbKanal2tz.Text = Variable.ckbTz_text(2)
        ckbKanal2tz.CheckState = Variable.ckbTz_checkstate(2)
        ckbKanal2us.CheckState = Variable.ckbUs_checkstate(2)

        If (Variable.SkipChannelinHW And CByte(64)) = 64 Then
            ckbEnableP3.Checked = False
        Else
            ckbEnableP3.Checked = True
        End If
        optKanal3mm.Checked = Variable.optMm_checked(3)
        optKanal3inch.Checked = Variable.optInch_checked(3)
        ckbKanal3units.CheckState = Variable.ckbUnits_checkstate(3)
        ckbKanal3tz.Text = Variable.ckbTz_text(3)
        ckbKanal3tz.CheckState = Variable.ckbTz_checkstate(3)
        ckbKanal3us.CheckState = Variable.ckbUs_checkstate(3)

        If (Variable.SkipChannelinHW And CByte(8)) = 8 Then
            ckbEnableP4.Checked = False
        Else
            ckbEnableP4.Checked = True
        End If
        optKanal4mm.Checked = Variable.optMm_checked(4)
        optKanal4inch.Checked = Variable.optInch_checked(4)
        ckbKanal4units.CheckState = Variable.ckbUnits_checkstate(4)
        ckbKanal4tz.Text = Variable.ckbTz_text(4)
        ckbKanal4tz.CheckState = Variable.ckbTz_checkstate(4)
        ckbKanal4us.CheckState = Variable.ckbUs_checkstate(4)

        If (Variable.SkipChannelinHW And CByte(16)) = 16 Then
            ckbEnableP5.Checked = False
        Else
            ckbEnableP5.Checked = True
        End If
        optKanal5mm.Checked = Variable.optMm_checked(5)
        optKanal5inch.Checked = Variable.optInch_checked(5)
        ckbKanal5units.CheckState = Variable.ckbUnits_checkstate(5)
        ckbKanal5tz.Text = Variable.ckbTz_text(5)
        ckbKanal5tz.CheckState = Variable.ckbTz_checkstate(5)
        ckbKanal5us.CheckState = Variable.ckbUs_checkstate(5)

        If (Variable.SkipChannelinHW And CByte(32)) = 32 Then
            ckbEnableP6.Checked = False
        Else
            ckbEnableP6.Checked = True
        End If
        optKanal6mm.Checked = Variable.optMm_checked(6)
        optKanal6inch.Checked = Variable.optInch_checked(6)
        ckbKanal6units.CheckState = Variable.ckbUnits_checkstate(6)
        ckbKanal6tz.Text = Variable.ckbTz_text(6)
        ckbKanal6tz.CheckState = Variable.ckbTz_checkstate(6)
        ckbKanal6us.CheckState = Variable.ckbUs_checkstate(6)

        ' A firmware major version below 3 keeps the separate zero buttons and hides cmdMitutoyo.
        ' The capture button then starts at scaled 532 with width 73.
        If Variable.FirmwareVersionMSB < &H3S Then
            cmdMitutoyo.Visible = False

            cmdKanal1zero.Visible = True
            cmdKanal1capt.Left = Skaliert(532)
            cmdKanal1capt.Width = Skaliert(73)

            cmdKanal2zero.Visible = True
            cmdKanal2capt.Left = Skaliert(532)
            cmdKanal2capt.Width = Skaliert(73)

            cmdKanal3zero.Visible = True
            cmdKanal3capt.Left = Skaliert(532)
            cmdKanal3capt.Width = Skaliert(73)

            cmdKanal4zero.Visible = True
            cmdKanal4capt.Left = Skaliert(532)
            cmdKanal4capt.Width = Skaliert(73)

            cmdKanal5zero.Visible = True
            cmdKanal5capt.Left = Skaliert(532)
            cmdKanal5capt.Width = Skaliert(73)


            cmdKanal6zero.Visible = True
            cmdKanal6capt.Left = Skaliert(532)
            cmdKanal6capt.Width = Skaliert(73)
        Else
            cmdMitutoyo.Visible = True


            ' From major version 3 on, the zero buttons are hidden and the capture button starts
            ' at 485 with width 120. Both layouts end at 605 (532 + 73 = 485 + 120), so the right
            ' edge stays put and the capture button grows into the zero button's place.
            cmdKanal1zero.Visible = False
            cmdKanal1capt.Left = Skaliert(485)
            cmdKanal1capt.Width = Skaliert(120)

            cmdKanal2zero.Visible = False
            cmdKanal2capt.Left = Skaliert(485)
            cmdKanal2capt.Width = Skaliert(120)

            cmdKanal3zero.Visible = False
            cmdKanal3capt.Left = Skaliert(485)
            cmdKanal3capt.Width = Skaliert(120)

            cmdKanal4zero.Visible = False
            cmdKanal4capt.Left = Skaliert(485)
            cmdKanal4capt.Width = Skaliert(120)

            cmdKanal5zero.Visible = False
            cmdKanal5capt.Left = Skaliert(485)
            cmdKanal5capt.Width = Skaliert(120)


            cmdKanal6zero.Visible = False
            cmdKanal6capt.Left = Skaliert(485)
            cmdKanal6capt.Width = Skaliert(120)
            ' The enable checkboxes and the wider layout need both conditions. The version must be
            ' above 3.74 (&H4A), and neither MSB = 7 nor LSB = &H59 may hold, because the inner
            ' test combines the two inequalities with And.
            If Variable.FirmwareVersionMSB > 3 Or Variable.FirmwareVersionLSB > &H4AS Then
                ' In this Else branch MSB is at least 3, so the outer test only rejects major
                ' version 3 with LSB at or below &H4A. For example, MSB 3 with LSB &H4B reaches
                ' this test, while MSB 3 with LSB &H4A does not. Here, MSB 4 with LSB &H59 is
                ' still rejected.
                If Variable.FirmwareVersionMSB <> 7 And Variable.FirmwareVersionLSB <> &H59S Then
                    ' Every channel frame, the USB frame, the firmware label and the four command
                    ' buttons move or grow by the same scaled 20 units. This opens a strip at the
                    ' left of each channel frame for its enable checkbox.
                    Dim Verschiebung As Integer = Skaliert(20)
                    Dim ctl As Control
                    ckbEnableP1.Visible = True
                    ckbEnableP2.Visible = True
                    ckbEnableP3.Visible = True
                    ckbEnableP4.Visible = True
                    ckbEnableP5.Visible = True
                    ckbEnableP6.Visible = True
                    Frameusb.Width = Frameusb.Width + Verschiebung
                    FrameKanal1.Width = FrameKanal1.Width + Verschiebung
                    FrameKanal2.Width = FrameKanal2.Width + Verschiebung
                    FrameKanal3.Width = FrameKanal3.Width + Verschiebung
                    FrameKanal4.Width = FrameKanal4.Width + Verschiebung
                    FrameKanal5.Width = FrameKanal5.Width + Verschiebung
                    FrameKanal6.Width = FrameKanal6.Width + Verschiebung
                    lblFirmwareVersion.Left = lblFirmwareVersion.Left + Verschiebung
                    ' Each frame's children move right except its own enable checkbox, which stays
                    ' at the frame's left edge. The test compares against literal control names,
                    ' so renaming a checkbox in the designer would make it shift with the rest.
                    For Each ctl In FrameKanal1.Controls
                        If ctl.Name <> "ckbEnableP1" Then ctl.Left = ctl.Left + Verschiebung
                    Next
                    For Each ctl In FrameKanal2.Controls
                        If ctl.Name <> "ckbEnableP2" Then ctl.Left = ctl.Left + Verschiebung
                    Next
                    For Each ctl In FrameKanal3.Controls
                        If ctl.Name <> "ckbEnableP3" Then ctl.Left = ctl.Left + Verschiebung
                    Next
                    For Each ctl In FrameKanal4.Controls
                        If ctl.Name <> "ckbEnableP4" Then ctl.Left = ctl.Left + Verschiebung
                    Next
                    For Each ctl In FrameKanal5.Controls
                        If ctl.Name <> "ckbEnableP5" Then ctl.Left = ctl.Left + Verschiebung
                    Next
                    For Each ctl In FrameKanal6.Controls
                        If ctl.Name <> "ckbEnableP6" Then ctl.Left = ctl.Left + Verschiebung
                    Next
                    ' The buttons outside the frames move by the same amount, so they stay aligned
                    ' with the widened frames.
                    cmdOk.Left = cmdOk.Left + Verschiebung
                    cmdInitialize.Left = cmdInitialize.Left + Verschiebung
                    cmdCancel.Left = cmdCancel.Left + Verschiebung
                    cmdNetwork.Left = cmdNetwork.Left + Verschiebung
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores one channel's settings from the snapshot that SetUndoValues took; Kanal is 1 to 6.
    ''' Only Variable changes here, so the controls keep showing the edited values until
    ''' Controlssetzen reloads them. The SkipChannel mask is not part of the snapshot, so enable
    ''' changes are not undone here.
    ''' </summary>
    Private Sub UndoChanges(ByVal Kanal As Integer)
        Variable.ckbTz_text(Kanal) = Variable.ckbTz_textOld(Kanal)
        Variable.ckbTz_checkstate(Kanal) = Variable.ckbTz_checkstateOld(Kanal)
        Variable.ckbUs_checkstate(Kanal) = Variable.ckbUs_checkstateOld(Kanal)
        Variable.ckbUnits_checkstate(Kanal) = Variable.ckbUnits_checkstateOld(Kanal)
        Variable.optMm_checked(Kanal) = Variable.optMm_checkedOld(Kanal)
        Variable.optInch_checked(Kanal) = Variable.optInch_checkedOld(Kanal)
        Variable.RotaryEnabled(Kanal) = Variable.RotaryEnabledTemp(Kanal)

    End Sub
    ''' <summary>
    ''' Mirror of UndoChanges: copies the current values into the Old fields, and RotaryEnabled into
    ''' RotaryEnabledTemp. A field added to one of the two methods has to be added to the other, or
    ''' undo would silently keep the edited value.
    ''' </summary>
    Private Sub SetUndoValues(ByVal Kanal As Integer)

        Variable.ckbTz_textOld(Kanal) = Variable.ckbTz_text(Kanal)
        Variable.ckbTz_checkstateOld(Kanal) = Variable.ckbTz_checkstate(Kanal)
        Variable.ckbUs_checkstateOld(Kanal) = Variable.ckbUs_checkstate(Kanal)
        Variable.ckbUnits_checkstateOld(Kanal) = Variable.ckbUnits_checkstate(Kanal)
        Variable.optMm_checkedOld(Kanal) = Variable.optMm_checked(Kanal)
        Variable.optInch_checkedOld(Kanal) = Variable.optInch_checked(Kanal)
        Variable.RotaryEnabledTemp(Kanal) = Variable.RotaryEnabled(Kanal)
    End Sub


    ''' <summary>
    ''' The units and us handlers store CheckState rather than Checked, so every state the checkbox
    ''' can take goes back through Controlssetzen unchanged.
    ''' </summary>
    Private Sub ckbKanal1units_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal1units.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUnits_checkstate(1) = ckbKanal1units.CheckState
    End Sub


    ''' <summary>
    ''' Only the mm button's event is handled. Switching between the mm and inch buttons changes
    ''' mm.Checked in both directions, so both flags are read again from the controls on every
    ''' change. frmCP is refreshed only when IsfrmCPLoaded is set, so an open frmCP shows the new
    ''' unit at once.
    ''' </summary>
    Private Sub optKanal1mm_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optKanal1mm.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.optMm_checked(1) = optKanal1mm.Checked
        Variable.optInch_checked(1) = optKanal1inch.Checked
        If Variable.IsfrmCPLoaded Then
            frmCP.FormUpdate()
        End If
    End Sub


    Private Sub ckbKanal1us_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal1us.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUs_checkstate(1) = ckbKanal1us.CheckState
    End Sub


    Private Sub ckbKanal2units_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal2units.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUnits_checkstate(2) = ckbKanal2units.CheckState
    End Sub


    ''' <summary>
    ''' Same pattern as channel 1 with index 2. Reading both radio buttons keeps optMm_checked and
    ''' optInch_checked consistent with each other.
    ''' </summary>
    Private Sub optKanal2mm_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optKanal2mm.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.optMm_checked(2) = optKanal2mm.Checked
        Variable.optInch_checked(2) = optKanal2inch.Checked
        If Variable.IsfrmCPLoaded Then
            frmCP.FormUpdate()
        End If
    End Sub


    Private Sub ckbKanal2us_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal2us.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUs_checkstate(2) = ckbKanal2us.CheckState
    End Sub


    Private Sub ckbKanal3units_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal3units.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUnits_checkstate(3) = ckbKanal3units.CheckState
    End Sub


    ''' <summary>
    ''' Channel 3 keeps its settings at index 3, even though its enable bit is 64.
    ''' </summary>
    Private Sub optKanal3mm_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optKanal3mm.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.optMm_checked(3) = optKanal3mm.Checked
        Variable.optInch_checked(3) = optKanal3inch.Checked
        If Variable.IsfrmCPLoaded Then
            frmCP.FormUpdate()
        End If
    End Sub


    Private Sub ckbKanal3us_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal3us.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUs_checkstate(3) = ckbKanal3us.CheckState
    End Sub


    Private Sub ckbKanal4units_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal4units.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUnits_checkstate(4) = ckbKanal4units.CheckState
    End Sub


    Private Sub optKanal4mm_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optKanal4mm.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.optMm_checked(4) = optKanal4mm.Checked
        Variable.optInch_checked(4) = optKanal4inch.Checked
        If Variable.IsfrmCPLoaded Then
            frmCP.FormUpdate()
        End If
    End Sub


    Private Sub ckbKanal4us_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal4us.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUs_checkstate(4) = ckbKanal4us.CheckState
    End Sub


    Private Sub ckbKanal5units_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal5units.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUnits_checkstate(5) = ckbKanal5units.CheckState
    End Sub


    ''' <summary>
    ''' Index 5 is used here, matching the channel 5 controls that Controlssetzen fills.
    ''' </summary>
    Private Sub optKanal5mm_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optKanal5mm.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.optMm_checked(5) = optKanal5mm.Checked
        Variable.optInch_checked(5) = optKanal5inch.Checked
        If Variable.IsfrmCPLoaded Then
            frmCP.FormUpdate()
        End If
    End Sub


    Private Sub ckbKanal5us_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal5us.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUs_checkstate(5) = ckbKanal5us.CheckState
    End Sub


    Private Sub ckbKanal6units_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal6units.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUnits_checkstate(6) = ckbKanal6units.CheckState
    End Sub

    ''' <summary>
    ''' Last of the six unit handlers. Any new per-channel setting needs a handler like this, an
    ''' entry in Controlssetzen and an entry in both undo methods.
    ''' </summary>
    Private Sub optKanal6mm_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optKanal6mm.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.optMm_checked(6) = optKanal6mm.Checked
        Variable.optInch_checked(6) = optKanal6inch.Checked
        If Variable.IsfrmCPLoaded Then
            frmCP.FormUpdate()
        End If
    End Sub

    Private Sub ckbKanal6us_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal6us.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.ckbUs_checkstate(6) = ckbKanal6us.CheckState
    End Sub

    ''' <summary>
    ''' A click on an empty area of any frame calls Activate, which gives this form focus and brings
    ''' it to the front.
    ''' </summary>
    Private Sub Frameusb_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Frameusb.Click
        Activate()
    End Sub
	
	Private Sub FrameKanal1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles FrameKanal1.Click
		Activate()
	End Sub

    Private Sub FrameKanal2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles FrameKanal2.Click
        Activate()
    End Sub

    Private Sub FrameKanal3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles FrameKanal3.Click
        Activate()
    End Sub

    Private Sub FrameKanal4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles FrameKanal4.Click
        Activate()
    End Sub

    Private Sub FrameKanal5_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles FrameKanal5.Click
        Activate()
    End Sub

    Private Sub FrameKanal6_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles FrameKanal6.Click
        Activate()
    End Sub

    ''' <summary>
    ''' Loads captions from the strfrmSystemstatus table. Indices 6 to 11 are the channel labels,
    ''' while 16, 17 and 18 are shared by all six channels' us, zero and capture controls. It reads
    ''' only Variable and is Public, so it can be run again after the table changes.
    ''' </summary>
    Public Sub InsertStrings()

        Text = Variable.strfrmSystemstatus(1)
        lblKanal1.Text = Variable.strfrmSystemstatus(6)
        lblKanal2.Text = Variable.strfrmSystemstatus(7)
        lblKanal3.Text = Variable.strfrmSystemstatus(8)
        lblKanal4.Text = Variable.strfrmSystemstatus(9)
        lblKanal5.Text = Variable.strfrmSystemstatus(10)
        lblKanal6.Text = Variable.strfrmSystemstatus(11)
        ckbKanal1us.Text = Variable.strfrmSystemstatus(16)
        ckbKanal2us.Text = Variable.strfrmSystemstatus(16)
        ckbKanal3us.Text = Variable.strfrmSystemstatus(16)
        ckbKanal4us.Text = Variable.strfrmSystemstatus(16)
        ckbKanal5us.Text = Variable.strfrmSystemstatus(16)
        ckbKanal6us.Text = Variable.strfrmSystemstatus(16)

        cmdKanal1zero.Text = Variable.strfrmSystemstatus(17)
        cmdKanal2zero.Text = Variable.strfrmSystemstatus(17)
        cmdKanal3zero.Text = Variable.strfrmSystemstatus(17)
        cmdKanal4zero.Text = Variable.strfrmSystemstatus(17)
        cmdKanal5zero.Text = Variable.strfrmSystemstatus(17)
        cmdKanal6zero.Text = Variable.strfrmSystemstatus(17)
        cmdKanal1capt.Text = Variable.strfrmSystemstatus(18)
        cmdKanal2capt.Text = Variable.strfrmSystemstatus(18)
        cmdKanal3capt.Text = Variable.strfrmSystemstatus(18)
        cmdKanal4capt.Text = Variable.strfrmSystemstatus(18)
        cmdKanal5capt.Text = Variable.strfrmSystemstatus(18)
        cmdKanal6capt.Text = Variable.strfrmSystemstatus(18)

        ' The tool buttons use indices 22 to 25 and 35. Controls not listed here keep their
        ' designer captions.
        cmdQuadrature.Text = Variable.strfrmSystemstatus(22)
        cmdInitialize.Text = Variable.strfrmSystemstatus(23)
        cmdCancel.Text = Variable.strfrmSystemstatus(24)
        cmdRotary.Text = Variable.strfrmSystemstatus(25)
        cmdNetwork.Text = Variable.strfrmSystemstatus(35)

    End Sub
	
    ''' <summary>
    ''' The adapter and tool buttons open their forms with Show, which is modeless, so this form
    ''' stays usable while they are open.
    ''' </summary>
    Private Sub cmdQuadrature_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdQuadrature.Click
        frmQuadraturAdapter.Show()
    End Sub

    Private Sub cmdBIN6_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdBIN6.Click
        frmBIN6Adapter.Show()
    End Sub

    Private Sub cmd21BIT_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmd21BIT.Click
        frm21BITAdapter.Show()
    End Sub

    Private Sub cmdMitutoyo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdMitutoyo.Click
        frmMitutoyoAdapter.Show()
    End Sub

    ''' <summary>
    ''' The Deg handlers store the checkbox state in RotaryEnabled, the value UndoChanges restores
    ''' from RotaryEnabledTemp. Unlike the frmCP refresh, frmRotary.FormUpdate is called on every
    ''' change with no loaded check.
    ''' </summary>
    Private Sub ckbKanal1Deg_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal1Deg.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.RotaryEnabled(1) = ckbKanal1Deg.CheckState
        frmRotary.FormUpdate()
    End Sub

    Private Sub ckbKanal2Deg_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal2Deg.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.RotaryEnabled(2) = ckbKanal2Deg.CheckState
        frmRotary.FormUpdate()
    End Sub

    Private Sub ckbKanal3Deg_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal3Deg.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.RotaryEnabled(3) = ckbKanal3Deg.CheckState
        frmRotary.FormUpdate()
    End Sub

    Private Sub ckbKanal4Deg_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal4Deg.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.RotaryEnabled(4) = ckbKanal4Deg.CheckState
        frmRotary.FormUpdate()
    End Sub

    Private Sub ckbKanal5Deg_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal5Deg.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.RotaryEnabled(5) = ckbKanal5Deg.CheckState
        frmRotary.FormUpdate()
    End Sub

    ''' <summary>
    ''' Index 6 is the last channel, and this is the same pattern as channels 1 to 5.
    ''' </summary>
    Private Sub ckbKanal6Deg_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ckbKanal6Deg.CheckedChanged
        If IsInitializing Then Exit Sub
        Variable.RotaryEnabled(6) = ckbKanal6Deg.CheckState
        frmRotary.FormUpdate()
    End Sub

    ''' <summary>
    ''' Opens the rotary form that the Deg handlers above keep up to date through FormUpdate.
    ''' </summary>
    Private Sub cmdRotary_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRotary.Click
        frmRotary.Show()
    End Sub

    Private Sub cmdAnalog_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAnalog.Click
        frmAnalog.Show()
    End Sub

    Private Sub cmdNetwork_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdNetwork.Click
        frmNetwork.Show()
    End Sub

    ''' <summary>
    ''' Checking the box clears the channel's bit in SkipChannel, and unchecking sets it. The mask
    ''' 254 is 255 minus bit 1. Clearing before adding keeps the add from carrying into the next bit
    ''' or past 255: with SkipChannel = 3, unchecking gives (3 And 254) + 1 = 3, not 4.
    ''' </summary>
    Private Sub ckbEnableP1_CheckedChanged(sender As Object, e As EventArgs) Handles ckbEnableP1.CheckedChanged
        If IsInitializing Then Exit Sub
        Dim SkipChanntemp As Byte
        Dim Showmessage As Boolean
        ' The old mask is kept so that SkipChannelSet is raised only when the byte really changes.
        ' Nothing in this file clears that flag again.
        SkipChanntemp = Variable.SkipChannel
        Showmessage = False
        If ckbEnableP1.Checked Then
            Variable.SkipChannel = Variable.SkipChannel And 254
            Showmessage = True
        Else
            Variable.SkipChannel = (Variable.SkipChannel And 254) + 1
        End If
        If SkipChanntemp <> Variable.SkipChannel Then Variable.SkipChannelSet = True
        ' Showmessage is True only on enabling, so disabling a channel never triggers the
        ' not-connected notice.
        Showmymessage(Showmessage, 1)
    End Sub

    ''' <summary>
    ''' Worked example: with SkipChannel = 65, unchecking P2 gives (65 And 253) + 2 = 67, and
    ''' checking it again gives 67 And 253 = 65. SkipChannelSet becomes True on both changes.
    ''' </summary>
    Private Sub ckbEnableP2_CheckedChanged(sender As Object, e As EventArgs) Handles ckbEnableP2.CheckedChanged
        If IsInitializing Then Exit Sub
        Dim SkipChanntemp As Byte
        Dim Showmessage As Boolean
        SkipChanntemp = Variable.SkipChannel
        Showmessage = False
        If ckbEnableP2.Checked Then
            Variable.SkipChannel = Variable.SkipChannel And 253
            Showmessage = True
        Else
            Variable.SkipChannel = (Variable.SkipChannel And 253) + 2
        End If
        If SkipChanntemp <> Variable.SkipChannel Then Variable.SkipChannelSet = True
        Showmymessage(Showmessage, 2)
    End Sub

    ''' <summary>
    ''' Channel 3 uses bit 64 with mask 191 (255 - 64), matching the bit Controlssetzen tests for
    ''' ckbEnableP3.
    ''' </summary>
    Private Sub ckbEnableP3_CheckedChanged(sender As Object, e As EventArgs) Handles ckbEnableP3.CheckedChanged
        If IsInitializing Then Exit Sub
        Dim SkipChanntemp As Byte
        Dim Showmessage As Boolean
        SkipChanntemp = Variable.SkipChannel
        Showmessage = False
        If ckbEnableP3.Checked Then
            Variable.SkipChannel = Variable.SkipChannel And 191
            Showmessage = True
        Else
            Variable.SkipChannel = (Variable.SkipChannel And 191) + 64
        End If
        If SkipChanntemp <> Variable.SkipChannel Then Variable.SkipChannelSet = True
        Showmymessage(Showmessage, 3)
    End Sub

    ''' <summary>
    ''' Bit 8 with mask 247 (255 - 8) for channel 4.
    ''' </summary>
    Private Sub ckbEnableP4_CheckedChanged(sender As Object, e As EventArgs) Handles ckbEnableP4.CheckedChanged
        If IsInitializing Then Exit Sub
        Dim SkipChanntemp As Byte
        Dim Showmessage As Boolean
        SkipChanntemp = Variable.SkipChannel
        Showmessage = False
        If ckbEnableP4.Checked Then
            Variable.SkipChannel = Variable.SkipChannel And 247
            Showmessage = True
        Else
            Variable.SkipChannel = (Variable.SkipChannel And 247) + 8
        End If
        If SkipChanntemp <> Variable.SkipChannel Then Variable.SkipChannelSet = True
        Showmymessage(Showmessage, 4)
    End Sub

    ''' <summary>
    ''' Bit 16 with mask 239 (255 - 16) for channel 5.
    ''' </summary>
    Private Sub ckbEnableP5_CheckedChanged(sender As Object, e As EventArgs) Handles ckbEnableP5.CheckedChanged
        If IsInitializing Then Exit Sub
        Dim SkipChanntemp As Byte
        Dim Showmessage As Boolean
        SkipChanntemp = Variable.SkipChannel
        Showmessage = False
        If ckbEnableP5.Checked Then
            Variable.SkipChannel = Variable.SkipChannel And 239
            Showmessage = True
        Else
            Variable.SkipChannel = (Variable.SkipChannel And 239) + 16
        End If
        If SkipChanntemp <> Variable.SkipChannel Then Variable.SkipChannelSet = True
        Showmymessage(Showmessage, 5)
    End Sub

    ''' <summary>
    ''' Bit 32 with mask 223 (255 - 32) for channel 6. Together the six bits are 1, 2, 8, 16, 32 and
    ''' 64, so bits 4 and 128 are never touched here.
    ''' </summary>
    Private Sub ckbEnableP6_CheckedChanged(sender As Object, e As EventArgs) Handles ckbEnableP6.CheckedChanged
        If IsInitializing Then Exit Sub
        Dim SkipChanntemp As Byte
        Dim Showmessage As Boolean
        SkipChanntemp = Variable.SkipChannel
        Showmessage = False
        If ckbEnableP6.Checked Then
            Variable.SkipChannel = Variable.SkipChannel And 223
            Showmessage = True
        Else
            Variable.SkipChannel = (Variable.SkipChannel And 223) + 32
        End If
        If SkipChanntemp <> Variable.SkipChannel Then Variable.SkipChannelSet = True
        Showmymessage(Showmessage, 6)
    End Sub

    ''' <summary>
    ''' Formshown becomes True only once the form is first displayed. Enable changes raised by
    ''' Controlssetzen during loading therefore show no message.
    ''' </summary>
    Private Sub frmSystemstatus_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Formshown = True
    End Sub

    ''' <summary>
    ''' Shows message 40 only when all of these hold: the form has been shown, the channel was just
    ''' enabled, DeviceIsConnected(Channel) is False, and no message was shown yet. Messageshown is
    ''' set before MsgBox and is not reset in this file, so further unconnected channels get no
    ''' further notice. Channel is the 1 to 6 index used by DeviceIsConnected.
    ''' </summary>
    Private Sub Showmymessage(ShowMessage As Boolean, Channel As Byte)
        If Formshown Then
            If Variable.DeviceIsConnected(Channel) = False Then
                If ShowMessage And Messageshown = False Then
                    Messageshown = True
                    ' vbMsgBoxSetForeground brings the message box to the foreground, so the
                    ' notice is not left behind this form.
                    MsgBox(Variable.strfrmSystemstatus(40), vbInformation + vbMsgBoxSetForeground)
                End If
            End If
        End If
    End Sub

End Class
