''' <summary>
''' Analog adapter of channel AnalogKonfKanal: its stored amplification and references.
''' </summary>
Friend Class frmAnalog
    Inherits System.Windows.Forms.Form

    Private Sub frmAnalog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = AnalogKonfKanal
        Me.Text = strfrmAnalog(1) & k
        Feld(Me, strfrmAnalog(16), AnalogAmplification, AnalogAmplificationTemp, k)
        Feld(Me, strfrmAnalog(17), AnalogVREF, AnalogVREFTemp, k)
        Feld(Me, strfrmAnalog(18), AnalogVDD, AnalogVDDTemp, k)
        IsfrmAnalogAdapterLoaded = True
    End Sub

    Private Sub frmAnalog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmAnalogAdapterLoaded = False
    End Sub

End Class
