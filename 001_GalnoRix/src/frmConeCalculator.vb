''' <summary>
''' Cone calculator: its stored channel assignment (channel list index, 0 = channel 1).
''' </summary>
Friend Class frmConeCalculator
    Inherits System.Windows.Forms.Form

    Private Sub frmConeCalculator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmConeCalculator(1)
        Beschriften(Me, strfrmConeCalculator, 16)
        Auswahl(Me, strfrmConeCalculator(17), strfrmConeCalculator, 22, 27, ChannelAssignmentCCX, Sub(i) ChannelAssignmentCCX = i)
        Auswahl(Me, strfrmConeCalculator(18), strfrmConeCalculator, 22, 27, ChannelAssignmentCCY, Sub(i) ChannelAssignmentCCY = i)
        IsfrmConeCalculatorLoaded = True
    End Sub

    Private Sub frmConeCalculator_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmConeCalculatorLoaded = False
    End Sub

End Class
