''' <summary>
''' Speed display configuration of sensor DrehzahlKonfKanal: units, title, pulses, multiplier,
''' inertia, resolution and colours.
''' </summary>
Friend Class frmDreKonfig
    Inherits System.Windows.Forms.Form

    ''' <summary>Opens the window for sensor Kanal.</summary>
    Public Sub Oeffnen(ByVal Kanal As Byte)
        ' Aufbau reads this channel for every row, so it is set before either way of building the
        ' window below.
        DrehzahlKonfKanal = Kanal
        ' Load runs only once for a shown window, so an already loaded one hands Aufbau to Neu for
        ' the new channel; otherwise Show raises Load.
        If IsfrmDreKonfigLoaded Then Neu(Me, AddressOf Aufbau) Else Show()
    End Sub

    Private Sub frmDreKonfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aufbau()
        IsfrmDreKonfigLoaded = True
    End Sub

    Private Sub Aufbau()
        Dim k As Integer = DrehzahlKonfKanal
        Me.Text = strfrmDreKonfig(7) & k
        ' The choice stores the channel as a Byte and gets Aufbau as well, so picking another
        ' sensor can lead to the rows being built for it.
        Kanalwahl(Me, strfrmDreKonfig, 12, 2, k, Sub(i) DrehzahlKonfKanal = CByte(i), AddressOf Aufbau)
        ' Each setting goes with its Temp twin and slot k of the chosen sensor.
        Schalter(Me, strfrmDreKonfig(20), DrehzahlWithUnits, DrehzahlWithUnitsTemp, k)
        ' The unit codes 3 (U/min) and 4 (rpm) of the LED display.
        Auswahl(Me, strfrmDreKonfig(19), Eintraege(strfrmDreKonfig, 21, 22), DrehzahlUnitFont, DrehzahlUnitFontTemp, k, {3, 4})
        Schalter(Me, strfrmDreKonfig(39), DrehzahlWithTitel, DrehzahlWithTitelTemp, k)
        Feld(Me, "", strDrehzahlTitel, strDrehzahlTitelTemp, k)
        Feld(Me, strfrmDreKonfig(37), DrehzahlTakteProUmdrehung, DrehzahlTakteProUmdrehungTemp, k)
        Feld(Me, strfrmDreKonfig(38), DrehzahlMultiplikator, DrehMultiplikatorTemp, k)
        Feld(Me, strfrmDreKonfig(42), RPMInertia, RPMInertiaTemp, k)
        Feld(Me, strfrmDreKonfig(43), RPMResolution, RPMResolutionTemp, k)
        Farbe(Me, strfrmDreKonfig(47), DrehzahlOn_Color, DrehzahlOn_ColorTemp, k)
        Farbe(Me, strfrmDreKonfig(49), DrehzahlBackground_Color, DrehzahlBackground_ColorTemp, k)
        ' frmAnzeige.AlleAktualisieren is handed over with the two button captions.
        OkAbbrechen(Me, strfrmDreKonfig(55), strfrmDreKonfig(56), AddressOf frmAnzeige.AlleAktualisieren)
    End Sub

    Private Sub frmDreKonfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cleared so that the next Oeffnen uses Show, not Neu.
        IsfrmDreKonfigLoaded = False
    End Sub

End Class
