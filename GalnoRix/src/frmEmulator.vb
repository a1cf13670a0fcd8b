''' <summary>
''' Virtual interface: while it is open (EmulatorMode, set by MDIMain before Show), the speed
''' sensors 1 and 2 read the tachometer values entered here (STEUERFUNKTION.Speed), and a channel whose
''' virtual caliper has a value shows it in mm (VirtualCaliper, VCConnected; an empty field is a
''' caliper not connected).
''' </summary>
Friend Class frmEmulator
    Inherits System.Windows.Forms.Form

    Private Sub frmEmulator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strMDIMain(23)
        Feld(Me, strfrmEmulator(1) & " 1", VirtualTachometer, Nothing, 1)
        Feld(Me, strfrmEmulator(1) & " 2", VirtualTachometer, Nothing, 2)
        For k As Integer = 1 To 6
            Dim Kanal As Integer = k
            Feld(Me, Replace(strMDIMain(42 + k), "&", ""), If(VCConnected(k), CObj(VirtualCaliper(k)), ""),
                 Sub(s)
                     VCConnected(Kanal) = Trim(s) <> ""
                     VirtualCaliper(Kanal) = ValIP(s)
                 End Sub)
        Next
        IsfrmEmulatorLoaded = True
    End Sub

    Private Sub frmEmulator_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmEmulatorLoaded = False
        EmulatorMode = False
    End Sub

End Class
