''' <summary>
''' Bolt hole circle: from the centre (BHCx, BHCy), the radius BHCr (or the diameter), the number
''' of holes BHCn, the angle of the first hole to the X axis BHCa1 and the total angle BHCa2 (360
''' or 0 for the whole circle, less for a segment with a hole at both ends) the angle between the
''' holes BHCa3 and the hole positions. The holes (BHCNames) become the points of the point
''' collection (PointNames, Point), which the control panel steps through.
''' </summary>
Friend Class frmBoltHoleCircle
    Inherits System.Windows.Forms.Form

    Friend txtX, txtY, txtR, txtD, txtN, txtA1, txtA2, txtA3 As TextBox

    Private Sub frmBoltHoleCircle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmBoltHoleCircle(1)
        Beschriften(Me, strfrmBoltHoleCircle, 6)
        txtX = Feld(Me, "X", BHCx, Sub(s) BHCx = ValIP(s))
        txtY = Feld(Me, "Y", BHCy, Sub(s) BHCy = ValIP(s))
        txtR = Feld(Me, strfrmBoltHoleCircle(7), BHCr, Sub(s) BHCr = ValIP(s))
        txtD = Feld(Me, strfrmBoltHoleCircle(8), 2 * BHCr, Sub(s) BHCr = ValIP(s) / 2)
        Paar(txtR, txtD, 2)
        txtN = Feld(Me, strfrmBoltHoleCircle(9), BHCn, Sub(s) BHCn = CInt(ValIP(s)))
        txtA1 = Feld(Me, strfrmBoltHoleCircle(10), BHCa1, Sub(s) BHCa1 = ValIP(s))
        txtA2 = Feld(Me, strfrmBoltHoleCircle(11), If(BHCa2 = 0, 360, BHCa2), Sub(s) BHCa2 = ValIP(s))
        txtA3 = Feld(Me, strfrmBoltHoleCircle(12), BHCa3, Sub(s) BHCa3 = ValIP(s))
        txtA3.ReadOnly = True
        Schaltflaeche(Me, strfrmBoltHoleCircle(5), AddressOf Berechnen)
        IsfrmBoltHoleCircleLoaded = True
    End Sub

    Private Sub frmBoltHoleCircle_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmBoltHoleCircleLoaded = False
    End Sub

    ''' <summary>Hole i (from 0) lies at the angle BHCa1 + i x BHCa3. Example: 4 holes, radius 50, give (50, 0), (0, 50), (-50, 0), (0, -50).</summary>
    Friend Sub Berechnen()
        If Not (Zahl(txtX, "X", BHCx) AndAlso Zahl(txtY, "Y", BHCy) AndAlso Zahl(txtR, strfrmBoltHoleCircle(7), BHCr) AndAlso Anzahl(txtN, strfrmBoltHoleCircle(9), BHCn, 256) AndAlso
                Zahl(txtA1, strfrmBoltHoleCircle(10), BHCa1) AndAlso Zahl(txtA2, strfrmBoltHoleCircle(11), BHCa2)) Then Exit Sub
        Dim Kreis As Boolean = BHCa2 <= 0 Or BHCa2 >= 360
        BHCa3 = If(Kreis, 360 / BHCn, If(BHCn > 1, BHCa2 / (BHCn - 1), 0))
        Anzeigen(txtA3, BHCa3)
        ReDim BHCNames(255)
        ReDim Point(3, 255)
        For i As Integer = 0 To BHCn - 1
            Dim w As Double = (BHCa1 + i * BHCa3) * Math.PI / 180
            BHCNames(i) = strfrmBoltHoleCircle(20) & (i + 1)
            Point(0, i) = CDec(Math.Round(BHCx + BHCr * Math.Cos(w), 4))
            Point(1, i) = CDec(Math.Round(BHCy + BHCr * Math.Sin(w), 4))
        Next
        PointNames = CType(BHCNames.Clone, String())
        frmPointCollection.Zeigen(strfrmPointCollection(39) & strfrmBoltHoleCircle(1) & If(Kreis, "", strfrmBoltHoleCircle(23)))
    End Sub

End Class
