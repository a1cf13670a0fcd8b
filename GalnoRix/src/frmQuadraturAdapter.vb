''' <summary>
''' Quadrature adapter of channel QAKonfKanal: the encoder resolution and the Z-signal zeroing
''' options that TypQUAD reads.
''' </summary>
Friend Class frmQuadraturAdapter
    Inherits System.Windows.Forms.Form

    Private Sub frmQuadraturAdapter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aufbau()
        IsfrmQuadraturAdapterLoaded = True
    End Sub

    Private Sub Aufbau()
        Dim k As Integer = QAKonfKanal
        Me.Text = strQuadraturAdapter(1) & k
        Kanalwahl(Me, strQuadraturAdapter, 2, 6, k, Sub(i) QAKonfKanal = CByte(i), AddressOf Aufbau)
        ' The presets 20..33 are the resolutions 0..13 of TypQUAD, the user defined one is its 15.
        Dim Liste() As String = Eintraege(strQuadraturAdapter, 20, 34)
        Liste(14) = strQuadraturAdapter(40)
        Auswahl(Me, strQuadraturAdapter(9), Liste, QAResolution, QAResolutionTemp, k, {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 15})
        Feld(Me, strQuadraturAdapter(40), QAUserResolution, QAUserResolutionTemp, k)
        Schalter(Me, strQuadraturAdapter(14), QAZgesteuertesNullen, QAZgesteuertesNullenTemp, k)
        Schalter(Me, strQuadraturAdapter(15), QANEGZgesteuertesNullen, QANEGZgesteuertesNullenTemp, k)
        OkAbbrechen(Me, strQuadraturAdapter(11), strQuadraturAdapter(12))
    End Sub

    Private Sub frmQuadraturAdapter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmQuadraturAdapterLoaded = False
    End Sub

End Class
