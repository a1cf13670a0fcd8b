' Lets the user edit output settings for six channels, numbered 1 to 6, that live in shared arrays
' (IOOutputManual, IOOutputER/EZ/LZ/LR, IOOutputRange, IOOutputZTolerance, IOOutputValue,
' IOOutputPort), and set the Zero1Command…Zero6Command flags. On Load the form joins MDIMain,
' marks itself open, applies its texts and copies the arrays into the controls. Edits flow back to
' the arrays as the user works: checkbox changes, Enter in a text box, focus leaving a text box,
' or an H/L button click. SetOutputStates turns the command flags into green or red labels, and
' must be called from outside the form.
Partial Public Class frmIOOutputControl
    Inherits System.Windows.Forms.Form
#Region " Vom Windows Form Designer generierter Code "

    ''' <summary>
    ''' Intercepts window messages before the base form handles them, so a maximise request is
    ''' dropped rather than acted on.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        '-- Eliminates the maximise button --
        If m.Msg = &H112 AndAlso (m.WParam.ToInt32() And &HFFF0) = &HF030 Then
            Return
        End If
        ' Every other message, including other system commands such as minimise or close, goes on
        ' to the normal form handling.
        MyBase.WndProc(m)

    End Sub
    ''' <summary>
    ''' Each of the 24 owner-draw combo boxes (ER, EZ, LZ and LR for channels 1 to 6) forwards its
    ''' DrawItem event to the one shared painter below.
    ''' </summary>
    Private Sub cmbERP1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbERP1.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbERP2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbERP2.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbERP3_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbERP3.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbERP4_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbERP4.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbERP5_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbERP5.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbERP6_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbERP6.DrawItem
        Call ImagesInCombobox(e)
    End Sub

    ''' <summary>
    ''' Same forwarding for the EZ combo boxes of channels 1 to 6.
    ''' </summary>
    Private Sub cmbEZP1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbEZP1.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbEZP2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbEZP2.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbEZP3_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbEZP3.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbEZP4_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbEZP4.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbEZP5_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbEZP5.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbEZP6_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbEZP6.DrawItem
        Call ImagesInCombobox(e)
    End Sub

    ''' <summary>
    ''' Same forwarding for the LZ combo boxes of channels 1 to 6.
    ''' </summary>
    Private Sub cmbLZP1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLZP1.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLZP2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLZP2.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLZP3_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLZP3.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLZP4_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLZP4.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLZP5_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLZP5.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLZP6_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLZP6.DrawItem
        Call ImagesInCombobox(e)
    End Sub

    ''' <summary>
    ''' Same forwarding for the LR combo boxes of channels 1 to 6.
    ''' </summary>
    Private Sub cmbLRP1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLRP1.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLRP2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLRP2.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLRP3_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLRP3.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLRP4_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLRP4.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLRP5_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLRP5.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    Private Sub cmbLRP6_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLRP6.DrawItem
        Call ImagesInCombobox(e)
    End Sub
    ''' <summary>
    ''' Paints the ImageList1 image whose position equals the item index at the item's top-left
    ''' corner; no text, background or focus rectangle is drawn, so the picture alone shows the
    ''' choice.
    ''' </summary>
    Private Sub ImagesInCombobox(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Windows raises DrawItem with index -1 when there is no item to draw, for example an
        ' empty selection, and ImageList1.Images(-1) would throw, so nothing is painted then.
        If e.Index <> -1 Then
            e.Graphics.DrawImage(ImageList1.Images(e.Index), e.Bounds.Left, e.Bounds.Top)
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Copies the localised strings into the caption and labels; it is public, so it can be run
    ''' again on an open form to reapply texts. Entries 14 and 15 of the same table are used later
    ''' as validation messages.
    ''' </summary>
    Public Sub InsertStrings()
        Me.Text = strfrmIOOutputControl(1)
        lblEnable.Text = strfrmIOOutputControl(2)
        lblSet.Text = strfrmIOOutputControl(3)
        lblRange.Text = strfrmIOOutputControl(4)
        lblValue.Text = strfrmIOOutputControl(5)
        lblOutput.Text = strfrmIOOutputControl(6)
        lblOutputPortState.Text = strfrmIOOutputControl(10)
    End Sub

    ''' <summary>
    ''' Clears the shared open flag on close so other code can tell the form is gone; Load sets it
    ''' back, so the flag follows the form's lifetime.
    ''' </summary>
    Private Sub frmIOOutputControl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        IsfrmIOOutputControlLoaded = False
    End Sub


    ''' <summary>
    ''' The order matters: texts first, then Initialize loads the stored values into the controls;
    ''' the Beep only signals that the form has opened.
    ''' </summary>
    Private Sub frmIOOutputControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Makes the form a child window of MDIMain, so it lives inside the main window.
        Me.MdiParent = MDIMain
        IsfrmIOOutputControlLoaded = True
        InsertStrings()
        Initialize()
        Beep()
    End Sub
    ''' <summary>
    ''' Pushes the shared arrays into the controls; it also repairs out-of-range combo values in the
    ''' arrays themselves, so calling it changes shared state.
    ''' </summary>
    Sub Initialize()
        'Enable Checkboxes
        chkEnableP1.Checked = Not IOOutputManual(1)
        ' Setting Checked raises CheckedChanged whenever the value changes, and the handler writes
        ' Not Checked back into IOOutputManual, which is the same value, so this round trip leaves
        ' the arrays unchanged.
        chkEnableP2.Checked = Not IOOutputManual(2)
        chkEnableP3.Checked = Not IOOutputManual(3)
        chkEnableP4.Checked = Not IOOutputManual(4)
        chkEnableP5.Checked = Not IOOutputManual(5)
        chkEnableP6.Checked = Not IOOutputManual(6)

        'Panel enabled?
        pnlSetP1.Enabled = Not IOOutputManual(1)
        pnlSetP2.Enabled = Not IOOutputManual(2)
        pnlSetP3.Enabled = Not IOOutputManual(3)
        pnlSetP4.Enabled = Not IOOutputManual(4)
        pnlSetP5.Enabled = Not IOOutputManual(5)
        pnlSetP6.Enabled = Not IOOutputManual(6)
        Dim i As Integer
        ' Clamps each channel's combo values before they reach SelectedIndex, since assigning an
        ' index outside the item list throws ArgumentOutOfRangeException. Example: IOOutputER(3) =
        ' 5 becomes 0, and IOOutputLR(1) = -1 becomes 0.
        For i = 1 To 6
            If IOOutputER(i) > 2 Or IOOutputER(i) < 0 Then IOOutputER(i) = 0
            If IOOutputEZ(i) > 2 Or IOOutputEZ(i) < 0 Then IOOutputEZ(i) = 0
            If IOOutputLZ(i) > 2 Or IOOutputLZ(i) < 0 Then IOOutputLZ(i) = 0
            If IOOutputLR(i) > 2 Or IOOutputLR(i) < 0 Then IOOutputLR(i) = 0
            ' Port values are kept within 0..6, but an invalid one falls back to 6, not 0.
            ' Example: IOOutputPort(2) = 9 or -1 both become 6.
            If IOOutputPort(i) > 6 Or IOOutputPort(i) < 0 Then IOOutputPort(i) = 6

        Next
        ' Combo positions map straight onto the stored numbers, so item order in each combo must
        ' match the meaning of 0, 1 and 2 in the arrays.
        cmbERP1.SelectedIndex = IOOutputER(1)
        cmbERP2.SelectedIndex = IOOutputER(2)
        cmbERP3.SelectedIndex = IOOutputER(3)
        cmbERP4.SelectedIndex = IOOutputER(4)
        cmbERP5.SelectedIndex = IOOutputER(5)
        cmbERP6.SelectedIndex = IOOutputER(6)

        cmbEZP1.SelectedIndex = IOOutputEZ(1)
        cmbEZP2.SelectedIndex = IOOutputEZ(2)
        cmbEZP3.SelectedIndex = IOOutputEZ(3)
        cmbEZP4.SelectedIndex = IOOutputEZ(4)
        cmbEZP5.SelectedIndex = IOOutputEZ(5)
        cmbEZP6.SelectedIndex = IOOutputEZ(6)

        cmbLZP1.SelectedIndex = IOOutputLZ(1)
        cmbLZP2.SelectedIndex = IOOutputLZ(2)
        cmbLZP3.SelectedIndex = IOOutputLZ(3)
        cmbLZP4.SelectedIndex = IOOutputLZ(4)
        cmbLZP5.SelectedIndex = IOOutputLZ(5)
        cmbLZP6.SelectedIndex = IOOutputLZ(6)

        cmbLRP1.SelectedIndex = IOOutputLR(1)
        cmbLRP2.SelectedIndex = IOOutputLR(2)
        cmbLRP3.SelectedIndex = IOOutputLR(3)
        cmbLRP4.SelectedIndex = IOOutputLR(4)
        cmbLRP5.SelectedIndex = IOOutputLR(5)
        cmbLRP6.SelectedIndex = IOOutputLR(6)

        'TextBoxen
        txtRangeP1.Text = IOOutputRange(1).ToString
        ' Range, tolerance and value arrays are shown with ToString, using the current culture's
        ' number format; the key handlers below parse them back with ValIP.
        txtRangeP2.Text = IOOutputRange(2).ToString
        txtRangeP3.Text = IOOutputRange(3).ToString
        txtRangeP4.Text = IOOutputRange(4).ToString
        txtRangeP5.Text = IOOutputRange(5).ToString
        txtRangeP6.Text = IOOutputRange(6).ToString

        txtZTolP1.Text = IOOutputZTolerance(1).ToString
        txtZTolP2.Text = IOOutputZTolerance(2).ToString
        txtZTolP3.Text = IOOutputZTolerance(3).ToString
        txtZTolP4.Text = IOOutputZTolerance(4).ToString
        txtZTolP5.Text = IOOutputZTolerance(5).ToString
        txtZTolP6.Text = IOOutputZTolerance(6).ToString

        txtValueP1.Text = IOOutputValue(1).ToString
        txtValueP2.Text = IOOutputValue(2).ToString
        txtValueP3.Text = IOOutputValue(3).ToString
        txtValueP4.Text = IOOutputValue(4).ToString
        txtValueP5.Text = IOOutputValue(5).ToString
        txtValueP6.Text = IOOutputValue(6).ToString


        ' Port combos take the clamped 0..6 values, so each of them needs at least seven items.
        cmbP1.SelectedIndex = IOOutputPort(1)
        cmbP2.SelectedIndex = IOOutputPort(2)
        cmbP3.SelectedIndex = IOOutputPort(3)
        cmbP4.SelectedIndex = IOOutputPort(4)
        cmbP5.SelectedIndex = IOOutputPort(5)
        cmbP6.SelectedIndex = IOOutputPort(6)
    End Sub

    ''' <summary>
    ''' A checked box means the channel is not manual. Its set panel is enabled or disabled to
    ''' match, and the H/L buttons check the same flag.
    ''' </summary>
    Private Sub chkEnableP1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableP1.CheckedChanged
        ' This writes the shared array at once; it does not wait for OK. It also runs while
        ' Initialize sets the box.
        IOOutputManual(1) = Not chkEnableP1.Checked
        pnlSetP1.Enabled = Not IOOutputManual(1)
    End Sub

    Private Sub chkEnableP2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableP2.CheckedChanged
        IOOutputManual(2) = Not chkEnableP2.Checked
        pnlSetP2.Enabled = Not IOOutputManual(2)
    End Sub

    Private Sub chkEnableP3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableP3.CheckedChanged
        IOOutputManual(3) = Not chkEnableP3.Checked
        pnlSetP3.Enabled = Not IOOutputManual(3)
    End Sub

    Private Sub chkEnableP4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableP4.CheckedChanged
        IOOutputManual(4) = Not chkEnableP4.Checked
        pnlSetP4.Enabled = Not IOOutputManual(4)
    End Sub

    Private Sub chkEnableP5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableP5.CheckedChanged
        IOOutputManual(5) = Not chkEnableP5.Checked
        pnlSetP5.Enabled = Not IOOutputManual(5)
    End Sub

    Private Sub chkEnableP6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableP6.CheckedChanged
        IOOutputManual(6) = Not chkEnableP6.Checked
        pnlSetP6.Enabled = Not IOOutputManual(6)
    End Sub

    ''' <summary>
    ''' Clicking OK first takes focus from any active text box, so its LostFocus check runs and
    ''' saves or restores the text before the form closes.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' H sets the channel's command flag to 1 and L sets it to 0, but only while the channel is not
    ''' manual; in manual mode the click does nothing at all.
    ''' </summary>
    Private Sub cmdP1H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP1H.Click
        ' The label colour does not change here; lblOP1 shows the new state only on the next
        ' SetOutputStates call.
        If IOOutputManual(1) = False Then
            Zero1Command = 1
        End If
    End Sub

    Private Sub cmdP2H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP2H.Click
        If IOOutputManual(2) = False Then
            Zero2Command = 1
        End If
    End Sub

    Private Sub cmdP3H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP3H.Click
        If IOOutputManual(3) = False Then
            Zero3Command = 1
        End If
    End Sub

    Private Sub cmdP4H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP4H.Click
        If IOOutputManual(4) = False Then
            Zero4Command = 1
        End If
    End Sub

    Private Sub cmdP5H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP5H.Click
        If IOOutputManual(5) = False Then
            Zero5Command = 1
        End If
    End Sub

    Private Sub cmdP6H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP6H.Click
        If IOOutputManual(6) = False Then
            Zero6Command = 1
        End If
    End Sub

    ''' <summary>
    ''' L counterpart for channel 1: sets the command flag to 0, with the same manual guard as the H
    ''' button.
    ''' </summary>
    Private Sub cmdP1L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP1L.Click
        If IOOutputManual(1) = False Then
            Zero1Command = 0
        End If
    End Sub

    Private Sub cmdP2L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP2L.Click
        If IOOutputManual(2) = False Then
            Zero2Command = 0
        End If
    End Sub

    Private Sub cmdP3L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP3L.Click
        If IOOutputManual(3) = False Then
            Zero3Command = 0
        End If
    End Sub

    Private Sub cmdP4L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP4L.Click
        If IOOutputManual(4) = False Then
            Zero4Command = 0
        End If
    End Sub

    Private Sub cmdP5L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP5L.Click
        If IOOutputManual(5) = False Then
            Zero5Command = 0
        End If
    End Sub

    Private Sub cmdP6L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdP6L.Click
        If IOOutputManual(6) = False Then
            Zero6Command = 0
        End If
    End Sub


    ''' <summary>
    ''' Colours lblOP1…lblOP6 from the six command flags: 1 gives green, and any other value,
    ''' including 0 or an unexpected number, gives red.
    ''' </summary>
    Public Sub SetOutputStates()
        ' With FirmwareVersionMSB of 2 or below the labels are left alone and keep whatever colour
        ' they had. Example: 3 refreshes them, 2 skips every label.
        If FirmwareVersionMSB > 2 Then
            Select Case Zero1Command
                Case 1
                    lblOP1.BackColor = Color.Green
                Case Else
                    lblOP1.BackColor = Color.Red
            End Select

            Select Case Zero2Command
                Case 1
                    lblOP2.BackColor = Color.Green
                Case Else
                    lblOP2.BackColor = Color.Red
            End Select

            Select Case Zero3Command
                Case 1
                    lblOP3.BackColor = Color.Green
                Case Else
                    lblOP3.BackColor = Color.Red
            End Select

            Select Case Zero4Command
                Case 1
                    lblOP4.BackColor = Color.Green
                Case Else
                    lblOP4.BackColor = Color.Red
            End Select

            Select Case Zero5Command
                Case 1
                    lblOP5.BackColor = Color.Green
                Case Else
                    lblOP5.BackColor = Color.Red
            End Select

            Select Case Zero6Command
                Case 1
                    lblOP6.BackColor = Color.Green
                Case Else
                    lblOP6.BackColor = Color.Red
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Each range box hands its channel number to shared handlers: Enter checks and saves at once,
    ''' and losing focus does the same check with a message.
    ''' </summary>
    Private Sub txtRangeP1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRangeP1.KeyPress
        Call txtRangeKeyPress(sender, e, 1)
    End Sub
    ''' <summary>
    ''' LostFocus also fires after an Enter that was accepted; it then repeats the same check and
    ''' stores the same value again, which changes nothing.
    ''' </summary>
    Private Sub txtRangeP1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRangeP1.LostFocus
        txtRangeLostFocus(sender, 1)
    End Sub

    Private Sub txtRangeP2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRangeP2.KeyPress
        Call txtRangeKeyPress(sender, e, 2)

    End Sub
    Private Sub txtRangeP2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRangeP2.LostFocus
        txtRangeLostFocus(sender, 2)
    End Sub
    Private Sub txtRangeP3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRangeP3.KeyPress
        Call txtRangeKeyPress(sender, e, 3)
    End Sub
    Private Sub txtRangeP3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRangeP3.LostFocus
        txtRangeLostFocus(sender, 3)
    End Sub

    Private Sub txtRangeP4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRangeP4.KeyPress
        Call txtRangeKeyPress(sender, e, 4)

    End Sub
    Private Sub txtRangeP4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRangeP4.LostFocus
        txtRangeLostFocus(sender, 4)
    End Sub
    Private Sub txtRangeP5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRangeP5.KeyPress
        Call txtRangeKeyPress(sender, e, 5)
    End Sub
    Private Sub txtRangeP5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRangeP5.LostFocus
        txtRangeLostFocus(sender, 5)
    End Sub

    Private Sub txtRangeP6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRangeP6.KeyPress
        Call txtRangeKeyPress(sender, e, 6)

    End Sub
    Private Sub txtRangeP6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRangeP6.LostFocus
        Call txtRangeLostFocus(sender, 6)
    End Sub
    ''' <summary>
    ''' Only Enter (character 13) is acted on; other keys are not filtered and e.Handled is never
    ''' set, so the text box receives every key as usual.
    ''' </summary>
    Private Sub txtRangeKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs, ByVal Kanal As Integer)
        If Asc(e.KeyChar) = 13 Then
            Dim temp As Double
            With CType(sender, TextBox)
                ' Checks the raw text, parsed with ValIP, against the channel's stored tolerance;
                ' the range must be strictly larger in magnitude.
                temp = STRINGFUNCTIONS.ValIP(.Text)
                ' Equal values are refused too. Example: tolerance 0.5, so 0.5 or -0.3 is refused
                ' and 2 is accepted.
                If Math.Abs(temp) <= Math.Abs(IOOutputZTolerance(Kanal)) Then
                    ' Refused input is not reported here. Moving focus to cmdOk (the hidden cmdDummy
                    ' takes none) raises this box's LostFocus, which shows the message and restores
                    ' the stored value.
                    cmdOk.Focus()
                    Exit Sub
                End If
                ' On acceptance the text is normalised first and the stored value is parsed again
                ' from that normalised text, so the stored value and the shown text agree.
                .Text = STRINGFUNCTIONS.NumericString(.Text)
                ' Math.Abs keeps only the magnitude. Example: typing -4 stores 4 while the box
                ' still shows its normalised text.
                IOOutputRange(Kanal) = Math.Abs(STRINGFUNCTIONS.ValIP(.Text))
                ' Moves the caret to the end, since replacing .Text resets the caret to the start.
                .SelectionStart = .TextLength
            End With
        End If
    End Sub
    ''' <summary>
    ''' Runs whenever a range box loses focus, including when the refused-Enter path moves focus to
    ''' cmdOk, so every refusal ends up here.
    ''' </summary>
    Private Sub txtRangeLostFocus(ByVal sender As Object, ByVal Kanal As Integer)
        Dim temp As Double
        With CType(sender, TextBox)
            temp = STRINGFUNCTIONS.ValIP(.Text)
            ' Same rule as on Enter: the magnitude must be above the stored tolerance, or the
            ' input is refused.
            If Math.Abs(temp) <= Math.Abs(IOOutputZTolerance(Kanal)) Then
                MsgBox(strfrmIOOutputControl(14), MsgBoxStyle.Information)
                ' Restores the last stored range so the box never keeps refused text; the array is
                ' not touched on this path.
                .Text = IOOutputRange(Kanal).ToString
                Exit Sub
            End If
        End With
        ' Accepted path: normalise, then store the magnitude, the same as on Enter.
        With CType(sender, TextBox)
            .Text = STRINGFUNCTIONS.NumericString(.Text)
            IOOutputRange(Kanal) = Math.Abs(STRINGFUNCTIONS.ValIP(.Text))
        End With
    End Sub


    ''' <summary>
    ''' Tolerance boxes follow the same pattern as range boxes, checked the other way around,
    ''' against the stored range.
    ''' </summary>
    Private Sub txtZTolP1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZTolP1.KeyPress
        Call txtZTolKeyPress(sender, e, 1)
    End Sub
    Private Sub txtZTolP1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZTolP1.LostFocus
        txtZTolLostFocus(sender, 1)
    End Sub
    Private Sub txtZTolP2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZTolP2.KeyPress
        Call txtZTolKeyPress(sender, e, 2)
    End Sub
    Private Sub txtZTolP2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZTolP2.LostFocus
        txtZTolLostFocus(sender, 2)
    End Sub
    Private Sub txtZTolP3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZTolP3.KeyPress
        Call txtZTolKeyPress(sender, e, 3)

    End Sub
    Private Sub txtZTolP3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZTolP3.LostFocus
        txtZTolLostFocus(sender, 3)
    End Sub
    Private Sub txtZTolP4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZTolP4.KeyPress
        Call txtZTolKeyPress(sender, e, 4)
    End Sub
    Private Sub txtZTolP4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZTolP4.LostFocus
        txtZTolLostFocus(sender, 4)
    End Sub

    Private Sub txtZTolP5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZTolP5.KeyPress
        Call txtZTolKeyPress(sender, e, 5)

    End Sub
    Private Sub txtZTolP5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZTolP5.LostFocus
        txtZTolLostFocus(sender, 5)
    End Sub
    Private Sub txtZTolP6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZTolP6.KeyPress
        Call txtZTolKeyPress(sender, e, 6)

    End Sub
    Private Sub txtZTolP6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZTolP6.LostFocus
        txtZTolLostFocus(sender, 6)

    End Sub
    ''' <summary>
    ''' Together with txtRangeKeyPress this keeps tolerance strictly below range in magnitude, but
    ''' each side is checked only against the other's currently stored value.
    ''' </summary>
    Private Sub txtZTolKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs, ByVal Kanal As Integer)
        If Asc(e.KeyChar) = 13 Then
            Dim temp As Double
            With CType(sender, TextBox)
                temp = STRINGFUNCTIONS.ValIP(.Text)
                ' Refused when the magnitude is equal to or above the range. Example: range 10, so
                ' 10 or -12 is refused and 9.5 is accepted.
                If Math.Abs(temp) >= Math.Abs(IOOutputRange(Kanal)) Then
                    ' The focus move raises txtZTolLostFocus, which shows message 15 and puts back
                    ' the stored tolerance.
                    cmdOk.Focus()
                    Exit Sub
                End If
                .Text = STRINGFUNCTIONS.NumericString(.Text)
                ' Stores the magnitude of the normalised text, so a negative entry such as -0.2 is
                ' kept as 0.2.
                IOOutputZTolerance(Kanal) = Math.Abs(STRINGFUNCTIONS.ValIP(.Text))
                .SelectionStart = .TextLength
            End With
        End If
    End Sub
    ''' <summary>
    ''' Final check when a tolerance box loses focus; it holds the same rule as the Enter handler,
    ''' with message 15 on refusal.
    ''' </summary>
    Private Sub txtZTolLostFocus(ByVal sender As Object, ByVal Kanal As Integer)

        Dim temp As Double
        With CType(sender, TextBox)
            temp = STRINGFUNCTIONS.ValIP(.Text)
            ' A stored range of 0 refuses every tolerance, because any magnitude is at least 0.
            If Math.Abs(temp) >= Math.Abs(IOOutputRange(Kanal)) Then
                MsgBox(strfrmIOOutputControl(15), MsgBoxStyle.Information)
                ' Puts back the previously stored tolerance; IOOutputZTolerance is left unchanged.
                .Text = IOOutputZTolerance(Kanal).ToString
                Exit Sub
            End If
        End With
        ' Accepted path: the text is normalised and its magnitude stored, so what is shown and
        ' what is saved agree.
        With CType(sender, TextBox)
            .Text = STRINGFUNCTIONS.NumericString(.Text)
            IOOutputZTolerance(Kanal) = Math.Abs(STRINGFUNCTIONS.ValIP(.Text))
        End With
    End Sub
    ''' <summary>
    ''' Value boxes pass their channel number to txtValueKeyPress and txtValueLostFocus in the same
    ''' way as the range and tolerance boxes.
    ''' </summary>
    Private Sub txtValueP1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValueP1.KeyPress
        Call txtValueKeyPress(sender, e, 1)
    End Sub
    Private Sub txtValueP1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValueP1.LostFocus
        Call txtValueLostFocus(sender, 1)
    End Sub
    ''' <summary>
    ''' Channel 2's value box passes index 2 to the shared key handler.
    ''' </summary>
    Private Sub txtValueP2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValueP2.KeyPress
        Call txtValueKeyPress(sender, e, 2)
    End Sub

End Class
