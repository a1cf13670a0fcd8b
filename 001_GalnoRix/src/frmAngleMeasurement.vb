''' <summary>
''' Angle measurement: its stored channel assignment (channel list index, 0 = channel 1) and the three-point option.
''' </summary>
Friend Class frmAngleMeasurement
    Inherits System.Windows.Forms.Form

    Private Sub frmAngleMeasurement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmAngleMeasurement(1)
        Beschriften(Me, strfrmAngleMeasurement, 5)
        Auswahl(Me, strfrmAngleMeasurement(42), strfrmAngleMeasurement, 30, 35, ChannelAssignmentMSAX, Sub(i) ChannelAssignmentMSAX = i)
        Auswahl(Me, strfrmAngleMeasurement(43), strfrmAngleMeasurement, 30, 35, ChannelAssignmentMSAY, Sub(i) ChannelAssignmentMSAY = i)
        Auswahl(Me, strfrmAngleMeasurement(44), strfrmAngleMeasurement, 30, 35, ChannelAssignmentMSAZ, Sub(i) ChannelAssignmentMSAZ = i)
        Schalter(Me, strfrmAngleMeasurement(27), MSA3POINTS, Sub(b) MSA3POINTS = b)
        IsfrmAngleMeasurementLoaded = True
    End Sub

    Private Sub frmAngleMeasurement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmAngleMeasurementLoaded = False
    End Sub

End Class
