''' <summary>
''' File output configuration of channel FileKonfKanal: its stored options.
''' </summary>
Friend Class frmFileKonfig
    Inherits System.Windows.Forms.Form

    Private Sub frmFileKonfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim k As Integer = FileKonfKanal
        Me.Text = strfrmFileKonfig(2) & k
        Schalter(Me, strfrmFileKonfig(21), blnFileEnable, blnFileEnableTemp, k)
        Feld(Me, strfrmFileKonfig(29), strFileOutputPath, strFileOutputPathTemp, k)
        Schalter(Me, strfrmFileKonfig(22), blnFilePrefixEnable, blnFilePrefixEnableTemp, k)
        Feld(Me, "", strFilePrefix, strFilePrefixTemp, k)
        Schalter(Me, strfrmFileKonfig(23), blnFileSuffixEnable, blnFileSuffixEnableTemp, k)
        Feld(Me, "", strFileSuffix, strFileSuffixTemp, k)
        blnFileKonfLoaded = True
    End Sub

    Private Sub frmFileKonfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        blnFileKonfLoaded = False
    End Sub

End Class
