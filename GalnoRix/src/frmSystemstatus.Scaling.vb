Partial Friend Class frmSystemstatus
    Inherits System.Windows.Forms.Form

    'Dispose-Flag (frmSystemstatus.Construction, Dispose)
    Private d As Boolean

    ''' <summary>
    ''' A length of the designer's layout (AutoScaleDimensions 6 x 13) as the window shows it: the
    ''' layout is scaled to the font of the system (under Mono about 1.16 times), so the sizes and
    ''' places that the code sets in designer pixels are scaled alike.
    ''' </summary>
    Private Function Skaliert(ByVal Laenge As Integer, Optional ByVal Hoehe As Boolean = False) As Integer
        Return CInt(Laenge * If(Hoehe, CurrentAutoScaleDimensions.Height / 13, CurrentAutoScaleDimensions.Width / 6))
    End Function

End Class
