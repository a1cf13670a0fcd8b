''' <summary>
''' 21BIT adapter of channel IgagingKonfKanal: its Z1/Z2-signal zeroing options that Typ21BIT reads.
''' </summary>
Friend Class frm21BITAdapter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Aufbau fills the window before the loaded flag is set.
    ''' </summary>
    Private Sub frm21BITAdapter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aufbau()
        IsfrmIgagingAdapterLoaded = True
    End Sub

    Private Sub Aufbau()
        Dim k As Integer = IgagingKonfKanal
        Me.Text = str21BITAdapter(1) & k
        ' The setter stores the chosen channel in IgagingKonfKanal, which Aufbau reads into k, so
        ' Aufbau as callback shows the new channel.
        Kanalwahl(Me, str21BITAdapter, 2, 6, k, Sub(i) IgagingKonfKanal = CByte(i), AddressOf Aufbau)
        Schalter(Me, str21BITAdapter(12), IgagingZ1gesteuertesNullen, IgagingZ1gesteuertesNullenTemp, k)
        Schalter(Me, str21BITAdapter(13), IgagingZ2gesteuertesNullen, IgagingZ2gesteuertesNullenTemp, k)
        OkAbbrechen(Me, str21BITAdapter(16), str21BITAdapter(17))
    End Sub

    ''' <summary>
    ''' Clearing the flag lets the program see the window is closed.
    ''' </summary>
    Private Sub frm21BITAdapter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmIgagingAdapterLoaded = False
    End Sub

End Class
