Partial Class frmIOOutputControl
    Inherits System.Windows.Forms.Form

End Class
