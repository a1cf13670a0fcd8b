''' <summary>
''' Mitutoyo adapter of channel MitutoyoKonfKanal: its Z1/Z2-signal zeroing options that
''' TypMitutoyo reads.
''' </summary>
Friend Class frmMitutoyoAdapter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The flag is set only after Aufbau has built the form, and FormClosed clears it again.
    ''' </summary>
    Private Sub frmMitutoyoAdapter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aufbau()
        IsfrmMitutoyoAdapterLoaded = True
    End Sub

    ''' <summary>
    ''' Builds the form for channel k, read once from MitutoyoKonfKanal; Kanalwahl gets a setter for
    ''' that channel and Aufbau itself, so the form can be built again for another channel.
    ''' </summary>
    Private Sub Aufbau()
        Dim k As Integer = MitutoyoKonfKanal
        Me.Text = strMitutoyoAdapter(1) & k
        Kanalwahl(Me, strMitutoyoAdapter, 2, 6, k, Sub(i) MitutoyoKonfKanal = CByte(i), AddressOf Aufbau)
        ' Each switch gets the stored option, its Temp copy and channel k.
        Schalter(Me, strMitutoyoAdapter(12), MitutoyoZ1gesteuertesNullen, MitutoyoZ1gesteuertesNullenTemp, k)
        Schalter(Me, strMitutoyoAdapter(13), MitutoyoZ2gesteuertesNullen, MitutoyoZ2gesteuertesNullenTemp, k)
        OkAbbrechen(Me, strMitutoyoAdapter(16), strMitutoyoAdapter(17))
    End Sub

    Private Sub frmMitutoyoAdapter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmMitutoyoAdapterLoaded = False
    End Sub

End Class
