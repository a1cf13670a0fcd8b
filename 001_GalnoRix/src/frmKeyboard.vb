''' <summary>
''' On-screen keyboard window (opened from the Display menu and from frmCamera). Only its loaded
''' flag and title; no language table names its keys.
''' </summary>
Friend Class frmKeyboard
    Inherits System.Windows.Forms.Form

    Private Sub frmKeyboard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = MDIMain.mnuOnScreenKeyboard.Text.Replace("&", "")
        IsfrmKeyboardLoaded = True
    End Sub

    Private Sub frmKeyboard_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmKeyboardLoaded = False
    End Sub

End Class
