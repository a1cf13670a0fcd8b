''' <summary>
''' Workpiece midpoint finder: the two edges in X (MPFx1, MPFx2) and in Y (MPFy1, MPFy2), touched
''' from outside with a tool of diameter MPFd and measured on the assigned channels (channel list
''' index, 0 = channel 1), give the workpiece length and width (MPFl, MPFb), its origin, the corner
''' at the smaller edges (MPFx0, MPFy0), and its midpoint (MPFxm, MPFym). Setzen makes the origin
''' or the midpoint the zero of the channels.
''' </summary>
Friend Class frmMidPointFinder
    Inherits System.Windows.Forms.Form

    Friend txtX1, txtX2, txtY1, txtY2, txtD, txtL, txtB, txtX0, txtY0, txtXm, txtYm As TextBox

    Private Sub frmMidPointFinder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmMidPointFinder(1)
        Auswahl(Me, strfrmMidPointFinder(10), strfrmMidPointFinder, 30, 35, ChannelAssignmentMPFX, Sub(i) ChannelAssignmentMPFX = i)
        Auswahl(Me, strfrmMidPointFinder(13), strfrmMidPointFinder, 30, 35, ChannelAssignmentMPFY, Sub(i) ChannelAssignmentMPFY = i)
        txtD = Feld(Me, strfrmMidPointFinder(16), MPFd, Sub(s) MPFd = ValIP(s))
        Beschriften(Me, strfrmMidPointFinder, 2)
        Schaltflaeche(Me, strfrmMidPointFinder(11), Sub() Messen(ChannelAssignmentMPFX, txtX1, strfrmMidPointFinder(36)))
        txtX1 = Feld(Me, "X1", MPFx1, Sub(s) MPFx1 = ValIP(s))
        Schaltflaeche(Me, strfrmMidPointFinder(12), Sub() Messen(ChannelAssignmentMPFX, txtX2, strfrmMidPointFinder(36)))
        txtX2 = Feld(Me, "X2", MPFx2, Sub(s) MPFx2 = ValIP(s))
        Beschriften(Me, strfrmMidPointFinder, 3)
        Schaltflaeche(Me, strfrmMidPointFinder(14), Sub() Messen(ChannelAssignmentMPFY, txtY1, strfrmMidPointFinder(37)))
        txtY1 = Feld(Me, "Y1", MPFy1, Sub(s) MPFy1 = ValIP(s))
        Schaltflaeche(Me, strfrmMidPointFinder(15), Sub() Messen(ChannelAssignmentMPFY, txtY2, strfrmMidPointFinder(37)))
        txtY2 = Feld(Me, "Y2", MPFy2, Sub(s) MPFy2 = ValIP(s))
        Schaltflaeche(Me, strfrmMidPointFinder(40), AddressOf Berechnen)
        Beschriften(Me, strfrmMidPointFinder, 5)
        txtL = Feld(Me, strfrmMidPointFinder(17), MPFl, Sub(s) MPFl = ValIP(s))
        txtB = Feld(Me, strfrmMidPointFinder(18), MPFb, Sub(s) MPFb = ValIP(s))
        Beschriften(Me, strfrmMidPointFinder, 19)
        txtX0 = Feld(Me, strfrmMidPointFinder(21), MPFx0, Sub(s) MPFx0 = ValIP(s))
        txtY0 = Feld(Me, strfrmMidPointFinder(22), MPFy0, Sub(s) MPFy0 = ValIP(s))
        Schaltflaeche(Me, strfrmMidPointFinder(20), Sub() Setzen(txtX0, txtY0, 21))
        Beschriften(Me, strfrmMidPointFinder, 23)
        txtXm = Feld(Me, strfrmMidPointFinder(25), MPFxm, Sub(s) MPFxm = ValIP(s))
        txtYm = Feld(Me, strfrmMidPointFinder(26), MPFym, Sub(s) MPFym = ValIP(s))
        Schaltflaeche(Me, strfrmMidPointFinder(24), Sub() Setzen(txtXm, txtYm, 25))
        IsfrmMidPointFinderLoaded = True
    End Sub

    Private Sub frmMidPointFinder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmMidPointFinderLoaded = False
    End Sub

    ''' <summary>Example: edges at 1 and 5 with a tool of 0.5 give the midpoint 3, the length 3.5 and the origin 1.25.</summary>
    Friend Sub Berechnen()
        If Not (Zahl(txtD, strfrmMidPointFinder(16), MPFd) AndAlso Zahl(txtX1, "X1", MPFx1) AndAlso Zahl(txtX2, "X2", MPFx2) AndAlso
                Zahl(txtY1, "Y1", MPFy1) AndAlso Zahl(txtY2, "Y2", MPFy2)) Then Exit Sub
        MPFxm = (MPFx1 + MPFx2) / 2
        MPFym = (MPFy1 + MPFy2) / 2
        MPFl = Math.Abs(MPFx2 - MPFx1) - MPFd
        MPFb = Math.Abs(MPFy2 - MPFy1) - MPFd
        MPFx0 = Math.Min(MPFx1, MPFx2) + MPFd / 2
        MPFy0 = Math.Min(MPFy1, MPFy2) + MPFd / 2
        Anzeigen(txtXm, MPFxm) : Anzeigen(txtYm, MPFym)
        Anzeigen(txtL, MPFl) : Anzeigen(txtB, MPFb)
        Anzeigen(txtX0, MPFx0) : Anzeigen(txtY0, MPFy0)
    End Sub

    ''' <summary>The point in x and y (their captions at Text, Text + 1) as the zero of the channels.</summary>
    Private Sub Setzen(ByVal x As TextBox, ByVal y As TextBox, ByVal Text As Integer)
        Dim vx, vy As Double
        If Not (Zahl(x, strfrmMidPointFinder(Text), vx) AndAlso Zahl(y, strfrmMidPointFinder(Text + 1), vy)) Then Exit Sub
        Nullpunkt(ChannelAssignmentMPFX, vx, strfrmMidPointFinder(36))
        Nullpunkt(ChannelAssignmentMPFY, vy, strfrmMidPointFinder(37))
    End Sub

End Class
