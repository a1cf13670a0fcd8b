''' <summary>Channel display of channel 3 (frmAnzK).</summary>
Public Class frmAnzK3
    Inherits frmAnzK

    Public Sub New()
        MyBase.New(3, strfrmAnzK3)
    End Sub

    ''' <summary>
    ''' No Handles clause; resizing reaches Anordnen through frmAnzeige.OnResize instead.
    ''' </summary>
    Public Sub frmAnzK3_Resize(ByVal sender As Object, ByVal e As EventArgs)
        Anordnen()
    End Sub

End Class
