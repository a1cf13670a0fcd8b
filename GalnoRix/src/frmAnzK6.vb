''' <summary>Channel display of channel 6 (frmAnzK).</summary>
Public Class frmAnzK6
    Inherits frmAnzK

    Public Sub New()
        MyBase.New(6, strfrmAnzK6)
    End Sub

    ''' <summary>
    ''' No Handles clause; resizing reaches Anordnen through frmAnzeige.OnResize instead.
    ''' </summary>
    Public Sub frmAnzK6_Resize(ByVal sender As Object, ByVal e As EventArgs)
        Anordnen()
    End Sub

End Class
