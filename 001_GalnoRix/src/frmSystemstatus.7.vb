Partial Friend Class frmSystemstatus
    Inherits System.Windows.Forms.Form

    'Dispose-Flag (frmSystemstatus.2, Dispose)
    Private d As Boolean

End Class
