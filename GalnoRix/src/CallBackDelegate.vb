''' <summary>
''' Callback Position for P/I Aperture
''' </summary>
Public Delegate Sub CallBackDelegate(ByVal X As Double, ByVal Y As Double, ByVal DisableDraw As Boolean)
