' Copies the operator's edits on this output-settings form into the shared Variable arrays, with
' one slot for each channel from 1 to 6. The value text boxes send their channel number as Kanal
' to two shared helpers. Those helpers rewrite the box text through NumericString and store ValIP
' of that text in Variable.IOOutputValue. Each combo box writes its SelectedIndex straight into
' one of the arrays IOOutputER, IOOutputEZ, IOOutputLZ, IOOutputLR or IOOutputPort. Nothing is
' buffered or range-checked here, so each event changes the shared state at once.
Partial Public Class frmIOOutputControl
    Inherits System.Windows.Forms.Form

#Region "Value TextBox Control"
    'Event:         Property Changed
    'Trigger:       Value TextBox txtValueP2
    'Action:        > Adjust Variable to New Value
    'Limitation:    None
    Private Sub txtValueP2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValueP2.LostFocus
        ' Channel 2 is wired here only to LostFocus, so its value is stored when focus leaves the
        ' box rather than when Enter is pressed.
        txtValueLostFocus(sender, 2)
    End Sub
    'Event:         Property Changed
    'Trigger:       Value TextBox txtValueP3
    'Action:        > Adjust Variable to New Value
    'Limitation:    None
    Private Sub txtValueP3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValueP3.KeyPress
        ' Channels 3 to 6 each pass their fixed channel number to both helpers, one call on
        ' KeyPress and one on LostFocus.
        txtValueKeyPress(sender, e, 3)
    End Sub
    ''' <summary>
    ''' Pressing Enter and then tabbing away stores the same channel twice, which is harmless
    ''' because the second pass sees text that is already normalized.
    ''' </summary>
    Private Sub txtValueP3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValueP3.LostFocus
        txtValueLostFocus(sender, 3)
    End Sub
    'Event:         Property Changed
    'Trigger:       Value TextBox txtValueP4
    'Action:        > Adjust Variable to New Value
    'Limitation:    None
    Private Sub txtValueP4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValueP4.KeyPress
        txtValueKeyPress(sender, e, 4)
    End Sub
    Private Sub txtValueP4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValueP4.LostFocus
        txtValueLostFocus(sender, 4)
    End Sub
    'Event:         Property Changed
    'Trigger:       Value TextBox txtValueP5
    'Action:        > Adjust Variable to New Value
    'Limitation:    None
    Private Sub txtValueP5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValueP5.KeyPress
        txtValueKeyPress(sender, e, 5)
    End Sub
    Private Sub txtValueP5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValueP5.LostFocus
        txtValueLostFocus(sender, 5)
    End Sub
    'Event:         Property Changed
    'Trigger:       Value TextBox txtValueP6
    'Action:        > Adjust Variable to New Value
    'Limitation:    None
    Private Sub txtValueP6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValueP6.KeyPress
        txtValueKeyPress(sender, e, 6)
    End Sub
    Private Sub txtValueP6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValueP6.LostFocus
        txtValueLostFocus(sender, 6)
    End Sub
    ''' <summary>
    ''' Only Enter (character code 13) commits the value; every other key is left for the TextBox to
    ''' handle normally. e.Handled is never set, so the Enter key itself still reaches the control.
    ''' </summary>
    Private Sub txtValueKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs, ByVal Kanal As Integer)
        If Asc(e.KeyChar) = 13 Then
            'New TextBox
            Dim txtBox As TextBox = CType(sender, TextBox)
            With txtBox
                ' The normalized text is written back before parsing, so the box always shows the
                ' same string that the stored number was read from.
                .Text = NumericString(.Text)
                ' Kanal is used directly as the array index, so IOOutputValue must accept indices
                ' up to 6. Index 0 is never written by this form.
                Variable.IOOutputValue(Kanal) = ValIP(.Text)
                ' Assigning Text puts the caret back at the start of the box, so moving it to
                ' TextLength lets the user keep typing after the committed value.
                .SelectionStart = .TextLength
            End With
            ' Clearing the local reference only releases this variable; the control and its text
            ' are unaffected.
            txtBox = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Does the same normalize-and-store step as the Enter path. It leaves the caret alone because
    ''' the box no longer has focus.
    ''' </summary>
    Private Sub txtValueLostFocus(ByVal sender As Object, ByVal Kanal As Integer)
        'New TextBox
        Dim txtBox As TextBox = CType(sender, TextBox)
        With txtBox
            .Text = NumericString(.Text)
            Variable.IOOutputValue(Kanal) = ValIP(.Text)
        End With
        txtBox = Nothing
    End Sub
#End Region

