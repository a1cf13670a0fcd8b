''' <summary>Virtual display 1: GlobalVirtualDisplayAngepasst(1) with its title, unit and colours.</summary>
Public Class frmVirtualDisplay1
    Inherits frmAnzeige

    Public Sub New()
        ' Display index 1 goes to frmAnzeige with two position sets, the stored one and the one at
        ' opening, each in the order left, top, width.
        MyBase.New(1, VirtualDisplayLoaded, VirtualDisplayByOpen, {VirtualDisplayLeft, VirtualDisplayTop, VirtualDisplayWidth}, {VirtualDisplayLeftByOpen, VirtualDisplayTopByOpen, VirtualDisplayWidthByOpen})
    End Sub

    Public Overrides Sub DisplayUpdate()
        Titel(strfrmVirtualDisplay(1) & strVirtualDisplayTitel(1), VirtualDisplayWithTitel(1), strVirtualDisplayTitel(1), strfrmVirtualDisplay(5))
        KonfigToolStripMenuItem.Text = Trim(strfrmVirtualDisplay(6))
        ' Without units the font is set to 0S; otherwise the stored unit font is narrowed to
        ' Short.
        Anzeige.Unitsfont = If(VirtualDisplayWithUnits(1), CShort(VirtualDisplayUnitFont(1)), 0S)
        Anzeige.Value = GlobalVirtualDisplayAngepasst(1)
        Faerben(VirtualDisplayOn_Color(1), VirtualDisplayBackground_Color(1))
        VirtualDisplayUpdateRequest(1) = True
    End Sub

    Protected Overrides Sub Konfigurieren()
        frmAnzKonfig.Oeffnen(Kanal, True)
    End Sub

End Class
