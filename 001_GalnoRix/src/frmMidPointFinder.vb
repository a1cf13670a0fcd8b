''' <summary>
''' Workpiece midpoint finder: its stored channel assignment (channel list index, 0 = channel 1).
''' </summary>
Friend Class frmMidPointFinder
    Inherits System.Windows.Forms.Form

    Private Sub frmMidPointFinder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmMidPointFinder(1)
        Auswahl(Me, strfrmMidPointFinder(10), strfrmMidPointFinder, 30, 35, ChannelAssignmentMPFX, Sub(i) ChannelAssignmentMPFX = i)
        Auswahl(Me, strfrmMidPointFinder(13), strfrmMidPointFinder, 30, 35, ChannelAssignmentMPFY, Sub(i) ChannelAssignmentMPFY = i)
        IsfrmMidPointFinderLoaded = True
    End Sub

    Private Sub frmMidPointFinder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmMidPointFinderLoaded = False
    End Sub

End Class
