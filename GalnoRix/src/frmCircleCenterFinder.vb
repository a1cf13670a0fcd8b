''' <summary>
''' Circle centre finder: three points of a bore (CCFP1x..CCFP3y), touched from inside with a tool
''' of diameter CCFd and measured on the assigned channels (channel list index, 0 = channel 1),
''' give the centre (CCFxm, CCFym), the diameter CCFGD and the radius CCFR of the bore; the circle
''' through the tool centres is found as the camera finds it (frmCamera.FindCircleCenter, with its
''' messages). Setzen makes the centre the zero of the channels.
''' </summary>
Friend Class frmCircleCenterFinder
    Inherits System.Windows.Forms.Form

    Friend txtD, txtP1X, txtP1Y, txtP2X, txtP2Y, txtP3X, txtP3Y, txtXm, txtYm, txtGD, txtR As TextBox

    Private Sub frmCircleCenterFinder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmCircleCenterFinder(1)
        Beschriften(Me, strfrmCircleCenterFinder, 5)
        Auswahl(Me, strfrmCircleCenterFinder(20), strfrmCircleCenterFinder, 30, 35, ChannelAssignmentCCFX, Sub(i) ChannelAssignmentCCFX = i)
        Auswahl(Me, strfrmCircleCenterFinder(21), strfrmCircleCenterFinder, 30, 35, ChannelAssignmentCCFY, Sub(i) ChannelAssignmentCCFY = i)
        txtD = Feld(Me, strfrmCircleCenterFinder(22), CCFd, Sub(s) CCFd = ValIP(s))
        Schaltflaeche(Me, strfrmCircleCenterFinder(11), Sub() Messen(txtP1X, txtP1Y))
        txtP1X = Feld(Me, strfrmCircleCenterFinder(12), CCFP1x, Sub(s) CCFP1x = ValIP(s))
        txtP1Y = Feld(Me, strfrmCircleCenterFinder(13), CCFP1y, Sub(s) CCFP1y = ValIP(s))
        Schaltflaeche(Me, strfrmCircleCenterFinder(14), Sub() Messen(txtP2X, txtP2Y))
        txtP2X = Feld(Me, strfrmCircleCenterFinder(15), CCFP2x, Sub(s) CCFP2x = ValIP(s))
        txtP2Y = Feld(Me, strfrmCircleCenterFinder(16), CCFP2y, Sub(s) CCFP2y = ValIP(s))
        Schaltflaeche(Me, strfrmCircleCenterFinder(17), Sub() Messen(txtP3X, txtP3Y))
        txtP3X = Feld(Me, strfrmCircleCenterFinder(18), CCFP3x, Sub(s) CCFP3x = ValIP(s))
        txtP3Y = Feld(Me, strfrmCircleCenterFinder(19), CCFP3y, Sub(s) CCFP3y = ValIP(s))
        Schaltflaeche(Me, strfrmCircleCenterFinder(28), AddressOf Berechnen)
        Beschriften(Me, strfrmCircleCenterFinder, 29)
        txtXm = Feld(Me, strfrmCircleCenterFinder(24), CCFxm, Sub(s) CCFxm = ValIP(s))
        txtYm = Feld(Me, strfrmCircleCenterFinder(25), CCFym, Sub(s) CCFym = ValIP(s))
        txtGD = Feld(Me, strfrmCircleCenterFinder(26), CCFGD, Sub(s) CCFGD = ValIP(s))
        txtR = Feld(Me, strfrmCircleCenterFinder(27), CCFR, Sub(s) CCFR = ValIP(s))
        Schaltflaeche(Me, strfrmCircleCenterFinder(23), AddressOf Setzen)
        IsfrmCircleCenterFinderLoaded = True
    End Sub

    Private Sub frmCircleCenterFinder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmCircleCenterFinderLoaded = False
    End Sub

    Private Sub Messen(ByVal x As TextBox, ByVal y As TextBox)
        If FormAufbau.Messen(ChannelAssignmentCCFX, x, strfrmCircleCenterFinder(36)) Then FormAufbau.Messen(ChannelAssignmentCCFY, y, strfrmCircleCenterFinder(37))
    End Sub

    ''' <summary>Example: (0, 3), (3, 0), (0, -3) with a tool of 0 give the centre (0, 0) and the diameter 6.</summary>
    Friend Sub Berechnen()
        If Not (Zahl(txtD, strfrmCircleCenterFinder(22), CCFd) AndAlso
                Zahl(txtP1X, strfrmCircleCenterFinder(12), CCFP1x) AndAlso Zahl(txtP1Y, strfrmCircleCenterFinder(13), CCFP1y) AndAlso
                Zahl(txtP2X, strfrmCircleCenterFinder(15), CCFP2x) AndAlso Zahl(txtP2Y, strfrmCircleCenterFinder(16), CCFP2y) AndAlso
                Zahl(txtP3X, strfrmCircleCenterFinder(18), CCFP3x) AndAlso Zahl(txtP3Y, strfrmCircleCenterFinder(19), CCFP3y)) Then Exit Sub
        ' The camera's FindCircleCenter (index 1 X, 2 Y), on a camera window that is never shown
        Using Kamera As New frmCamera
            If Not Kamera.FindCircleCenter({0, CCFP1x, CCFP1y}, {0, CCFP2x, CCFP2y}, {0, CCFP3x, CCFP3y}) Then Exit Sub
            CCFxm = Kamera.VideoCircleCenter(1)
            CCFym = Kamera.VideoCircleCenter(2)
            CCFR = Kamera.VideoCircleRadius + CCFd / 2
        End Using
        CCFGD = 2 * CCFR
        Anzeigen(txtXm, CCFxm) : Anzeigen(txtYm, CCFym)
        Anzeigen(txtGD, CCFGD) : Anzeigen(txtR, CCFR)
    End Sub

    Private Sub Setzen()
        Dim vx, vy As Double
        If Not (Zahl(txtXm, strfrmCircleCenterFinder(24), vx) AndAlso Zahl(txtYm, strfrmCircleCenterFinder(25), vy)) Then Exit Sub
        Nullpunkt(ChannelAssignmentCCFX, vx, strfrmCircleCenterFinder(36))
        Nullpunkt(ChannelAssignmentCCFY, vy, strfrmCircleCenterFinder(37))
    End Sub

End Class
