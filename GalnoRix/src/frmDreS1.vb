''' <summary>Speed display of sensor 1 (frmDreS).</summary>
Public Class frmDreS1
    Inherits frmDreS

    Public Sub New()
        MyBase.New(1, strfrmDreS1)
    End Sub

End Class
