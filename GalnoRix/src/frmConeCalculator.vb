''' <summary>
''' Cone calculator. Rechner: of length (CCL), big and small diameter (CCGD, CCKd, or their radii
''' CCGR, CCKr) and cone angle (CCa, or its half CCah) an empty one is calculated from the others;
''' with length and both diameters given, the angle. Winkelprüfer: the angle to the X axis
''' (CCAngle) of the line from P1 to P2, measured on the assigned channels (channel list index,
''' 0 = channel 1).
''' </summary>
Friend Class frmConeCalculator
    Inherits System.Windows.Forms.Form

    Friend txtL, txtGD, txtGR, txtKd, txtKr, txta, txtah, txtP1X, txtP1Y, txtP2X, txtP2Y, txtAngle As TextBox

    Private Shared Function Leer(ByVal v As Double) As Object
        Return If(v = 0, "", CObj(v))
    End Function

    Private Sub frmConeCalculator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmConeCalculator(1)
        Beschriften(Me, strfrmConeCalculator, 2)
        txtL = Feld(Me, strfrmConeCalculator(3), Leer(CCL), Sub(s) CCL = ValIP(s))
        txtGD = Feld(Me, strfrmConeCalculator(4), Leer(CCGD), Sub(s) CCGD = ValIP(s))
        txtGR = Feld(Me, strfrmConeCalculator(5), Leer(CCGR), Sub(s) CCGR = ValIP(s))
        txtKd = Feld(Me, strfrmConeCalculator(6), Leer(CCKd), Sub(s) CCKd = ValIP(s))
        txtKr = Feld(Me, strfrmConeCalculator(7), Leer(CCKr), Sub(s) CCKr = ValIP(s))
        txta = Feld(Me, strfrmConeCalculator(8), Leer(CCa), Sub(s) CCa = ValIP(s))
        txtah = Feld(Me, strfrmConeCalculator(9), Leer(CCah), Sub(s) CCah = ValIP(s))
        Paar(txtGD, txtGR, 0.5)
        Paar(txtKd, txtKr, 0.5)
        Paar(txta, txtah, 0.5)
        Schaltflaeche(Me, strfrmConeCalculator(21), AddressOf Berechnen)

        Beschriften(Me, strfrmConeCalculator, 10, 16)
        Auswahl(Me, strfrmConeCalculator(17), strfrmConeCalculator, 22, 27, ChannelAssignmentCCX, Sub(i) ChannelAssignmentCCX = i)
        Auswahl(Me, strfrmConeCalculator(18), strfrmConeCalculator, 22, 27, ChannelAssignmentCCY, Sub(i) ChannelAssignmentCCY = i)
        Schaltflaeche(Me, strfrmConeCalculator(19), Sub() Messen(txtP1X, txtP1Y))
        txtP1X = Feld(Me, strfrmConeCalculator(11), CCP1X, Sub(s) CCP1X = ValIP(s))
        txtP1Y = Feld(Me, strfrmConeCalculator(12), CCP1Y, Sub(s) CCP1Y = ValIP(s))
        Schaltflaeche(Me, strfrmConeCalculator(20), Sub() Messen(txtP2X, txtP2Y))
        txtP2X = Feld(Me, strfrmConeCalculator(13), CCP2X, Sub(s) CCP2X = ValIP(s))
        txtP2Y = Feld(Me, strfrmConeCalculator(14), CCP2Y, Sub(s) CCP2Y = ValIP(s))
        Schaltflaeche(Me, strfrmConeCalculator(21), AddressOf Winkelpruefen)
        txtAngle = Feld(Me, strfrmConeCalculator(15), CCAngle, Sub(s) CCAngle = ValIP(s))
        IsfrmConeCalculatorLoaded = True
    End Sub

    Private Sub frmConeCalculator_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmConeCalculatorLoaded = False
    End Sub

    ''' <summary>
    ''' tan(a / 2) = (D - d) / 2 / L. Example: L 50, D 20, d 10 give a 11.4212°, a / 2 5.7106°.
    ''' </summary>
    Friend Sub Berechnen()
        Dim L, D, d2, a As Double
        If Not (Zahl(txtL, strfrmConeCalculator(3), L, True) AndAlso Zahl(txtGD, strfrmConeCalculator(4), D, True) AndAlso
                Zahl(txtKd, strfrmConeCalculator(6), d2, True) AndAlso Zahl(txta, strfrmConeCalculator(8), a, True)) Then Exit Sub
        Dim t As Double = Math.Tan(a * Math.PI / 360)
        If Not (Double.IsNaN(L) Or Double.IsNaN(D) Or Double.IsNaN(d2)) Then
            a = 360 / Math.PI * Math.Atan((D - d2) / 2 / L)
        ElseIf Not Double.IsNaN(a) And Double.IsNaN(L) And Not (Double.IsNaN(D) Or Double.IsNaN(d2)) Then
            L = (D - d2) / 2 / t
        ElseIf Not Double.IsNaN(a) And Double.IsNaN(D) And Not (Double.IsNaN(L) Or Double.IsNaN(d2)) Then
            D = d2 + 2 * L * t
        ElseIf Not Double.IsNaN(a) And Double.IsNaN(d2) And Not (Double.IsNaN(L) Or Double.IsNaN(D)) Then
            d2 = D - 2 * L * t
        Else
            ' Too few values: the first empty one is asked for.
            Dim Felder() As TextBox = {txtL, txtGD, txtKd, txta}
            Dim i As Integer = Array.FindIndex({L, D, d2, a}, Function(v) Double.IsNaN(v))
            Zahl(Felder(i), strfrmConeCalculator(New Integer() {3, 4, 6, 8}(i)), 0)
            Exit Sub
        End If
        Anzeigen(txtL, L)
        Anzeigen(txtGD, D)
        Anzeigen(txtKd, d2)
        Anzeigen(txta, a)
        CCL = L : CCGD = D : CCGR = D / 2 : CCKd = d2 : CCKr = d2 / 2 : CCa = a : CCah = a / 2
    End Sub

    Private Sub Messen(ByVal x As TextBox, ByVal y As TextBox)
        If FormAufbau.Messen(ChannelAssignmentCCX, x, strfrmConeCalculator(28)) Then FormAufbau.Messen(ChannelAssignmentCCY, y, strfrmConeCalculator(29))
    End Sub

    ''' <summary>The angle of P1 to P2 against the X axis, -180° to 180°.</summary>
    Friend Sub Winkelpruefen()
        If Not (Zahl(txtP1X, strfrmConeCalculator(11), CCP1X) AndAlso Zahl(txtP1Y, strfrmConeCalculator(12), CCP1Y) AndAlso
                Zahl(txtP2X, strfrmConeCalculator(13), CCP2X) AndAlso Zahl(txtP2Y, strfrmConeCalculator(14), CCP2Y)) Then Exit Sub
        CCAngle = 180 / Math.PI * Math.Atan2(CCP2Y - CCP1Y, CCP2X - CCP1X)
        Anzeigen(txtAngle, CCAngle)
    End Sub

End Class
