''' <summary>Channel display of channel 2 (frmAnzK).</summary>
Public Class frmAnzK2
    Inherits frmAnzK

    Public Sub New()
        MyBase.New(2, strfrmAnzK2)
    End Sub

    ''' <summary>
    ''' No Handles clause; resizing reaches Anordnen through frmAnzeige.OnResize instead.
    ''' </summary>
    Public Sub frmAnzK2_Resize(ByVal sender As Object, ByVal e As EventArgs)
        Anordnen()
    End Sub

End Class
