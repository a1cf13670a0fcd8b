' Refreshes the system status window from shared state held in Variable, STEUERFUNKTION and USB,
' and handles the form's click, close and resize events. Abtasten is the polling entry point. It
' can wait for a fresh hardware channel mask, then copies adapter types, readings and unit options
' for six channels into matching sets of controls, and finally sets the USB and Wi-Fi status
' labels. Request flags such as ckbEnablePXUpdate and AdapterSystemstatusUpdate are set elsewhere
' and reset here once handled, so the method is the consuming side of a flag handshake. Closing
' with pending edits asks whether to keep or undo them for channels 1 to 6, and a completed close
' clears IsfrmSystemstatusLoaded.
Option Strict On
Option Explicit On


Partial Friend Class frmSystemstatus
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"

#End Region

#Region "Abtastung"
    ''' <summary>
    ''' Meant to be called repeatedly. Each call reads the current shared values and overwrites the
    ''' controls, so the method keeps no state of its own beyond the flags it clears. The channel
    ''' blocks run only inside the gated section, while the connection labels at the end are
    ''' refreshed on every call that passes the IsInitializing check.
    ''' </summary>
    Public Sub Abtasten()

        ' Returning here while the form is still being set up keeps the control writes below from
        ' running before the controls are ready; nothing is updated, not even the status labels.
        If IsInitializing Then Exit Sub

        ' Val turns a non-numeric kanalfertig into 0, so anything other than a numeric 6 skips all
        ' six channel blocks and leaves their controls as they were.
        If CDbl(Val(STEUERFUNKTION.kanalfertig)) = 6 Then

            Dim ticksStart As Long
            Dim waittime As Integer

            'Wenn Flag gesetzt, lese welche Kanäle gewählt sind
            If Variable.ckbEnablePXUpdate = True Then
                ' Ticks count 100 ns units, so 1000 ms times 10000 gives a deadline 10,000,000
                ' ticks ahead. Once Now passes it, the loop gives up and the mask below is read as
                ' it stands, possibly not refreshed.
                ticksStart = Now.Ticks 'Startzeitpunkt für Timeout
                waittime = 1000 'Timeout
                ' The loop ends only when other code resets SkipChannelRead to False, or when the
                ' timeout is reached. It sleeps in 100 ms steps on the calling thread, so this
                ' call can block for a little over a second.
                Variable.SkipChannelRead = True
                While (Variable.SkipChannelRead = True)
                    'Timeout
                    If (Now.Ticks > ticksStart + (waittime * 10000)) Then
                        Exit While
                    End If
                    Call System.Threading.Thread.Sleep(100)
                End While

                ' Each checkbox shows the inverse of a bit in SkipChannelinHW: a set bit unchecks
                ' the box. P1, P2, P4, P5 and P6 use the values 1, 2, 8, 16 and 32, while P3 uses
                ' 64, and the value 4 is not tested. Example: a mask of 66 (64 + 2) unchecks P2
                ' and P3 and checks the other four.
                If (Variable.SkipChannelinHW And 1) = 1 Then
                    Me.ckbEnableP1.Checked = False
                Else
                    Me.ckbEnableP1.Checked = True
                End If
                If (Variable.SkipChannelinHW And 2) = 2 Then
                    Me.ckbEnableP2.Checked = False
                Else
                    Me.ckbEnableP2.Checked = True
                End If
                If (Variable.SkipChannelinHW And 64) = 64 Then
                    Me.ckbEnableP3.Checked = False
                Else
                    Me.ckbEnableP3.Checked = True
                End If
                If (Variable.SkipChannelinHW And 8) = 8 Then
                    Me.ckbEnableP4.Checked = False
                Else
                    Me.ckbEnableP4.Checked = True
                End If
                If (Variable.SkipChannelinHW And 16) = 16 Then
                    Me.ckbEnableP5.Checked = False
                Else
                    Me.ckbEnableP5.Checked = True
                End If
                If (Variable.SkipChannelinHW And 32) = 32 Then
                    Me.ckbEnableP6.Checked = False
                Else
                    Me.ckbEnableP6.Checked = True
                End If
                ' Clearing the request flag means the wait and the mask read happen once per
                ' request, not on every call.
                Variable.ckbEnablePXUpdate = False
            End If

            ' A label update request is cleared only after a non-empty adapter type has been
            ' shown. If the type is empty, the flag stays True and the label is tried again on the
            ' next call. Indices 1 to 6 map one to one onto lblTypkanal1 to lblTypkanal6.
            If Variable.AdapterSystemstatusUpdate(1) = True Then
                If Variable.AdapterType(1) <> "" Then
                    Me.lblTypkanal1.Text = Variable.AdapterType(1)
                    Variable.AdapterSystemstatusUpdate(1) = False
                End If
            End If
            If Variable.AdapterSystemstatusUpdate(2) = True Then
                If Variable.AdapterType(2) <> "" Then
                    Me.lblTypkanal2.Text = Variable.AdapterType(2)
                    Variable.AdapterSystemstatusUpdate(2) = False
                End If
            End If
            If Variable.AdapterSystemstatusUpdate(3) = True Then
                If Variable.AdapterType(3) <> "" Then
                    Me.lblTypkanal3.Text = Variable.AdapterType(3)
                    Variable.AdapterSystemstatusUpdate(3) = False
                End If
            End If
            If Variable.AdapterSystemstatusUpdate(4) = True Then
                If Variable.AdapterType(4) <> "" Then
                    Me.lblTypkanal4.Text = Variable.AdapterType(4)
                    Variable.AdapterSystemstatusUpdate(4) = False
                End If
            End If
            If Variable.AdapterSystemstatusUpdate(5) = True Then
                If Variable.AdapterType(5) <> "" Then
                    Me.lblTypkanal5.Text = Variable.AdapterType(5)
                    Variable.AdapterSystemstatusUpdate(5) = False
                End If
            End If
            If Variable.AdapterSystemstatusUpdate(6) = True Then
                If Variable.AdapterType(6) <> "" Then
                    Me.lblTypkanal6.Text = Variable.AdapterType(6)
                    Variable.AdapterSystemstatusUpdate(6) = False
                End If
            End If

            ' This is the channel 1 block; the same steps repeat below for channels 2 to 6 with
            ' the index and control names changed. It copies the output text, and CBool converts
            ' the stored enable values into each control's Enabled flag.
            Me.Text1.Text = Variable.OutputText(1)
            Me.optKanal1mm.Enabled = CBool(Variable.optMm_enabled(1))
            Me.optKanal1inch.Enabled = CBool(Variable.optInch_enabled(1))
            Me.ckbKanal1units.Enabled = CBool(Variable.ckbUnits_enabled(1))
            ' The zero button is only ever disabled in this method, never re-enabled. Any one
            ' match is enough to switch it off: a firmware major version above 2, or an adapter
            ' type of QUAD, 21BIT, BIN6 or Mitutoyo.
            If Variable.FirmwareVersionMSB > 2 Then
                Me.cmdKanal1zero.Enabled = False
            End If
            ' Type strings are compared exactly, including the surrounding spaces, so "QUAD"
            ' without the spaces would not match here.
            If STEUERFUNKTION.typKanal1AB = " QUAD " Then
                Me.cmdKanal1zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal1AB = " 21BIT " Then
                Me.cmdKanal1zero.Enabled = False
            End If
            ' BIN6 and Mitutoyo adapters show the K1BIN6 indicator, and every other type hides it.
            If STEUERFUNKTION.typKanal1AB = " BIN6 " Or STEUERFUNKTION.typKanal1AB = "Mitutoyo" Then
                Me.cmdKanal1zero.Enabled = False
                With K1BIN6
                    .Visible = True
                    ' Mid takes characters 5 to 8 of the error code. FromOle reads its argument as
                    ' 0x00BBGGRR, so "1000" gives green (&HC000) and anything else gives red
                    ' (&HFF), including a code too short to reach position 5. Example: "00001000"
                    ' yields "1000" and shows green.
                    Select Case Mid(Variable.AdapterErrorCode(1), 5, 4)
                        Case "1000"
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                        Case Else
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    End Select
                End With
            Else
                Me.K1BIN6.Visible = False
            End If
            ' The mm and inch buttons follow the stored choice only while ckbUnits_checkstate is 0
            ' and the type is "B", " BIN6 " or "Mitutoyo". Otherwise they keep whatever state they
            ' already have.
            If Variable.ckbUnits_checkstate(1) = 0 Then
                If STEUERFUNKTION.typKanal1AB = "B" Then
                    Me.optKanal1mm.Checked = Variable.optMm_checked(1)
                    Me.optKanal1inch.Checked = Variable.optInch_checked(1)
                End If
                If STEUERFUNKTION.typKanal1AB = " BIN6 " Then
                    Me.optKanal1mm.Checked = Variable.optMm_checked(1)
                    Me.optKanal1inch.Checked = Variable.optInch_checked(1)
                End If
                If STEUERFUNKTION.typKanal1AB = "Mitutoyo" Then
                    Me.optKanal1mm.Checked = Variable.optMm_checked(1)
                    Me.optKanal1inch.Checked = Variable.optInch_checked(1)
                End If
            End If

            ' Same steps as channel 1, using index 2 with the Kanal2 controls and K2BIN6.
            Me.Text2.Text = Variable.OutputText(2)
            Me.optKanal2mm.Enabled = CBool(Variable.optMm_enabled(2))
            Me.optKanal2inch.Enabled = CBool(Variable.optInch_enabled(2))
            Me.ckbKanal2units.Enabled = CBool(Variable.ckbUnits_enabled(2))
            If Variable.FirmwareVersionMSB > 2 Then
                Me.cmdKanal2zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal2AB = " QUAD " Then
                Me.cmdKanal2zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal2AB = " 21BIT " Then
                Me.cmdKanal2zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal2AB = " BIN6 " Or STEUERFUNKTION.typKanal2AB = "Mitutoyo" Then
                Me.cmdKanal2zero.Enabled = False
                With K2BIN6
                    .Visible = True
                    Select Case Mid(Variable.AdapterErrorCode(2), 5, 4)
                        Case "1000"
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                        Case Else
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    End Select
                End With
            Else
                Me.K2BIN6.Visible = False
            End If
            If Variable.ckbUnits_checkstate(2) = 0 Then
                If STEUERFUNKTION.typKanal2AB = "B" Then
                    Me.optKanal2mm.Checked = Variable.optMm_checked(2)
                    Me.optKanal2inch.Checked = Variable.optInch_checked(2)
                End If
                If STEUERFUNKTION.typKanal2AB = " BIN6 " Then
                    Me.optKanal2mm.Checked = Variable.optMm_checked(2)
                    Me.optKanal2inch.Checked = Variable.optInch_checked(2)
                End If
                If STEUERFUNKTION.typKanal2AB = "Mitutoyo" Then
                    Me.optKanal2mm.Checked = Variable.optMm_checked(2)
                    Me.optKanal2inch.Checked = Variable.optInch_checked(2)
                End If
            End If

            Me.Text3.Text = Variable.OutputText(3)
            Me.optKanal3mm.Enabled = CBool(Variable.optMm_enabled(3))
            Me.optKanal3inch.Enabled = CBool(Variable.optInch_enabled(3))
            Me.ckbKanal3units.Enabled = CBool(Variable.ckbUnits_enabled(3))
            If Variable.FirmwareVersionMSB > 2 Then
                Me.cmdKanal3zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal3AB = " QUAD " Then
                Me.cmdKanal3zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal3AB = " 21BIT " Then
                Me.cmdKanal3zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal3AB = " BIN6 " Or STEUERFUNKTION.typKanal3AB = "Mitutoyo" Then
                Me.cmdKanal3zero.Enabled = False
                With K3BIN6
                    .Visible = True
                    Select Case Mid(Variable.AdapterErrorCode(3), 5, 4)
                        Case "1000"
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                        Case Else
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    End Select
                End With
            Else
                Me.K3BIN6.Visible = False
            End If
            If Variable.ckbUnits_checkstate(3) = 0 Then
                If STEUERFUNKTION.typKanal3AB = "B" Then
                    Me.optKanal3mm.Checked = Variable.optMm_checked(3)
                    Me.optKanal3inch.Checked = Variable.optInch_checked(3)
                End If
                If STEUERFUNKTION.typKanal3AB = " BIN6 " Then
                    Me.optKanal3mm.Checked = Variable.optMm_checked(3)
                    Me.optKanal3inch.Checked = Variable.optInch_checked(3)
                End If
                If STEUERFUNKTION.typKanal3AB = "Mitutoyo" Then
                    Me.optKanal3mm.Checked = Variable.optMm_checked(3)
                    Me.optKanal3inch.Checked = Variable.optInch_checked(3)
                End If
            End If

            Me.Text4.Text = Variable.OutputText(4)
            Me.optKanal4mm.Enabled = CBool(Variable.optMm_enabled(4))
            Me.optKanal4inch.Enabled = CBool(Variable.optInch_enabled(4))
            Me.ckbKanal4units.Enabled = CBool(Variable.ckbUnits_enabled(4))
            If Variable.FirmwareVersionMSB > 2 Then
                Me.cmdKanal4zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal4AB = " QUAD " Then
                Me.cmdKanal4zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal4AB = " 21BIT " Then
                Me.cmdKanal4zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal4AB = " BIN6 " Or STEUERFUNKTION.typKanal4AB = "Mitutoyo" Then
                Me.cmdKanal4zero.Enabled = False
                With K4BIN6
                    .Visible = True
                    Select Case Mid(Variable.AdapterErrorCode(4), 5, 4)
                        Case "1000"
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                        Case Else
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    End Select
                End With
            Else
                Me.K4BIN6.Visible = False
            End If
            If Variable.ckbUnits_checkstate(4) = 0 Then
                If STEUERFUNKTION.typKanal4AB = "B" Then
                    Me.optKanal4mm.Checked = Variable.optMm_checked(4)
                    Me.optKanal4inch.Checked = Variable.optInch_checked(4)
                End If
                If STEUERFUNKTION.typKanal4AB = " BIN6 " Then
                    Me.optKanal4mm.Checked = Variable.optMm_checked(4)
                    Me.optKanal4inch.Checked = Variable.optInch_checked(4)
                End If
                If STEUERFUNKTION.typKanal4AB = "Mitutoyo" Then
                    Me.optKanal4mm.Checked = Variable.optMm_checked(4)
                    Me.optKanal4inch.Checked = Variable.optInch_checked(4)
                End If
            End If

            Me.Text5.Text = Variable.OutputText(5)
            Me.optKanal5mm.Enabled = CBool(Variable.optMm_enabled(5))
            Me.optKanal5inch.Enabled = CBool(Variable.optInch_enabled(5))
            Me.ckbKanal5units.Enabled = CBool(Variable.ckbUnits_enabled(5))
            If Variable.FirmwareVersionMSB > 2 Then
                Me.cmdKanal5zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal5AB = " QUAD " Then
                Me.cmdKanal5zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal5AB = " 21BIT " Then
                Me.cmdKanal5zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal5AB = " BIN6 " Or STEUERFUNKTION.typKanal5AB = "Mitutoyo" Then
                Me.cmdKanal5zero.Enabled = False
                With K5BIN6
                    .Visible = True
                    Select Case Mid(Variable.AdapterErrorCode(5), 5, 4)
                        Case "1000"
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                        Case Else
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    End Select
                End With
            Else
                Me.K5BIN6.Visible = False
            End If
            If Variable.ckbUnits_checkstate(5) = 0 Then
                If STEUERFUNKTION.typKanal5AB = "B" Then
                    Me.optKanal5mm.Checked = Variable.optMm_checked(5)
                    Me.optKanal5inch.Checked = Variable.optInch_checked(5)
                End If
                If STEUERFUNKTION.typKanal5AB = " BIN6 " Then
                    Me.optKanal5mm.Checked = Variable.optMm_checked(5)
                    Me.optKanal5inch.Checked = Variable.optInch_checked(5)
                End If
                If STEUERFUNKTION.typKanal5AB = "Mitutoyo" Then
                    Me.optKanal5mm.Checked = Variable.optMm_checked(5)
                    Me.optKanal5inch.Checked = Variable.optInch_checked(5)
                End If
            End If

            Me.Text6.Text = Variable.OutputText(6)
            Me.optKanal6mm.Enabled = CBool(Variable.optMm_enabled(6))
            Me.optKanal6inch.Enabled = CBool(Variable.optInch_enabled(6))
            Me.ckbKanal6units.Enabled = CBool(Variable.ckbUnits_enabled(6))
            If Variable.FirmwareVersionMSB > 2 Then
                Me.cmdKanal6zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal6AB = " QUAD " Then
                Me.cmdKanal6zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal6AB = " 21BIT " Then
                Me.cmdKanal6zero.Enabled = False
            End If
            If STEUERFUNKTION.typKanal6AB = " BIN6 " Or STEUERFUNKTION.typKanal6AB = "Mitutoyo" Then
                Me.cmdKanal6zero.Enabled = False
                With K6BIN6
                    .Visible = True
                    Select Case Mid(Variable.AdapterErrorCode(6), 5, 4)
                        Case "1000"
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                        Case Else
                            .BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    End Select
                End With
            Else
                Me.K6BIN6.Visible = False
            End If
            If Variable.ckbUnits_checkstate(6) = 0 Then
                If STEUERFUNKTION.typKanal6AB = "B" Then
                    Me.optKanal6mm.Checked = Variable.optMm_checked(6)
                    Me.optKanal6inch.Checked = Variable.optInch_checked(6)
                End If
                If STEUERFUNKTION.typKanal6AB = " BIN6 " Then
                    Me.optKanal6mm.Checked = Variable.optMm_checked(6)
                    Me.optKanal6inch.Checked = Variable.optInch_checked(6)
                End If
                If STEUERFUNKTION.typKanal6AB = "Mitutoyo" Then
                    Me.optKanal6mm.Checked = Variable.optMm_checked(6)
                    Me.optKanal6inch.Checked = Variable.optInch_checked(6)
                End If
            End If
        End If

        ' The connection labels are updated on every call, even when the channel section was
        ' skipped. A negative Fehler matches neither test and leaves the USB label unchanged.
        If USB.Fehler > 0 Then
            Me.lblUsbstatus.Text = Variable.strfrmSystemstatus(29)
            Me.lblUsbstatus.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        End If
        If USB.Fehler = 0 Then
            Me.lblUsbstatus.Text = Variable.strfrmSystemstatus(30)
            Me.lblUsbstatus.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000)
        End If

        ' A TCP client connection shows "TCP " followed by text 30 in orange. Without one, the
        ' label shows text 29 in red.
        If Variable.WifiTCPClientConnected = True Then
            Me.lblWifistatus.Text = "TCP " & Variable.strfrmSystemstatus(30)
            Me.lblWifistatus.ForeColor = Color.Orange
        Else
            Me.lblWifistatus.Text = Variable.strfrmSystemstatus(29)
            Me.lblWifistatus.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        End If


        ' This check comes last, so it wins. A Wi-Fi connection overwrites the label set just
        ' above with text 30 in green, and it also forces the USB label to text 29 in red,
        ' replacing the result of the Fehler tests. Moving this block earlier would let those
        ' earlier writes take precedence.
        If Variable.WifiConnected = True Then
            Me.lblWifistatus.Text = Variable.strfrmSystemstatus(30)
            Me.lblWifistatus.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000)

            Me.lblUsbstatus.Text = Variable.strfrmSystemstatus(29)
            Me.lblUsbstatus.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        End If

    End Sub
