''' <summary>
''' Analog adapter of channel AnalogKonfKanal: amplification, references and the number format that
''' TypANLOG reads, and the input range (Modus) that the adapter reports.
''' </summary>
Friend Class frmAnalog
    Inherits System.Windows.Forms.Form

    Private Sub frmAnalog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Aufbau()
        IsfrmAnalogAdapterLoaded = True
    End Sub

    Private Sub Aufbau()
        Dim k As Integer = AnalogKonfKanal
        Me.Text = strfrmAnalog(1) & k
        Kanalwahl(Me, strfrmAnalog, 2, 6, k, Sub(i) AnalogKonfKanal = CByte(i), AddressOf Aufbau)
        ' AnalogMode is the range byte that TypANLOG reads off the adapter: 0..3, else none.
        Dim Modus As Integer = Array.IndexOf({"0", "1", "2", "3"}, AnalogMode(k))
        Feld(Me, strfrmAnalog(20), strfrmAnalog(If(Modus < 0, 29, 25 + Modus)), Sub(s) Exit Sub).ReadOnly = True
        Feld(Me, strfrmAnalog(16), AnalogAmplification, AnalogAmplificationTemp, k)
        Feld(Me, strfrmAnalog(17), AnalogVREF, AnalogVREFTemp, k)
        Feld(Me, strfrmAnalog(18), AnalogVDD, AnalogVDDTemp, k)
        Auswahl(Me, strfrmAnalog(19), Eintraege(strfrmAnalog, 35, 40), AnalogFormatindex, AnalogFormatindexTemp, k)
        OkAbbrechen(Me, strfrmAnalog(11), strfrmAnalog(12), AddressOf FormatSetzen)
    End Sub

    ''' <summary>AnalogFormat of each channel from its AnalogFormatindex.</summary>
    Private Sub FormatSetzen()
        For i As Integer = 1 To 6
            AnalogFormat(i) = AnalogFormatSource(AnalogFormatindex(i))
        Next
    End Sub

    Private Sub frmAnalog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmAnalogAdapterLoaded = False
    End Sub

End Class
