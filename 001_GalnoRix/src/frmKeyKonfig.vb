''' <summary>
''' Keyboard emulation configuration of channel KeyboardKonfKanal: its stored options.
''' </summary>
Friend Class frmKeyKonfig
    Inherits System.Windows.Forms.Form

    Private Sub frmKeyKonfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = KeyboardKonfKanal
        Me.Text = strfrmKeyKonfig(2) & k
        Schalter(Me, strfrmKeyKonfig(19), blnKeyboardEnable, blnKeyboardEnableTemp, k)
        Schalter(Me, strfrmKeyKonfig(25), blnGlobalEmulation, blnGlobalEmulationTemp, k)
        Schalter(Me, strfrmKeyKonfig(20), blnKeyPrefixEnable, blnKeyPrefixEnableTemp, k)
        Feld(Me, "", strKeyPrefix, strKeyPrefixTemp, k)
        Schalter(Me, strfrmKeyKonfig(21), blnKeySuffixEnable, blnKeySuffixEnableTemp, k)
        Feld(Me, "", strKeySuffix, strKeySuffixTemp, k)
        blnKeyKonfLoaded = True
    End Sub

    Private Sub frmKeyKonfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        blnKeyKonfLoaded = False
    End Sub

End Class
