''' <summary>
''' Linear hole pattern: from the first hole (LHx, LHy) LHn1 holes LHd1 apart at the angle LHa1 to
''' the X axis, and each of them repeated LHn2 times LHd2 apart at the angle LHa2 (a grid; 1 hole
''' in direction 2 gives one row). "Richtung umkehren" turns a direction by 180°. The holes
''' (LHNames) become the points of the point collection (PointNames, Point), which the control
''' panel steps through.
''' </summary>
Friend Class frmLineHole
    Inherits System.Windows.Forms.Form

    Friend txtX, txtY, txtD1, txtN1, txtA1, txtD2, txtN2, txtA2 As TextBox
    Friend chkUmkehren1, chkUmkehren2 As CheckBox

    Private Sub frmLineHole_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmLineHole(1)
        Beschriften(Me, strfrmLineHole, 6)
        txtX = Feld(Me, "X", LHx, Sub(s) LHx = ValIP(s))
        txtY = Feld(Me, "Y", LHy, Sub(s) LHy = ValIP(s))
        Beschriften(Me, strfrmLineHole, 3)
        txtD1 = Feld(Me, strfrmLineHole(7), LHd1, Sub(s) LHd1 = ValIP(s))
        txtN1 = Feld(Me, strfrmLineHole(8), LHn1, Sub(s) LHn1 = CInt(ValIP(s)))
        txtA1 = Feld(Me, strfrmLineHole(9), LHa1, Sub(s) LHa1 = ValIP(s))
        chkUmkehren1 = Schalter(Me, strfrmLineHole(10), False, Nothing)
        Beschriften(Me, strfrmLineHole, 4)
        txtD2 = Feld(Me, strfrmLineHole(11), LHd2, Sub(s) LHd2 = ValIP(s))
        txtN2 = Feld(Me, strfrmLineHole(12), Math.Max(LHn2, 1), Sub(s) LHn2 = CInt(ValIP(s)))
        txtA2 = Feld(Me, strfrmLineHole(13), LHa2, Sub(s) LHa2 = ValIP(s))
        chkUmkehren2 = Schalter(Me, strfrmLineHole(14), False, Nothing)
        Schaltflaeche(Me, strfrmLineHole(5), AddressOf Berechnen)
        IsfrmLineHoleLoaded = True
    End Sub

    Private Sub frmLineHole_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmLineHoleLoaded = False
    End Sub

    ''' <summary>Hole (i, j) from 0 lies at the first hole + i x LHd1 along LHa1 + j x LHd2 along LHa2; at most 256 holes.</summary>
    Friend Sub Berechnen()
        If Not (Zahl(txtX, "X", LHx) AndAlso Zahl(txtY, "Y", LHy) AndAlso Zahl(txtD1, strfrmLineHole(7), LHd1) AndAlso Anzahl(txtN1, strfrmLineHole(8), LHn1, 256) AndAlso
                Zahl(txtA1, strfrmLineHole(9), LHa1) AndAlso Zahl(txtD2, strfrmLineHole(11), LHd2) AndAlso Anzahl(txtN2, strfrmLineHole(12), LHn2, 256 \ LHn1) AndAlso
                Zahl(txtA2, strfrmLineHole(13), LHa2)) Then Exit Sub
        Dim w1 As Double = (LHa1 + If(chkUmkehren1.Checked, 180, 0)) * Math.PI / 180
        Dim w2 As Double = (LHa2 + If(chkUmkehren2.Checked, 180, 0)) * Math.PI / 180
        ReDim LHNames(255)
        ReDim Point(3, 255)
        Dim k As Integer = 0
        For j As Integer = 0 To LHn2 - 1
            For i As Integer = 0 To LHn1 - 1
                LHNames(k) = strfrmLineHole(20) & (k + 1)
                Point(0, k) = CDec(Math.Round(LHx + i * LHd1 * Math.Cos(w1) + j * LHd2 * Math.Cos(w2), 4))
                Point(1, k) = CDec(Math.Round(LHy + i * LHd1 * Math.Sin(w1) + j * LHd2 * Math.Sin(w2), 4))
                k += 1
            Next
        Next
        PointNames = CType(LHNames.Clone, String())
        frmPointCollection.Zeigen(strfrmPointCollection(39) & strfrmLineHole(1))
    End Sub

End Class
