''' <summary>
''' Borderless window inside MDIMain's client area; MDIMain shows it at start and keeps it
''' centred when it is resized (MDIMain.Closing and MDIMain.Startup).
''' </summary>
Friend Class frmBackground
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.Size = New Size(400, 200)
    End Sub

End Class
