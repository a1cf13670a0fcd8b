''' <summary>
''' Angle measurement: the angle MSAANGLE between the line from P2 back to P1 and the line from P3
''' on to P4 (MSAP1x..MSAP4z), with the three-point option (MSA3POINTS, P3 = P2) the angle at P2.
''' The points are measured on the assigned channels (channel list index, 0 = channel 1), by the
''' buttons or, one after the other, by the capture key of a channel marked for switch input
''' (MSATastereingabe): its capture sets MSAAutoPushRequest, which the window takes up here.
''' </summary>
Friend Class frmAngleMeasurement
    Inherits System.Windows.Forms.Form

    Friend P(4, 2) As TextBox
    Friend txtAngle As TextBox
    Private WithEvents tmrTaster As New Timer With {.Interval = 100}

    Private Sub frmAngleMeasurement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmAngleMeasurement(1)
        Beschriften(Me, strfrmAngleMeasurement, 5)
        Auswahl(Me, strfrmAngleMeasurement(42), strfrmAngleMeasurement, 30, 35, ChannelAssignmentMSAX, Sub(i) ChannelAssignmentMSAX = i)
        Auswahl(Me, strfrmAngleMeasurement(43), strfrmAngleMeasurement, 30, 35, ChannelAssignmentMSAY, Sub(i) ChannelAssignmentMSAY = i)
        Auswahl(Me, strfrmAngleMeasurement(44), strfrmAngleMeasurement, 30, 35, ChannelAssignmentMSAZ, Sub(i) ChannelAssignmentMSAZ = i)
        Kanalschalter(Me, strfrmAngleMeasurement(41), strfrmAngleMeasurement, 30, MSATastereingabe)
        Schalter(Me, strfrmAngleMeasurement(27), MSA3POINTS, Sub(b) MSA3POINTS = b)
        Dim Werte(,) As Double = {{0, 0, 0}, {MSAP1x, MSAP1y, MSAP1z}, {MSAP2x, MSAP2y, MSAP2z}, {MSAP3x, MSAP3y, MSAP3z}, {MSAP4x, MSAP4y, MSAP4z}}
        For i As Integer = 1 To 4
            Dim Punkt As Integer = i
            Schaltflaeche(Me, strfrmAngleMeasurement(7 + 4 * i), Sub() Messen(Punkt))
            For a As Integer = 0 To 2
                P(i, a) = Feld(Me, strfrmAngleMeasurement(8 + 4 * i + a), Werte(i, a), Nothing)
            Next
        Next
        Schaltflaeche(Me, strfrmAngleMeasurement(28), AddressOf Berechnen)
        txtAngle = Feld(Me, strfrmAngleMeasurement(9), MSAANGLE, Sub(s) MSAANGLE = ValIP(s))
        Schaltflaeche(Me, strfrmAngleMeasurement(29), Sub() If txtAngle.Text <> "" Then Clipboard.SetText(txtAngle.Text))
        MSAAutoPushCounter = 0
        tmrTaster.Start()
        IsfrmAngleMeasurementLoaded = True
    End Sub

    Private Sub frmAngleMeasurement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrTaster.Stop()
        IsfrmAngleMeasurementLoaded = False
    End Sub

    ''' <summary>Point i from the readings of the X, Y and Z channels.</summary>
    Private Sub Messen(ByVal i As Integer)
        If FormAufbau.Messen(ChannelAssignmentMSAX, P(i, 0), strfrmAngleMeasurement(36)) AndAlso
           FormAufbau.Messen(ChannelAssignmentMSAY, P(i, 1), strfrmAngleMeasurement(37)) Then FormAufbau.Messen(ChannelAssignmentMSAZ, P(i, 2), strfrmAngleMeasurement(38))
    End Sub

    ''' <summary>A capture of a switch input channel takes the next point; after the last one the angle follows.</summary>
    Private Sub tmrTaster_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrTaster.Tick
        If MSAAutoPushRequest = 0 Then Exit Sub
        MSAAutoPushRequest = 0
        MSAAutoPushCounter = CByte(MSAAutoPushCounter + If(MSA3POINTS And MSAAutoPushCounter = 2, 2, 1))
        Messen(MSAAutoPushCounter)
        If MSAAutoPushCounter = 4 Then
            MSAAutoPushCounter = 0
            Berechnen()
        End If
    End Sub

    ''' <summary>Example: P1 (10, 0), P2 = P3 (0, 0) and P4 (0, 10) give 90°, P4 (10, 10) 45°.</summary>
    Friend Sub Berechnen()
        If MSA3POINTS Then
            For a As Integer = 0 To 2
                P(3, a).Text = P(2, a).Text
            Next
        End If
        Dim v(4, 2) As Double
        For i As Integer = 1 To 4
            For a As Integer = 0 To 2
                If Not Zahl(P(i, a), strfrmAngleMeasurement(8 + 4 * i + a), v(i, a)) Then Exit Sub
            Next
        Next
        MSAP1x = v(1, 0) : MSAP1y = v(1, 1) : MSAP1z = v(1, 2)
        MSAP2x = v(2, 0) : MSAP2y = v(2, 1) : MSAP2z = v(2, 2)
        MSAP3x = v(3, 0) : MSAP3y = v(3, 1) : MSAP3z = v(3, 2)
        MSAP4x = v(4, 0) : MSAP4y = v(4, 1) : MSAP4z = v(4, 2)
        Dim ax As Double = MSAP1x - MSAP2x, ay As Double = MSAP1y - MSAP2y, az As Double = MSAP1z - MSAP2z
        Dim bx As Double = MSAP4x - MSAP3x, by As Double = MSAP4y - MSAP3y, bz As Double = MSAP4z - MSAP3z
        Dim la As Double = Math.Sqrt(ax * ax + ay * ay + az * az), lb As Double = Math.Sqrt(bx * bx + by * by + bz * bz)
        If la = 0 Then
            MsgBox(strfrmAngleMeasurement(39), MsgBoxStyle.Exclamation)
        ElseIf lb = 0 Then
            MsgBox(strfrmAngleMeasurement(40), MsgBoxStyle.Exclamation)
        Else
            MSAANGLE = 180 / Math.PI * Math.Acos(Math.Max(-1, Math.Min(1, (ax * bx + ay * by + az * bz) / la / lb)))
            Anzeigen(txtAngle, MSAANGLE)
        End If
    End Sub

End Class
