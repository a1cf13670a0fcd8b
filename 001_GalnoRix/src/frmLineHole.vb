''' <summary>
''' Linear hole pattern: the stored pattern values (first hole, spacing, number and angle in both directions).
''' </summary>
Friend Class frmLineHole
    Inherits System.Windows.Forms.Form

    Private Sub frmLineHole_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmLineHole(1)
        Beschriften(Me, strfrmLineHole, 6)
        Feld(Me, "X", LHx, Sub(s) LHx = ValIP(s))
        Feld(Me, "Y", LHy, Sub(s) LHy = ValIP(s))
        Beschriften(Me, strfrmLineHole, 3)
        Feld(Me, strfrmLineHole(7), LHd1, Sub(s) LHd1 = ValIP(s))
        Feld(Me, strfrmLineHole(8), LHn1, Sub(s) LHn1 = CInt(ValIP(s)))
        Feld(Me, strfrmLineHole(9), LHa1, Sub(s) LHa1 = ValIP(s))
        Beschriften(Me, strfrmLineHole, 4)
        Feld(Me, strfrmLineHole(11), LHd2, Sub(s) LHd2 = ValIP(s))
        Feld(Me, strfrmLineHole(12), LHn2, Sub(s) LHn2 = CInt(ValIP(s)))
        Feld(Me, strfrmLineHole(13), LHa2, Sub(s) LHa2 = ValIP(s))
        IsfrmLineHoleLoaded = True
    End Sub

    Private Sub frmLineHole_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmLineHoleLoaded = False
    End Sub

End Class
