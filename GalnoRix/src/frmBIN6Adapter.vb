''' <summary>
''' BIN6 adapter of channel BIN6KonfKanal: its Z-signal zeroing option that TypBIN6 reads.
''' </summary>
Friend Class frmBIN6Adapter
    Inherits System.Windows.Forms.Form

    Private Sub frmBIN6Adapter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aufbau()
        IsfrmBIN6AdapterLoaded = True
    End Sub

    Private Sub Aufbau()
        ' k is read once, so the title (channel 3 appends "3"), the channel choice and the switch
        ' all use one channel; Aufbau itself goes to Kanalwahl beside the lambda that stores the
        ' chosen index as a byte.
        Dim k As Integer = BIN6KonfKanal
        Me.Text = strBIN6Adapter(1) & k
        Kanalwahl(Me, strBIN6Adapter, 2, 6, k, Sub(i) BIN6KonfKanal = CByte(i), AddressOf Aufbau)
        Schalter(Me, strBIN6Adapter(11), BIN6ZgesteuertesNullen, BIN6ZgesteuertesNullenTemp, k)
        OkAbbrechen(Me, strBIN6Adapter(14), strBIN6Adapter(15))
    End Sub

    Private Sub frmBIN6Adapter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The loaded flag is cleared only here, after Load set it.
        IsfrmBIN6AdapterLoaded = False
    End Sub

End Class
