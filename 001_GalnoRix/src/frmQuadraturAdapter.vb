''' <summary>
''' Quadrature adapter of channel QAKonfKanal: its stored Z-signal zeroing options.
''' </summary>
Friend Class frmQuadraturAdapter
    Inherits System.Windows.Forms.Form

    Private Sub frmQuadraturAdapter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = QAKonfKanal
        Me.Text = strQuadraturAdapter(1) & k
        Schalter(Me, strQuadraturAdapter(14), QAZgesteuertesNullen, QAZgesteuertesNullenTemp, k)
        Schalter(Me, strQuadraturAdapter(15), QANEGZgesteuertesNullen, QANEGZgesteuertesNullenTemp, k)
        IsfrmQuadraturAdapterLoaded = True
    End Sub

    Private Sub frmQuadraturAdapter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmQuadraturAdapterLoaded = False
    End Sub

End Class
