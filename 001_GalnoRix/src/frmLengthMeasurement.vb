''' <summary>
''' Length measurement: its stored channel assignment (channel list index, 0 = channel 1).
''' </summary>
Friend Class frmLengthMeasurement
    Inherits System.Windows.Forms.Form

    Private Sub frmLengthMeasurement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmLengthMeasurement(1)
        Beschriften(Me, strfrmLengthMeasurement, 5)
        Auswahl(Me, strfrmLengthMeasurement(42), strfrmLengthMeasurement, 30, 35, ChannelAssignmentMSLX, Sub(i) ChannelAssignmentMSLX = i)
        Auswahl(Me, strfrmLengthMeasurement(43), strfrmLengthMeasurement, 30, 35, ChannelAssignmentMSLY, Sub(i) ChannelAssignmentMSLY = i)
        Auswahl(Me, strfrmLengthMeasurement(44), strfrmLengthMeasurement, 30, 35, ChannelAssignmentMSLZ, Sub(i) ChannelAssignmentMSLZ = i)
        IsfrmLengthMeasurementLoaded = True
    End Sub

    Private Sub frmLengthMeasurement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmLengthMeasurementLoaded = False
    End Sub

End Class
