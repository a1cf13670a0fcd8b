''' <summary>Speed display of sensor 2 (frmDreS).</summary>
Public Class frmDreS2
    Inherits frmDreS

    Public Sub New()
        MyBase.New(2, strfrmDreS2)
    End Sub

End Class
