''' <summary>
''' BIN6 adapter of channel BIN6KonfKanal: its stored Z-signal zeroing option.
''' </summary>
Friend Class frmBIN6Adapter
    Inherits System.Windows.Forms.Form

    Private Sub frmBIN6Adapter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = BIN6KonfKanal
        Me.Text = strBIN6Adapter(1) & k
        Schalter(Me, strBIN6Adapter(11), BIN6ZgesteuertesNullen, BIN6ZgesteuertesNullenTemp, k)
        IsfrmBIN6AdapterLoaded = True
    End Sub

    Private Sub frmBIN6Adapter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmBIN6AdapterLoaded = False
    End Sub

End Class
