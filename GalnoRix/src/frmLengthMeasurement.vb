''' <summary>
''' Length measurement: the distance MSLLength from P1 to P2 (MSLP1x..MSLP2z). The points are
''' measured on the assigned channels (channel list index, 0 = channel 1), by the buttons or, one
''' after the other, by the capture key of a channel marked for switch input (MSLTastereingabe):
''' its capture sets MSLAutoPushRequest, which the window takes up here.
''' </summary>
Friend Class frmLengthMeasurement
    Inherits System.Windows.Forms.Form

    Friend P(2, 2) As TextBox
    Friend txtLength As TextBox
    Private WithEvents tmrTaster As New Timer With {.Interval = 100}

    Private Sub frmLengthMeasurement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmLengthMeasurement(1)
        Beschriften(Me, strfrmLengthMeasurement, 5)
        Auswahl(Me, strfrmLengthMeasurement(42), strfrmLengthMeasurement, 30, 35, ChannelAssignmentMSLX, Sub(i) ChannelAssignmentMSLX = i)
        Auswahl(Me, strfrmLengthMeasurement(43), strfrmLengthMeasurement, 30, 35, ChannelAssignmentMSLY, Sub(i) ChannelAssignmentMSLY = i)
        Auswahl(Me, strfrmLengthMeasurement(44), strfrmLengthMeasurement, 30, 35, ChannelAssignmentMSLZ, Sub(i) ChannelAssignmentMSLZ = i)
        Kanalschalter(Me, strfrmLengthMeasurement(41), strfrmLengthMeasurement, 30, MSLTastereingabe)
        Dim Werte(,) As Double = {{0, 0, 0}, {MSLP1x, MSLP1y, MSLP1z}, {MSLP2x, MSLP2y, MSLP2z}}
        For i As Integer = 1 To 2
            Dim Punkt As Integer = i
            Schaltflaeche(Me, strfrmLengthMeasurement(7 + 4 * i), Sub() Messen(Punkt))
            For a As Integer = 0 To 2
                P(i, a) = Feld(Me, strfrmLengthMeasurement(8 + 4 * i + a), Werte(i, a), Nothing)
            Next
        Next
        Schaltflaeche(Me, strfrmLengthMeasurement(28), AddressOf Berechnen)
        txtLength = Feld(Me, strfrmLengthMeasurement(9), MSLLength, Sub(s) MSLLength = ValIP(s))
        Schaltflaeche(Me, strfrmLengthMeasurement(29), Sub() If txtLength.Text <> "" Then Clipboard.SetText(txtLength.Text))
        MSLAutoPushCounter = 0
        tmrTaster.Start()
        IsfrmLengthMeasurementLoaded = True
    End Sub

    Private Sub frmLengthMeasurement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrTaster.Stop()
        IsfrmLengthMeasurementLoaded = False
    End Sub

    ''' <summary>Point i from the readings of the X, Y and Z channels.</summary>
    Private Sub Messen(ByVal i As Integer)
        If FormAufbau.Messen(ChannelAssignmentMSLX, P(i, 0), strfrmLengthMeasurement(36)) AndAlso
           FormAufbau.Messen(ChannelAssignmentMSLY, P(i, 1), strfrmLengthMeasurement(37)) Then FormAufbau.Messen(ChannelAssignmentMSLZ, P(i, 2), strfrmLengthMeasurement(38))
    End Sub

    ''' <summary>A capture of a switch input channel takes the next point; after the second the length follows.</summary>
    Private Sub tmrTaster_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrTaster.Tick
        If MSLAutoPushRequest = 0 Then Exit Sub
        MSLAutoPushRequest = 0
        MSLAutoPushCounter = CByte(MSLAutoPushCounter + 1)
        Messen(MSLAutoPushCounter)
        If MSLAutoPushCounter = 2 Then
            MSLAutoPushCounter = 0
            Berechnen()
        End If
    End Sub

    ''' <summary>Example: P1 (5, 0, 0) and P2 (10, 0, 0) give 5.</summary>
    Friend Sub Berechnen()
        Dim v(2, 2) As Double
        For i As Integer = 1 To 2
            For a As Integer = 0 To 2
                If Not Zahl(P(i, a), strfrmLengthMeasurement(8 + 4 * i + a), v(i, a)) Then Exit Sub
            Next
        Next
        MSLP1x = v(1, 0) : MSLP1y = v(1, 1) : MSLP1z = v(1, 2)
        MSLP2x = v(2, 0) : MSLP2y = v(2, 1) : MSLP2z = v(2, 2)
        MSLLength = Math.Sqrt((MSLP2x - MSLP1x) ^ 2 + (MSLP2y - MSLP1y) ^ 2 + (MSLP2z - MSLP1z) ^ 2)
        If MSLLength = 0 Then MsgBox(strfrmLengthMeasurement(39), MsgBoxStyle.Exclamation)
        Anzeigen(txtLength, MSLLength)
    End Sub

End Class
