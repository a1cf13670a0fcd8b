''' <summary>
''' Bluetooth settings window. It is opened nowhere in the program; MDIMain calls SetBTModeFlag
''' after a re-initialisation while it is loaded.
''' </summary>
Friend Class frmBluetoothSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks the poll loop (STEUERFUNKTION.UsbPolling) to send BTModeFlagCommand to the device again; the
    ''' loop clears the request after one attempt.
    ''' </summary>
    Public Sub SetBTModeFlag()
        BTSetModeRequestFlag = True
    End Sub

    Private Sub frmBluetoothSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        IsfrmBluetoothSettingsLoaded = True
    End Sub

    Private Sub frmBluetoothSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmBluetoothSettingsLoaded = False
    End Sub

End Class
