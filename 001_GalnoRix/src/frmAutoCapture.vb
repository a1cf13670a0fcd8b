''' <summary>
''' Automatic value capture: its stored capture rate and CSV column separator. Variable.vb keeps no
''' loaded flag for this window.
''' </summary>
Friend Class frmAutoCapture
    Inherits System.Windows.Forms.Form

    Private Sub frmAutoCapture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmAutoCapture(1)
        Beschriften(Me, strfrmAutoCapture, 2)
        Feld(Me, strfrmAutoCapture(4), CPTCapturePerSec, Sub(s) CPTCapturePerSec = ValIP(s))
        Feld(Me, strfrmAutoCapture(11), CPTSeperator, Sub(s) CPTSeperator = s)
    End Sub

End Class
