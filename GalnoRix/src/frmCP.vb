''' <summary>
''' Control panel of channel CPKonfKanal. Its keys act through the processor of frmProzessor
''' (inc/abs, count direction, inch/mm, diameter mode, set value) and ZeroDecoder (zero a channel,
''' zero the channels marked in blnZeroAll), and step through the holes of the point collection
''' (HolesMode, ActualPoint, AktualPointOffset), the fixtures (ActualFixture, frmOffsets) and the
''' tools (ActualTool, frmToolOffset); the capture key captures the channel, and the jog keys hold
''' down keys in the keyboard emulation's target window. ShortCut.ShortCutDetected calls the key handlers for the
''' user's shortcuts. In shortcut mode (IsfrmCPShortCut, set by MDIMain's shortcut menu) a key
''' does not act but opens frmShortCut to record its shortcut (ShortCut.ProcessShortcut); the key
''' of a control is the UserShortCuts entry Tag / 10.
''' </summary>
Public Class frmCP
    Inherits Form

    Friend WithEvents chkDiameter As New CheckBox With {.Name = "chkDiameter", .Tag = 60, .AutoSize = True, .AutoCheck = False}
    Friend WithEvents cmbChannel As New ComboBox With {.Name = "cmbChannel", .DropDownStyle = ComboBoxStyle.DropDownList}
    Private WithEvents txtValue As New TextBox With {.Width = 90}
    Private lblKanal, lblAbsInc, lblUnits As New Label With {.AutoSize = True}
    Private pnlTasten As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .Padding = New Padding(6)}
    Private Tasten As New List(Of Control)
    Private Tipp As New ToolTip
    Private Laden As Boolean

    Public Sub New()
        Tasten.Add(cmbChannel)
        Tasten.Add(chkDiameter)
        Zeile(lblKanal, cmbChannel, lblAbsInc, lblUnits)
        Zeile(Taste("cmdIncAbs", 10, AddressOf cmdIncAbs_Click), Taste("cmdCount", 40, AddressOf cmdCount_Click), Taste("cmdInchmm", 50, AddressOf cmdInchmm_Click), chkDiameter)
        Zeile(txtValue, Taste("cmdPlus", 70, AddressOf cmdPlus_Click, "+"), Taste("cmdMinus", 80, AddressOf cmdMinus_Click, "-"), Taste("cmdSet", 90, AddressOf cmdSet_Click), Taste("cmdCapture", 0, AddressOf cmdCapture_Click))
        Zeile(Taste("cmdZCh1", 120, AddressOf cmdZCh1_Click), Taste("cmdZCh2", 130, AddressOf cmdZCh2_Click), Taste("cmdZCh3", 140, AddressOf cmdZCh3_Click),
              Taste("cmdZCh4", 150, AddressOf cmdZCh4_Click), Taste("cmdZCh5", 160, AddressOf cmdZCh5_Click), Taste("cmdZCh6", 170, AddressOf cmdZCh6_Click), Taste("cmdZeroAll", 180, AddressOf cmdZeroAll_Click))
        Zeile(Taste("cmdHolesPrev", 200, AddressOf cmdHolesPrev_Click, "<"), Taste("cmdHoles", 210, AddressOf cmdHoles_Click), Taste("cmdHolesNext", 220, AddressOf cmdHolesNext_Click, ">"))
        Zeile(Taste("cmdFixturesPrev", 230, AddressOf cmdFixturesPrev_Click, "<"), Taste("cmdOffsets", 240, AddressOf cmdOffsets_Click), Taste("cmdFixturesNext", 250, AddressOf cmdFixturesNext_Click, ">"))
        Zeile(Taste("cmdToolsPrev", 260, AddressOf cmdToolsPrev_Click, "<"), Taste("cmdToolOffsets", 270, AddressOf cmdToolOffsets_Click), Taste("cmdToolsNext", 280, AddressOf cmdToolsNext_Click, ">"))
        Zeile(Taste("cmdUL", 290, AddressOf cmdUL_Click, ChrW(&H2196)), Taste("cmdUp", 300, AddressOf cmdUp_Click, ChrW(&H2191)), Taste("cmdUR", 310, AddressOf cmdUR_Click, ChrW(&H2197)), Taste("cmdZ", 320, AddressOf cmdZ_Click, "Z"))
        Zeile(Taste("cmdLeft", 330, AddressOf cmdLeft_Click, ChrW(&H2190)), Taste("cmdStop", 340, AddressOf cmdStop_Click, ChrW(&H25A0)), Taste("cmdRight", 350, AddressOf cmdRight_Click, ChrW(&H2192)))
        Zeile(Taste("cmdDL", 360, AddressOf cmdDL_Click, ChrW(&H2199)), Taste("cmdDown", 370, AddressOf cmdDown_Click, ChrW(&H2193)), Taste("cmdDR", 380, AddressOf cmdDR_Click, ChrW(&H2198)), Taste("cmdNegZ", 390, AddressOf cmdNegZ_Click, "-Z"))
        Controls.Add(pnlTasten)
        Size = New Size(520, 420)
    End Sub

    Private Sub Zeile(ByVal ParamArray c() As Control)
        pnlTasten.Controls.AddRange(c)
        pnlTasten.SetFlowBreak(c(c.Length - 1), True)
    End Sub

    ''' <summary>A key of the panel: Aktion, or in shortcut mode the recording of its shortcut.</summary>
    Private Function Taste(ByVal Name As String, ByVal Tag As Integer, ByVal Aktion As EventHandler, Optional ByVal Beschriftung As String = Nothing) As Button
        Dim b As New Button With {.Name = Name, .Tag = Tag, .Text = Beschriftung, .AutoSize = True}
        AddHandler b.Click, Sub(s, e)
                                If IsfrmCPShortCut Then ProcessShortcut(b) Else Aktion(s, e)
                            End Sub
        Tasten.Add(b)
        Return b
    End Function

    Private Function Knopf(ByVal Name As String) As Control
        Return Tasten.Find(Function(c) c.Name = Name)
    End Function

    Private Sub frmCP_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        lblKanal.Text = strfrmCP(8)
        For k As Integer = 1 To 6
            cmbChannel.Items.Add(strfrmCP(1 + k))
            Knopf("cmdZCh" & k).Text = strfrmCP(33 + k)
        Next
        Knopf("cmdIncAbs").Text = strfrmCP(15)
        Knopf("cmdCount").Text = strfrmCP(16)
        Knopf("cmdInchmm").Text = strfrmCP(17)
        Knopf("cmdSet").Text = strfrmCP(18)
        Knopf("cmdZeroAll").Text = strfrmCP(19)
        Knopf("cmdCapture").Text = strfrmSystemstatus(18)
        chkDiameter.Text = strfrmCP(41)
        IsfrmCPLoaded = True
        FormUpdate()
    End Sub

    Private Sub frmCP_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        IsfrmCPShown = True
    End Sub

    Private Sub frmCP_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmCPLoaded = False
        IsfrmCPShown = False
        If IsfrmCPShortCut Then
            IsfrmCPShortCut = False
            MDIMain.mnuShortCuts.Enabled = True
        End If
    End Sub

    ''' <summary>Shows the state of channel CPKonfKanal, and in shortcut mode each key's shortcut as its tooltip.</summary>
    Public Sub FormUpdate()
        If Not IsfrmCPLoaded Then Exit Sub
        Dim k As Byte = CPKonfKanal
        Laden = True
        Text = If(IsfrmCPShortCut, strfrmShortCut(6), strfrmCP(1) & strfrmCP(1 + k))
        cmbChannel.SelectedIndex = k - 1
        lblAbsInc.Text = If(blnAbsolute(k), strfrmCP(26), strfrmCP(27))
        lblUnits.Text = If(optMm_checked(k), strfrmCP(29), strfrmCP(28))
        chkDiameter.Checked = blnDiameterMode(k)
        txtValue.Text = ValueToBeSet(k).ToString(Globalization.CultureInfo.InvariantCulture)
        Knopf("cmdHoles").Text = Trim(strfrmCP(25)) & If(HolesMode, " " & ActualPoint, "")
        Knopf("cmdOffsets").Text = strfrmCP(23) & " " & ActualFixture
        Knopf("cmdToolOffsets").Text = strfrmCP(24) & " " & ActualTool
        For Each n As String In {"cmdHolesPrev", "cmdHolesNext"}
            Knopf(n).Enabled = HolesMode Or IsfrmCPShortCut
        Next
        For Each n As String In {"cmdFixturesPrev", "cmdOffsets", "cmdFixturesNext"}
            Knopf(n).Enabled = Not blnAbsolute(k) Or IsfrmCPShortCut
        Next
        For Each c As Control In Tasten
            Tipp.SetToolTip(c, If(IsfrmCPShortCut, GetShortCutString(c), Nothing))
        Next
        Laden = False
    End Sub

    Private Sub cmbChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbChannel.SelectedIndexChanged
        If Laden Then Exit Sub
        CPKonfKanal = CByte(cmbChannel.SelectedIndex + 1)
        FormUpdate()
    End Sub

    Private Sub cmbChannel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmbChannel.MouseDown
        If IsfrmCPShortCut Then ProcessShortcut(cmbChannel)
    End Sub

    Private Sub chkDiameter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkDiameter.Click
        If IsfrmCPShortCut Then ProcessShortcut(chkDiameter) Else chkDiameter.Checked = Not chkDiameter.Checked
    End Sub

    ''' <summary>Diameter mode doubles the channel's multiplier (frmProzessor.ToggleDiameterMode); only with the processor on.</summary>
    Private Sub chkDiameter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDiameter.CheckedChanged
        If Laden Then Exit Sub
        Dim k As Byte = CPKonfKanal
        If ProzessorEnable(k) Then
            blnDiameterMode(k) = chkDiameter.Checked
            frmProzessor.ToggleDiameterMode(k)
        End If
        FormUpdate()
    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtValue.TextChanged
        If Not Laden Then ValueToBeSet(CPKonfKanal) = ValIP(txtValue.Text)
    End Sub

    Public Sub cmdIncAbs_Click(ByVal sender As Object, ByVal e As EventArgs)
        frmProzessor.ToggleAbsInc(CPKonfKanal)
        FormUpdate()
    End Sub

    Public Sub cmdCount_Click(ByVal sender As Object, ByVal e As EventArgs)
        If ProzessorEnable(CPKonfKanal) Then blnCountDirectionChanged(CPKonfKanal) = Not blnCountDirectionChanged(CPKonfKanal)
        frmProzessor.ToggleCountDirection(CPKonfKanal)
        FormUpdate()
    End Sub

    Public Sub cmdInchmm_Click(ByVal sender As Object, ByVal e As EventArgs)
        frmProzessor.ToggleUnits(CPKonfKanal)
        FormUpdate()
    End Sub

    ''' <summary>+ and - give the value to be set its sign.</summary>
    Public Sub cmdPlus_Click(ByVal sender As Object, ByVal e As EventArgs)
        ValueToBeSet(CPKonfKanal) = Math.Abs(ValueToBeSet(CPKonfKanal))
        FormUpdate()
    End Sub

    Public Sub cmdMinus_Click(ByVal sender As Object, ByVal e As EventArgs)
        ValueToBeSet(CPKonfKanal) = -Math.Abs(ValueToBeSet(CPKonfKanal))
        FormUpdate()
    End Sub

    ''' <summary>The channel shows the value to be set from here on (frmProzessor.SetValue).</summary>
    Public Sub cmdSet_Click(ByVal sender As Object, ByVal e As EventArgs)
        frmProzessor.SetValue(CPKonfKanal, ValueToBeSet(CPKonfKanal))
    End Sub

    Public Sub cmdZCh1_Click(ByVal sender As Object, ByVal e As EventArgs)
        ZeroDecoder(1)
    End Sub

    Public Sub cmdZCh2_Click(ByVal sender As Object, ByVal e As EventArgs)
        ZeroDecoder(2)
    End Sub

    Public Sub cmdZCh3_Click(ByVal sender As Object, ByVal e As EventArgs)
        ZeroDecoder(3)
    End Sub

    Public Sub cmdZCh4_Click(ByVal sender As Object, ByVal e As EventArgs)
        ZeroDecoder(4)
    End Sub

    Public Sub cmdZCh5_Click(ByVal sender As Object, ByVal e As EventArgs)
        ZeroDecoder(5)
    End Sub

    Public Sub cmdZCh6_Click(ByVal sender As Object, ByVal e As EventArgs)
        ZeroDecoder(6)
    End Sub

    ''' <summary>Zeroes the channels marked in blnZeroAll, as blnAbsAll marks those that follow inc/abs.</summary>
    Public Sub cmdZeroAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        For x As Integer = 1 To 6
            If blnZeroAll(x) Then ZeroDecoder(x)
        Next
    End Sub

    ''' <summary>Holes mode on or off; on, the channels count to the actual hole, off, the point offsets go.</summary>
    Public Sub cmdHoles_Click(ByVal sender As Object, ByVal e As EventArgs)
        HolesMode = Not HolesMode
        If HolesMode Then
            PunktAnfahren(0)
        Else
            Array.Clear(AktualPointOffset, 0, AktualPointOffset.Length)
        End If
        FormUpdate()
    End Sub

    Public Sub cmdHolesPrev_Click(ByVal sender As Object, ByVal e As EventArgs)
        PunktAnfahren(-1)
        FormUpdate()
    End Sub

    Public Sub cmdHolesNext_Click(ByVal sender As Object, ByVal e As EventArgs)
        PunktAnfahren(1)
        FormUpdate()
    End Sub

    ''' <summary>
    ''' Moves ActualPoint by Schritt within the holes (Excellon, 1 to NumberOfHoles) or the imported
    ''' points (0 up), and sets the point offsets of the channels assigned to X, Y and Z
    ''' (ChannelAssignmentPointX/Y/Z, zero-based) so that they read 0 over the point. Coordinates
    ''' are in mm, or inch for DataType 2, the holes' X and Y times the scale ExcellonScale, and are
    ''' converted to each channel's unit.
    ''' </summary>
    Private Sub PunktAnfahren(ByVal Schritt As Integer)
        Dim Erster As Integer = If(PointNames Is Nothing, 1, 0)
        Dim Letzter As Integer = If(PointNames Is Nothing, NumberOfHoles, Array.FindLastIndex(PointNames, Function(n) n IsNot Nothing))
        If Letzter < Erster Then Exit Sub
        ActualPoint = Math.Min(Math.Max(ActualPoint + Schritt, Erster), Letzter)
        Dim Koordinate() As Decimal
        If PointNames Is Nothing Then
            Koordinate = {Holes(ActualPoint).X * ExcellonScale, Holes(ActualPoint).Y * ExcellonScale, Holes(ActualPoint).Z}
        Else
            Koordinate = {Point(0, ActualPoint), Point(1, ActualPoint), Point(2, ActualPoint)}
        End If
        Dim Zuordnung() As Integer = {ChannelAssignmentPointX, ChannelAssignmentPointY, ChannelAssignmentPointZ}
        For a As Integer = 0 To 2
            Dim c As Integer = Zuordnung(a) + 1
            If c < 1 Or c > 6 Then
                MsgBox(strfrmCP(31 + a), MsgBoxStyle.Information)
            Else
                AktualPointOffset(c) = -Koordinate(a) * If(DataType = 2, 25.4, 1) / If(optMm_checked(c), 1, 25.4)
            End If
        Next
    End Sub

    Public Sub cmdFixturesPrev_Click(ByVal sender As Object, ByVal e As EventArgs)
        Fixture(-1)
    End Sub

    Public Sub cmdOffsets_Click(ByVal sender As Object, ByVal e As EventArgs)
        frmOffsets.Show()
    End Sub

    Public Sub cmdFixturesNext_Click(ByVal sender As Object, ByVal e As EventArgs)
        Fixture(1)
    End Sub

    Private Sub Fixture(ByVal Schritt As Integer)
        ActualFixture = Math.Min(Math.Max(ActualFixture + Schritt, 0), 255)
        frmOffsets.FormUpdate()
        FormUpdate()
    End Sub

    Public Sub cmdToolsPrev_Click(ByVal sender As Object, ByVal e As EventArgs)
        Werkzeug(-1)
    End Sub

    Public Sub cmdToolOffsets_Click(ByVal sender As Object, ByVal e As EventArgs)
        frmToolOffset.Show()
    End Sub

    Public Sub cmdToolsNext_Click(ByVal sender As Object, ByVal e As EventArgs)
        Werkzeug(1)
    End Sub

    Private Sub Werkzeug(ByVal Schritt As Integer)
        ActualTool = Math.Min(Math.Max(ActualTool + Schritt, 0), 255)
        frmToolOffset.WerkzeugSetzen()
        frmToolOffset.FormUpdate()
        FormUpdate()
    End Sub

    ''' <summary>Captures the channel, as its capture button on the device does.</summary>
    Public Sub cmdCapture_Click(ByVal sender As Object, ByVal e As EventArgs)
        ProcessCapture(CPKonfKanal)
    End Sub

    ''' <summary>
    ''' The jog keys hold down, in the target window of the channel's keyboard emulation (Mach3 jogs
    ''' with these keys), the cursor keys of their direction, Page Up and Page Down for Z and -Z,
    ''' until Stop or the next jog key lets them go. KeyCodeA and KeyCodeB are the keys held, two
    ''' on a diagonal. Keystrokes into another program need user32 (Windows).
    ''' </summary>
    Private Sub Joggen(ByVal A As Keys, Optional ByVal B As Keys = Keys.None)
        cmdStop_Click(Me, EventArgs.Empty)
        If Not Zielfenster(CPKonfKanal) Then Exit Sub
        KeyCodeA = A
        KeyCodeB = B
        For Each k As Integer In {KeyCodeA, KeyCodeB}
            If k <> 0 Then API.keybd_event(CByte(k), 0, API.KEYEVENTF_EXTENDEDKEY, 0)
        Next
    End Sub

    Public Sub cmdUL_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.Up, Keys.Left)
    End Sub

    Public Sub cmdUp_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.Up)
    End Sub

    Public Sub cmdUR_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.Up, Keys.Right)
    End Sub

    Public Sub cmdZ_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.PageUp)
    End Sub

    Public Sub cmdLeft_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.Left)
    End Sub

    Public Sub cmdStop_Click(ByVal sender As Object, ByVal e As EventArgs)
        For Each k As Integer In {KeyCodeA, KeyCodeB}
            If k <> 0 Then API.keybd_event(CByte(k), 0, API.KEYEVENTF_EXTENDEDKEY Or API.KEYEVENTF_KEYUP, 0)
        Next
        KeyCodeA = 0
        KeyCodeB = 0
    End Sub

    Public Sub cmdRight_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.Right)
    End Sub

    Public Sub cmdDL_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.Down, Keys.Left)
    End Sub

    Public Sub cmdDown_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.Down)
    End Sub

    Public Sub cmdDR_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.Down, Keys.Right)
    End Sub

    Public Sub cmdNegZ_Click(ByVal sender As Object, ByVal e As EventArgs)
        Joggen(Keys.PageDown)
    End Sub

End Class
