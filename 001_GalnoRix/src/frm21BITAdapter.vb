''' <summary>
''' 21BIT adapter of channel IgagingKonfKanal: its stored Z1/Z2-signal zeroing options.
''' </summary>
Friend Class frm21BITAdapter
    Inherits System.Windows.Forms.Form

    Private Sub frm21BITAdapter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = IgagingKonfKanal
        Me.Text = str21BITAdapter(1) & k
        Schalter(Me, str21BITAdapter(12), IgagingZ1gesteuertesNullen, IgagingZ1gesteuertesNullenTemp, k)
        Schalter(Me, str21BITAdapter(13), IgagingZ2gesteuertesNullen, IgagingZ2gesteuertesNullenTemp, k)
        IsfrmIgagingAdapterLoaded = True
    End Sub

    Private Sub frm21BITAdapter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmIgagingAdapterLoaded = False
    End Sub

End Class
