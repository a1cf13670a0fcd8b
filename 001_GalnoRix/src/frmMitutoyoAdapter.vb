''' <summary>
''' Mitutoyo adapter of channel MitutoyoKonfKanal: its Z1/Z2-signal zeroing options.
''' </summary>
Friend Class frmMitutoyoAdapter
    Inherits System.Windows.Forms.Form

    Private Sub frmMitutoyoAdapter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = MitutoyoKonfKanal
        Me.Text = strMitutoyoAdapter(1) & k
        Schalter(Me, strMitutoyoAdapter(12), MitutoyoZ1gesteuertesNullen, MitutoyoZ1gesteuertesNullenTemp, k)
        Schalter(Me, strMitutoyoAdapter(13), MitutoyoZ2gesteuertesNullen, MitutoyoZ2gesteuertesNullenTemp, k)
        IsfrmMitutoyoAdapterLoaded = True
    End Sub

    Private Sub frmMitutoyoAdapter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmMitutoyoAdapterLoaded = False
    End Sub

End Class
