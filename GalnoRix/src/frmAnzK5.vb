''' <summary>Channel display of channel 5 (frmAnzK).</summary>
Public Class frmAnzK5
    Inherits frmAnzK

    Public Sub New()
        MyBase.New(5, strfrmAnzK5)
    End Sub

    ''' <summary>
    ''' No Handles clause; resizing reaches Anordnen through frmAnzeige.OnResize instead.
    ''' </summary>
    Public Sub frmAnzK5_Resize(ByVal sender As Object, ByVal e As EventArgs)
        Anordnen()
    End Sub

End Class
