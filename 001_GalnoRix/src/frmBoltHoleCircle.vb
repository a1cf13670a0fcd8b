''' <summary>
''' Bolt hole circle: the stored circle values (centre, radius, number of holes and the three angles).
''' </summary>
Friend Class frmBoltHoleCircle
    Inherits System.Windows.Forms.Form

    Private Sub frmBoltHoleCircle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmBoltHoleCircle(1)
        Beschriften(Me, strfrmBoltHoleCircle, 6)
        Feld(Me, "X", BHCx, Sub(s) BHCx = ValIP(s))
        Feld(Me, "Y", BHCy, Sub(s) BHCy = ValIP(s))
        Feld(Me, strfrmBoltHoleCircle(7), BHCr, Sub(s) BHCr = ValIP(s))
        Feld(Me, strfrmBoltHoleCircle(9), BHCn, Sub(s) BHCn = CInt(ValIP(s)))
        Feld(Me, strfrmBoltHoleCircle(10), BHCa1, Sub(s) BHCa1 = ValIP(s))
        Feld(Me, strfrmBoltHoleCircle(11), BHCa2, Sub(s) BHCa2 = ValIP(s))
        Feld(Me, strfrmBoltHoleCircle(12), BHCa3, Sub(s) BHCa3 = ValIP(s))
        IsfrmBoltHoleCircleLoaded = True
    End Sub

    Private Sub frmBoltHoleCircle_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmBoltHoleCircleLoaded = False
    End Sub

End Class
