''' <summary>
''' Display configuration of channel DisplayKonfKanal: its stored on/off options and zero range.
''' </summary>
Friend Class frmAnzKonfig
    Inherits System.Windows.Forms.Form

    Private Sub frmAnzKonfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = DisplayKonfKanal
        Me.Text = strfrmAnzKonfig(7) & k
        Schalter(Me, strfrmAnzKonfig(22), DisplayFixPoint, DisplayFixPointTemp, k)
        Schalter(Me, strfrmAnzKonfig(23), WithUnits, WithUnitsTemp, k)
        Schalter(Me, strfrmAnzKonfig(24), WithTitel, WithTitelTemp, k)
        Schalter(Me, strfrmAnzKonfig(46), NullnaeheBlink, NullnaeheBlinkTemp, k)
        Feld(Me, strfrmAnzKonfig(47), Nullbereich, NullbereichTemp, k)
        Schalter(Me, strfrmAnzKonfig(62), WithVelocity, WithVelocityTemp, k)
        IsfrmAnzKonfigLoaded = True
    End Sub

    Private Sub frmAnzKonfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmAnzKonfigLoaded = False
    End Sub

End Class
