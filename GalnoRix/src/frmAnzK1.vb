''' <summary>Channel display of channel 1 (frmAnzK).</summary>
Public Class frmAnzK1
    Inherits frmAnzK

    Public Sub New()
        MyBase.New(1, strfrmAnzK1)
    End Sub

    ''' <summary>
    ''' No Handles clause; resizing reaches Anordnen through frmAnzeige.OnResize instead.
    ''' </summary>
    Public Sub frmAnzK1_Resize(ByVal sender As Object, ByVal e As EventArgs)
        Anordnen()
    End Sub

End Class
