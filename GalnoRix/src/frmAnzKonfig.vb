''' <summary>
''' Display configuration of channel display DisplayKonfKanal, or with Virtuell of virtual display
''' VirtualDisplayKonfKanal: units, title, colours, zero blinking and the feed rate line.
''' </summary>
Friend Class frmAnzKonfig
    Inherits System.Windows.Forms.Form

    ''' <summary>True while the window configures a virtual display instead of a channel display.</summary>
    Public Virtuell As Boolean

    ''' <summary>The units of the LED display in the order of its unit codes 1..6 (LED7Segment.Unitsfont).</summary>
    Private ReadOnly Einheiten() As String = {"mm", "inch", "U/min", "rpm", "°", "V"}

    ''' <summary>Opens the window for display Kanal, a channel display or with Virtuell a virtual display.</summary>
    Public Sub Oeffnen(ByVal Kanal As Byte, ByVal Virtuell As Boolean)
        If Virtuell Then VirtualDisplayKonfKanal = Kanal Else DisplayKonfKanal = Kanal
        Me.Virtuell = Virtuell
        If IsfrmAnzKonfigLoaded Then Neu(Me, AddressOf Aufbau) Else Show()
    End Sub

    Private Sub frmAnzKonfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aufbau()
        IsfrmAnzKonfigLoaded = True
    End Sub

    Private Sub Aufbau()
        If Virtuell Then
            Dim v As Integer = VirtualDisplayKonfKanal
            Me.Text = strfrmVirtualDisplay(1) & v
            Schalter(Me, strfrmAnzKonfig(23), VirtualDisplayWithUnits, VirtualDisplayWithUnitsTemp, v)
            Auswahl(Me, strfrmAnzKonfig(63), Einheiten, VirtualDisplayUnitFont, VirtualDisplayUnitFontTemp, v, {1, 2, 3, 4, 5, 6})
            Schalter(Me, strfrmAnzKonfig(24), VirtualDisplayWithTitel, VirtualDisplayWithTitelTemp, v)
            Feld(Me, "", strVirtualDisplayTitel, strVirtualDisplayTitelTemp, v)
            Farbe(Me, strfrmAnzKonfig(42), VirtualDisplayOn_Color, VirtualDisplayOn_ColorTemp, v)
            Farbe(Me, strfrmAnzKonfig(44), VirtualDisplayBackground_Color, VirtualDisplayBackground_ColorTemp, v)
        Else
            Dim k As Integer = DisplayKonfKanal
            Me.Text = strfrmAnzKonfig(7) & k
            Kanalwahl(Me, strfrmAnzKonfig, 12, 6, k, Sub(i) DisplayKonfKanal = CByte(i), AddressOf Aufbau)
            Schalter(Me, strfrmAnzKonfig(22), DisplayFixPoint, DisplayFixPointTemp, k)
            Schalter(Me, strfrmAnzKonfig(23), WithUnits, WithUnitsTemp, k)
            Schalter(Me, strfrmAnzKonfig(24), WithTitel, WithTitelTemp, k)
            Feld(Me, "", strDisplayTitel, strDisplayTitelTemp, k)
            Farbe(Me, strfrmAnzKonfig(42), On_Color, On_ColorTemp, k)
            Farbe(Me, strfrmAnzKonfig(44), Background_Color, Background_ColorTemp, k)
            Schalter(Me, strfrmAnzKonfig(46), NullnaeheBlink, NullnaeheBlinkTemp, k)
            Feld(Me, strfrmAnzKonfig(47), Nullbereich, NullbereichTemp, k)
            Schalter(Me, strfrmAnzKonfig(62), WithVelocity, WithVelocityTemp, k)
            Auswahl(Me, strfrmAnzKonfig(63), Eintraege(strfrmAnzKonfig, 56, 60), VelocityUnits, VelocityUnitsTemp, k)
            Feld(Me, strfrmAnzKonfig(64), VelocityDisplayInertia, VelocityDisplayInertiaTemp, k)
        End If
        OkAbbrechen(Me, strfrmAnzKonfig(50), strfrmAnzKonfig(51), AddressOf frmAnzeige.AlleAktualisieren)
    End Sub

    Private Sub frmAnzKonfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmAnzKonfigLoaded = False
    End Sub

End Class