#End Region

#Region "Form Click"
    ''' <summary>
    ''' Activating on click brings this window to the front and gives it focus among the other
    ''' windows.
    ''' </summary>
    Private Sub frmSystemstatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Activate()
    End Sub
#End Region

#Region "Form Closed"
    ''' <summary>
    ''' Clearing the flag once the form has actually closed lets other code see that the window is
    ''' gone. This handler is not reached when FormClosing cancels the close.
    ''' </summary>
    Private Sub frmSystemstatus_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Variable.IsfrmSystemstatusLoaded = False
    End Sub
#End Region

#Region "Form Closing"
    Private Sub frmSystemstatus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Programm beenden abfragen, solange noch Änderungen gespeichert werden müssen
        If IsChanged() Then
            ' The question appears only when IsChanged reports pending edits; otherwise the form
            ' closes without a prompt. The chosen button decides what happens to the edits of
            ' channels 1 to 6.
            Select Case MsgBox(Variable.strfrmSystemstatus(31), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                'Änderungen speichern
                Case MsgBoxResult.Yes
                    ' Yes calls SetUndoValues for each channel from 1 to 6 and then lets the close
                    ' go ahead.
                    For ch As Byte = 1 To 6
                        Call SetUndoValues(ch)
                    Next ch
                'Änderungen verwerfen
                Case MsgBoxResult.No
                    ' No calls UndoChanges for each channel from 1 to 6 before the form closes.
                    For ch As Byte = 1 To 6
                        Call UndoChanges(ch)
                    Next ch
                Case MsgBoxResult.Cancel
                    ' Cancel keeps the form open, so FormClosed does not run and the loaded flag
                    ' stays set. Closing the message box with its own close button also returns
                    ' Cancel.
                    e.Cancel = True
            End Select
        End If
    End Sub
#End Region

#Region "Form Resize"
    Private Sub frmSystemstatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' MdiParent is reassigned to MDIMain on every resize, and the width and height are set to
        ' fixed scaled values, so any resize snaps back to the same size. The LSB test applies to
        ' every major version: 5.89 also gets 637, while 5.10 gets 657.
        Me.MdiParent = My.Forms.MDIMain
        ' With VB And, every test is evaluated. Firmware 3.80 and 4.10 give 657; 7.80, 3.89, 3.74
        ' and 2.99 give 637.
        If (Variable.FirmwareVersionMSB > 3 Or (Variable.FirmwareVersionMSB = 3 And Variable.FirmwareVersionLSB > 74)) And Not Variable.FirmwareVersionMSB = 7 And Not Variable.FirmwareVersionLSB = 89 Then
            Me.Width = Skaliert(657)
        Else
            Me.Width = Skaliert(637)
        End If
        ' The height does not depend on the firmware version; only this call passes True to
        ' Skaliert.
        Me.Height = Skaliert(390, True)
    End Sub
#End Region

End Class
