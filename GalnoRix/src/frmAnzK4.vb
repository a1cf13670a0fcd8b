''' <summary>Channel display of channel 4 (frmAnzK).</summary>
Public Class frmAnzK4
    Inherits frmAnzK

    Public Sub New()
        MyBase.New(4, strfrmAnzK4)
    End Sub

    ''' <summary>
    ''' No Handles clause; resizing reaches Anordnen through frmAnzeige.OnResize instead.
    ''' </summary>
    Public Sub frmAnzK4_Resize(ByVal sender As Object, ByVal e As EventArgs)
        Anordnen()
    End Sub

End Class
