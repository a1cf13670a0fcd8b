Imports LED7SegmentWU

''' <summary>
''' Shared body of the LED display windows: the channel displays frmAnzK1..6 (frmAnzK), the speed
''' sensor displays frmDreS1/2 (frmDreS) and frmVirtualDisplay1. The LED control Anzeige fills the
''' window under an optional title line. The window takes the position a configuration file asked
''' for (the family's ...ByOpen arrays), keeps its position in the family's Left/Top/Width arrays
''' when it closes, and its slot of the family's Loaded flags tells the program whether it is open.
''' Its context menu opens the display's configuration.
''' </summary>
Public MustInherit Class frmAnzeige
    Inherits Form

    Public Anzeige As New LED7Segment With {.Dock = DockStyle.Fill}
    Protected lblTitel As New Label With {.Dock = DockStyle.Top, .Height = 20, .TextAlign = ContentAlignment.MiddleCenter}
    Protected WithEvents KonfigToolStripMenuItem As New ToolStripMenuItem
    Protected ReadOnly Kanal As Byte
    Private ReadOnly Geladen(), ByOpen() As Boolean
    Private ReadOnly Lage()(), LageByOpen()() As Integer

    ''' <summary>Lage and LageByOpen: the family's Left, Top and Width arrays, in this order.</summary>
    Protected Sub New(ByVal k As Byte, ByVal Geladen() As Boolean, ByVal ByOpen() As Boolean, ByVal Lage()() As Integer, ByVal LageByOpen()() As Integer)
        Kanal = k
        Me.Geladen = Geladen
        Me.ByOpen = ByOpen
        Me.Lage = Lage
        Me.LageByOpen = LageByOpen
        StartPosition = FormStartPosition.Manual
        Size = New Size(400, 150)
        Controls.Add(Anzeige)
        Controls.Add(lblTitel)
        ContextMenuStrip = New ContextMenuStrip
        ContextMenuStrip.Items.Add(KonfigToolStripMenuItem)
        Anzeige.ContextMenuStrip = ContextMenuStrip
    End Sub

    Private Sub frmAnzeige_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If ByOpen(Kanal) Then SetBounds(LageByOpen(0)(Kanal), LageByOpen(1)(Kanal), LageByOpen(2)(Kanal), Height)
        Geladen(Kanal) = True
        DisplayUpdate()
    End Sub

    Private Sub frmAnzeige_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Lage(0)(Kanal) = Left
        Lage(1)(Kanal) = Top
        Lage(2)(Kanal) = Width
        Geladen(Kanal) = False
    End Sub

    ''' <summary>Shows the reading, title, unit and colours of the window's channel.</summary>
    Public MustOverride Sub DisplayUpdate()

    ''' <summary>Opens the configuration window of the window's channel.</summary>
    Protected MustOverride Sub Konfigurieren()

    Private Sub KonfigToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KonfigToolStripMenuItem.Click
        Konfigurieren()
    End Sub

    ''' <summary>Shows the current settings in every open display window.</summary>
    Public Shared Sub AlleAktualisieren()
        For Each f As Form In Application.OpenForms
            If TypeOf f Is frmAnzeige Then CType(f, frmAnzeige).DisplayUpdate()
        Next
    End Sub

    ''' <summary>Fits the LED controls to the window; the digits scale with the control.</summary>
    Protected Overridable Sub Anordnen()
        Anzeige.Invalidate()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        If IsHandleCreated Then Anordnen()
    End Sub

    ''' <summary>Window caption, and the title line (the table's default when no title is set).</summary>
    Protected Sub Titel(ByVal Fenster As String, ByVal MitTitel As Boolean, ByVal strTitel As String, ByVal Vorgabe As String)
        Text = Fenster
        lblTitel.Visible = MitTitel
        lblTitel.Text = If(String.IsNullOrEmpty(strTitel), Trim(Vorgabe), strTitel)
    End Sub

    ''' <summary>Segment and background colour; a colour never set (Color.Empty) shows the LED's own red on black.</summary>
    Protected Sub Faerben(ByVal Ein As Color, ByVal Hintergrund As Color)
        Anzeige.ForeColor = If(Ein.IsEmpty, Color.Red, Ein)
        Anzeige.BackColor = If(Hintergrund.IsEmpty, Color.Black, Hintergrund)
    End Sub

End Class

''' <summary>
''' Channel display of channel Kanal: GlobalKanalAngepasst in the LED control with the channel's
''' units and digit count, the velocity below it when WithVelocity is set, and a context menu to
''' zero the channel and open its display configuration.
''' </summary>
Public MustInherit Class frmAnzK
    Inherits frmAnzeige

    Public ledVelocity As New LED7Segment With {.Dock = DockStyle.Bottom}
    Public WithEvents ZeroToolStripMenuItem As New ToolStripMenuItem
    Private ReadOnly Texte() As String

    Protected Sub New(ByVal k As Byte, ByVal Texte() As String)
        MyBase.New(k, DisplayLoaded, DisplayByOpen, {DisplayLeft, DisplayTop, DisplayWidth}, {DisplayLeftByOpen, DisplayTopByOpen, DisplayWidthByOpen})
        Me.Texte = Texte
        Controls.Add(ledVelocity)
        ContextMenuStrip.Items.Insert(0, ZeroToolStripMenuItem)
        ' Channels 5 and 6 have no zero line; they zero through the processor only (ZeroDecoder).
        ZeroToolStripMenuItem.Enabled = k <= 4 OrElse ProzessorEnable(k)
    End Sub

    Public Overrides Sub DisplayUpdate()
        Titel(Texte(1), WithTitel(Kanal), strDisplayTitel(Kanal), Texte(5))
        ZeroToolStripMenuItem.Text = Texte(6)
        KonfigToolStripMenuItem.Text = Texte(8)
        Anzeige.Unitsfont = GlobalUnitsKanal(Kanal)
        Anzeige.Units_On = WithUnits(Kanal)
        Anzeige.Stellenanzahl = DisplayDigits(Kanal)
        Anzeige.Value = GlobalKanalAngepasst(Kanal)
        ledVelocity.Visible = WithVelocity(Kanal)
        Faerben(On_Color(Kanal), Background_Color(Kanal))
        ledVelocity.ForeColor = Anzeige.ForeColor
        ledVelocity.BackColor = Anzeige.BackColor
        DisplayUpdateRequest(Kanal) = True
        Anordnen()
    End Sub

    Protected Overrides Sub Anordnen()
        ledVelocity.Height = (ClientSize.Height - If(lblTitel.Visible, lblTitel.Height, 0)) \ 3
        MyBase.Anordnen()
    End Sub

    Private Sub ZeroToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ZeroToolStripMenuItem.Click
        ZeroDecoder(Kanal)
    End Sub

    Protected Overrides Sub Konfigurieren()
        frmAnzKonfig.Oeffnen(Kanal, False)
    End Sub

End Class

''' <summary>Speed display of sensor Kanal: GlobalSensorAngepasst in six places.</summary>
Public MustInherit Class frmDreS
    Inherits frmAnzeige

    Private ReadOnly Texte() As String

    Protected Sub New(ByVal k As Byte, ByVal Texte() As String)
        MyBase.New(k, DrehzahlLoaded, DrehzahlByOpen, {DrehzahlLeft, DrehzahlTop, DrehzahlWidth}, {DrehzahlLeftByOpen, DrehzahlTopByOpen, DrehzahlWidthByOpen})
        Me.Texte = Texte
    End Sub

    Public Overrides Sub DisplayUpdate()
        Titel(Texte(1), DrehzahlWithTitel(Kanal), strDrehzahlTitel(Kanal), Texte(5))
        KonfigToolStripMenuItem.Text = Trim(Texte(6))
        Anzeige.Unitsfont = If(DrehzahlWithUnits(Kanal), CShort(DrehzahlUnitFont(Kanal)), 0S)
        Anzeige.Stellenanzahl = 6
        Anzeige.Value = GlobalSensorAngepasst(Kanal)
        Faerben(DrehzahlOn_Color(Kanal), DrehzahlBackground_Color(Kanal))
        DrehzahlUpdateRequest(Kanal) = True
    End Sub

    Protected Overrides Sub Konfigurieren()
        frmDreKonfig.Oeffnen(Kanal)
    End Sub

End Class