#Region "Output Control"

    ''' <summary>
    ''' SelectedIndex is zero-based and is -1 when nothing is selected, and that value is stored
    ''' unchanged. SelectedIndexChanged also fires when code sets the index, so filling the combos
    ''' from Variable writes the same values back.
    ''' </summary>
    Private Sub cmbERP1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbERP1.SelectedIndexChanged
        Variable.IOOutputER(1) = cmbERP1.SelectedIndex
    End Sub
    ''' <summary>
    ''' Each ER combo writes to the IOOutputER slot with its own number, for example cmbERP2 to
    ''' index 2. Renumbering a control therefore means updating this index as well.
    ''' </summary>
    Private Sub cmbERP2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbERP2.SelectedIndexChanged
        Variable.IOOutputER(2) = cmbERP2.SelectedIndex
    End Sub
    Private Sub cmbERP3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbERP3.SelectedIndexChanged
        Variable.IOOutputER(3) = cmbERP3.SelectedIndex
    End Sub
    Private Sub cmbERP4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbERP4.SelectedIndexChanged
        Variable.IOOutputER(4) = cmbERP4.SelectedIndex
    End Sub
    Private Sub cmbERP5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbERP5.SelectedIndexChanged
        Variable.IOOutputER(5) = cmbERP5.SelectedIndex
    End Sub
    Private Sub cmbERP6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbERP6.SelectedIndexChanged
        Variable.IOOutputER(6) = cmbERP6.SelectedIndex
    End Sub

    '######################

    Private Sub cmbEZP1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEZP1.SelectedIndexChanged
        ' The EZ group repeats the same pattern: cmbEZPn stores its zero-based selection in
        ' IOOutputEZ(n), for n from 1 to 6.
        Variable.IOOutputEZ(1) = cmbEZP1.SelectedIndex
    End Sub
    Private Sub cmbEZP2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEZP2.SelectedIndexChanged
        Variable.IOOutputEZ(2) = cmbEZP2.SelectedIndex
    End Sub
    Private Sub cmbEZP3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEZP3.SelectedIndexChanged
        Variable.IOOutputEZ(3) = cmbEZP3.SelectedIndex
    End Sub
    Private Sub cmbEZP4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEZP4.SelectedIndexChanged
        Variable.IOOutputEZ(4) = cmbEZP4.SelectedIndex
    End Sub
    Private Sub cmbEZP5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEZP5.SelectedIndexChanged
        Variable.IOOutputEZ(5) = cmbEZP5.SelectedIndex
    End Sub
    Private Sub cmbEZP6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEZP6.SelectedIndexChanged
        ' The last EZ channel uses index 6, so IOOutputEZ must be sized to hold it.
        Variable.IOOutputEZ(6) = cmbEZP6.SelectedIndex
    End Sub

    '######################

    Private Sub cmbLZP1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLZP1.SelectedIndexChanged
        ' The LZ combos map one to one onto IOOutputLZ(1) through IOOutputLZ(6). Reordering the
        ' items in a combo changes which number gets stored.
        Variable.IOOutputLZ(1) = cmbLZP1.SelectedIndex
    End Sub
    Private Sub cmbLZP2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLZP2.SelectedIndexChanged
        Variable.IOOutputLZ(2) = cmbLZP2.SelectedIndex
    End Sub
    Private Sub cmbLZP3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLZP3.SelectedIndexChanged
        Variable.IOOutputLZ(3) = cmbLZP3.SelectedIndex
    End Sub
    Private Sub cmbLZP4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLZP4.SelectedIndexChanged
        Variable.IOOutputLZ(4) = cmbLZP4.SelectedIndex
    End Sub
    Private Sub cmbLZP5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLZP5.SelectedIndexChanged
        Variable.IOOutputLZ(5) = cmbLZP5.SelectedIndex
    End Sub
    Private Sub cmbLZP6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLZP6.SelectedIndexChanged
        ' The last LZ channel uses index 6, so IOOutputLZ must be sized to hold it.
        Variable.IOOutputLZ(6) = cmbLZP6.SelectedIndex
    End Sub

    '######################

    Private Sub cmbLRP1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLRP1.SelectedIndexChanged
        ' The LR combos map one to one onto IOOutputLR(1) through IOOutputLR(6). The stored value
        ' is the item position, not the item text.
        Variable.IOOutputLR(1) = cmbLRP1.SelectedIndex
    End Sub
    Private Sub cmbLRP2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLRP2.SelectedIndexChanged
        Variable.IOOutputLR(2) = cmbLRP2.SelectedIndex
    End Sub
    Private Sub cmbLRP3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLRP3.SelectedIndexChanged
        Variable.IOOutputLR(3) = cmbLRP3.SelectedIndex
    End Sub
    Private Sub cmbLRP4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLRP4.SelectedIndexChanged
        Variable.IOOutputLR(4) = cmbLRP4.SelectedIndex
    End Sub
    Private Sub cmbLRP5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLRP5.SelectedIndexChanged
        Variable.IOOutputLR(5) = cmbLRP5.SelectedIndex
    End Sub
    Private Sub cmbLRP6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLRP6.SelectedIndexChanged
        ' The last LR channel uses index 6, so IOOutputLR must be sized to hold it.
        Variable.IOOutputLR(6) = cmbLRP6.SelectedIndex
    End Sub

    '######################

    Private Sub cmbP1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbP1.SelectedIndexChanged
        ' The port combos store their selection position in IOOutputPort. For example, choosing
        ' the third item in cmbP1 stores 2 in IOOutputPort(1).
        Variable.IOOutputPort(1) = cmbP1.SelectedIndex
    End Sub
    Private Sub cmbP2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbP2.SelectedIndexChanged
        Variable.IOOutputPort(2) = cmbP2.SelectedIndex
    End Sub
    Private Sub cmbP3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbP3.SelectedIndexChanged
        Variable.IOOutputPort(3) = cmbP3.SelectedIndex
    End Sub
    Private Sub cmbP4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbP4.SelectedIndexChanged
        Variable.IOOutputPort(4) = cmbP4.SelectedIndex
    End Sub
    Private Sub cmbP5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbP5.SelectedIndexChanged
        Variable.IOOutputPort(5) = cmbP5.SelectedIndex
    End Sub
    Private Sub cmbP6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbP6.SelectedIndexChanged
        ' The last port channel uses index 6, so IOOutputPort must be sized to hold it.
        Variable.IOOutputPort(6) = cmbP6.SelectedIndex
    End Sub

#End Region

End Class
