''' <summary>
''' Circle centre finder: its stored channel assignment (channel list index, 0 = channel 1).
''' </summary>
Friend Class frmCircleCenterFinder
    Inherits System.Windows.Forms.Form

    Private Sub frmCircleCenterFinder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmCircleCenterFinder(1)
        Beschriften(Me, strfrmCircleCenterFinder, 5)
        Auswahl(Me, strfrmCircleCenterFinder(20), strfrmCircleCenterFinder, 30, 35, ChannelAssignmentCCFX, Sub(i) ChannelAssignmentCCFX = i)
        Auswahl(Me, strfrmCircleCenterFinder(21), strfrmCircleCenterFinder, 30, 35, ChannelAssignmentCCFY, Sub(i) ChannelAssignmentCCFY = i)
        IsfrmCircleCenterFinderLoaded = True
    End Sub

    Private Sub frmCircleCenterFinder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmCircleCenterFinderLoaded = False
    End Sub

End Class
