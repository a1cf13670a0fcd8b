''' <summary>
''' Speed display configuration of sensor DrehzahlKonfKanal: its stored options.
''' </summary>
Friend Class frmDreKonfig
    Inherits System.Windows.Forms.Form

    Private Sub frmDreKonfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = DrehzahlKonfKanal
        Me.Text = strfrmDreKonfig(7) & k
        Schalter(Me, strfrmDreKonfig(20), DrehzahlWithUnits, DrehzahlWithUnitsTemp, k)
        Schalter(Me, strfrmDreKonfig(39), DrehzahlWithTitel, DrehzahlWithTitelTemp, k)
        Feld(Me, strfrmDreKonfig(37), DrehzahlTakteProUmdrehung, DrehzahlTakteProUmdrehungTemp, k)
        Feld(Me, strfrmDreKonfig(38), DrehzahlMultiplikator, Nothing, k)
        Feld(Me, strfrmDreKonfig(42), RPMInertia, RPMInertiaTemp, k)
        Feld(Me, strfrmDreKonfig(43), RPMResolution, RPMResolutionTemp, k)
        IsfrmDreKonfigLoaded = True
    End Sub

    Private Sub frmDreKonfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmDreKonfigLoaded = False
    End Sub

End Class
