Imports LED7SegmentWU

''' <summary>
''' Mach3 link (module Mach3, Modbus server myServer): the slaves 1 to 10 (red while in feed hold;
''' a click makes one the active slave), the active slave's Mach3 DROs in the LED controls
''' (GetMach3DROs), its deviations from the channels (UpdateDeviation, run by this window's timer)
''' and the connected clients, refreshed when RefreshfrmMach3 is set. On the left the settings:
''' TCP Modbus on or off, Mach3 on this PC or another, and for the active slave its description,
''' the channel of each axis, the speed sensor and the deviation warning. The controls write the
''' values at once; Ok keeps them in the Temp twins and opens or closes the server as the setting
''' says, Abbrechen takes them back from the Temp twins.
''' </summary>
Public Class frmMach3
    Inherits Form

    Friend lblSlave1, lblSlave2, lblSlave3, lblSlave4, lblSlave5, lblSlave6, lblSlave7, lblSlave8, lblSlave9, lblSlave10 As New Label
    Friend lblFeedHold As New Label With {.AutoSize = True}
    Friend lblMach3XDeviation, lblMach3YDeviation, lblMach3ZDeviation, lblMach34Deviation As New Label
    Friend lblMach3XDevVal, lblMach3YDevVal, lblMach3ZDevVal, lblMach34DevVal As New Label
    Friend ledMach3X, ledMach3Y, ledMach3Z, ledMach34 As New LED7Segment
    Private lstClients As New ListBox With {.Height = 60, .Width = 250}
    Private lblDROs As New Label With {.AutoSize = True}
    Private lblClients As New Label With {.AutoSize = True}
    Private WithEvents tmrAnzeige As New Timer With {.Interval = 200}
    Private WithEvents cmdOk As New Button With {.AutoSize = True}
    Private WithEvents cmdCancel As New Button With {.AutoSize = True}
    Private Slaves() As Label
    Private Verwerfen As Boolean
    ' Die Einstellungen des aktiven Slaves: Beschreibung, Achsen X, Y, Z, 4, Sensor, Abweichung, Warnzeit
    Private txtBeschreibung, txtAbweichung, txtWarnzeit As TextBox
    Private cmbAchse(3) As ComboBox
    Private cmbSensor As ComboBox
    Private chkWarnung(3) As CheckBox

    Public Sub New()
        Slaves = {lblSlave1, lblSlave2, lblSlave3, lblSlave4, lblSlave5, lblSlave6, lblSlave7, lblSlave8, lblSlave9, lblSlave10}
        Dim p As New TableLayoutPanel With {.ColumnCount = 4, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        Dim Kopf As New FlowLayoutPanel With {.AutoSize = True}
        For i As Integer = 0 To 9
            Slaves(i).AutoSize = True
            Slaves(i).Tag = i + 1
            AddHandler Slaves(i).Click, AddressOf lblSlave_Click
        Next
        Kopf.Controls.AddRange(Slaves)
        Kopf.Controls.Add(lblFeedHold)
        p.Controls.Add(Kopf)
        p.SetColumnSpan(Kopf, 4)
        p.Controls.Add(lblDROs)
        p.SetColumnSpan(lblDROs, 4)
        Dim Achse() As String = {"X", "Y", "Z", "4"}
        Dim Led() As LED7Segment = {ledMach3X, ledMach3Y, ledMach3Z, ledMach34}
        Dim Abw() As Label = {lblMach3XDeviation, lblMach3YDeviation, lblMach3ZDeviation, lblMach34Deviation}
        Dim Wert() As Label = {lblMach3XDevVal, lblMach3YDevVal, lblMach3ZDevVal, lblMach34DevVal}
        For i As Integer = 0 To 3
            Led(i).Size = New Size(220, 40)
            Led(i).Stellenanzahl = 11
            Abw(i).AutoSize = True
            Wert(i).AutoSize = True
            p.Controls.AddRange(New Control() {New Label With {.Text = Achse(i), .AutoSize = True}, Led(i), Abw(i), Wert(i)})
        Next
        p.Controls.Add(lblClients)
        p.Controls.Add(lstClients)
        p.SetColumnSpan(lstClients, 3)
        Dim Rahmen As New Panel With {.Dock = DockStyle.Fill}
        Rahmen.Controls.Add(p)
        Controls.Add(Rahmen)
        ' Die Einstellungen links, in der Tafel von FormAufbau
        Controls.Add(New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Left, .Padding = New Padding(8)})
        Size = New Size(1000, 440)
    End Sub

    Private Sub frmMach3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        lblDROs.Text = strfrmMach3(20)
        lblClients.Text = strfrmMach3(8)
        lblFeedHold.Text = strfrmMach3(23)
        For Each l As Label In {lblMach3XDeviation, lblMach3YDeviation, lblMach3ZDeviation, lblMach34Deviation}
            l.Text = strfrmMach3(27)
        Next
        For i As Integer = 1 To 10
            Slaves(i - 1).Text = If(String.IsNullOrEmpty(Mach3SlaveDescription(i)), CStr(i), Mach3SlaveDescription(i))
        Next
        cmdOk.Text = strfrmMach3(24)
        cmdCancel.Text = strfrmMach3(25)
        SetUndoValues()

        Schalter(Me, strfrmMach3(2), TCPModbusEnabled, Sub(b) TCPModbusEnabled = b)
        Auswahl(Me, String.Empty, strfrmMach3, 6, 7, Mach3PC - 1, Sub(i) Mach3PC = CByte(i + 1)).Width = 330
        Zeile(Me, strfrmMach3(29), New Label With {.Text = ShowIP4Vista(), .AutoSize = True})
        Beschriften(Me, strfrmMach3, 9)
        txtBeschreibung = Feld(Me, strfrmMach3(36), String.Empty,
            Sub(t)
                Mach3SlaveDescription(Mach3ActiveSlave) = t
                Slaves(Mach3ActiveSlave - 1).Text = If(t = String.Empty, CStr(Mach3ActiveSlave), t)
            End Sub)
        Dim Zuordnung()() As Byte = {ChannelAssignmentX, ChannelAssignmentY, ChannelAssignmentZ, ChannelAssignment4}
        For i As Integer = 0 To 3
            Dim Achse() As Byte = Zuordnung(i)
            cmbAchse(i) = Auswahl(Me, {"X", "Y", "Z", "4"}(i), strfrmMach3, 10, 15, 0, Sub(k) Achse(Mach3ActiveSlave) = CByte(k))
        Next
        Beschriften(Me, strfrmMach3, 16)
        cmbSensor = Auswahl(Me, strfrmMach3(17), strfrmMach3, 18, 19, 0, Sub(k) SensorAssignment(Mach3ActiveSlave) = CByte(k))
        Beschriften(Me, strfrmMach3, 21)
        txtAbweichung = Feld(Me, strfrmMach3(22), String.Empty, Sub(t) Mach3MaxDeviation(Mach3ActiveSlave) = CDec(ValIP(t)))
        ' Warnung je Achse (Mach3Deviation 1..4) nach der Warnzeit in ms
        Dim Warnen As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        For i As Integer = 0 To 3
            Dim Achse As Integer = i + 1
            chkWarnung(i) = New CheckBox With {.Text = {"X", "Y", "Z", "4"}(i), .AutoSize = True}
            AddHandler chkWarnung(i).CheckedChanged, Sub(o, ev) Mach3WarningEnabled(Achse, Mach3ActiveSlave) = CType(o, CheckBox).Checked
            Warnen.Controls.Add(chkWarnung(i))
        Next
        txtWarnzeit = New TextBox With {.Width = 60}
        AddHandler txtWarnzeit.Validated, Sub() Mach3WarningTime(Mach3ActiveSlave) = CDec(ValIP(txtWarnzeit.Text))
        Warnen.Controls.AddRange(New Control() {txtWarnzeit, New Label With {.Text = "ms", .AutoSize = True}})
        Zeile(Me, strfrmMach3(28), Warnen)
        Dim Knoepfe As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        Knoepfe.Controls.AddRange(New Control() {cmdOk, cmdCancel})
        Zeile(Me, String.Empty, Knoepfe)
        Titel()
        RefreshfrmMach3 = True
        IsfrmMach3Loaded = True
        tmrAnzeige.Start()
    End Sub

    Private Sub frmMach3_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrAnzeige.Stop()
        ' Erst hier: ein Feld mit dem Fokus schreibt beim Schliessen noch seinen Text
        If Verwerfen Then UndoChanges()
        IsfrmMach3Loaded = False
    End Sub

    ''' <summary>The title and the settings of the active slave.</summary>
    Private Sub Titel()
        Dim s As Byte = Mach3ActiveSlave
        Text = strfrmMach3(1) & strfrmMach3(35) & s
        For i As Integer = 1 To 10
            ' Mono zeichnet den Text eines Labels mit Rahmen nicht: der aktive Slave ist fett
            Slaves(i - 1).Font = New Font(Font, If(i = s, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        Next
        txtBeschreibung.Text = Mach3SlaveDescription(s)
        cmbAchse(0).SelectedIndex = ChannelAssignmentX(s)
        cmbAchse(1).SelectedIndex = ChannelAssignmentY(s)
        cmbAchse(2).SelectedIndex = ChannelAssignmentZ(s)
        cmbAchse(3).SelectedIndex = ChannelAssignment4(s)
        cmbSensor.SelectedIndex = SensorAssignment(s)
        txtAbweichung.Text = Mach3MaxDeviation(s).ToString(Globalization.CultureInfo.InvariantCulture)
        For i As Integer = 0 To 3
            chkWarnung(i).Checked = Mach3WarningEnabled(i + 1, s)
        Next
        txtWarnzeit.Text = Mach3WarningTime(s).ToString(Globalization.CultureInfo.InvariantCulture)
    End Sub

    Private Sub lblSlave_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Ein geändertes Feld gehört noch zum bisherigen Slave
        Validate()
        Mach3ActiveSlave = CByte(CType(sender, Label).Tag)
        Titel()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        SetUndoValues()
        myServer.CloseConnection()
        If TCPModbusEnabled Then myServer.OpenConnection()
        Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Verwerfen = True
        Close()
    End Sub

    ''' <summary>Each per-slave setting followed by its Temp twin.</summary>
    Private Function Einstellungen() As Array()
        Return {ChannelAssignmentX, ChannelAssignmentXTemp, ChannelAssignmentY, ChannelAssignmentYTemp, ChannelAssignmentZ, ChannelAssignmentZTemp,
                ChannelAssignment4, ChannelAssignment4Temp, SensorAssignment, SensorAssignmentTemp, Mach3MaxDeviation, Mach3MaxDeviationTemp,
                Mach3WarningEnabled, Mach3WarningEnabledTemp, Mach3WarningTime, Mach3WarningTimeTemp, Mach3SlaveDescription, Mach3SlaveDescriptionTemp}
    End Function

    ''' <summary>Keeps the current settings in the Temp twins, which Abbrechen goes back to.</summary>
    Private Sub SetUndoValues()
        TCPModbusEnabledTemp = TCPModbusEnabled
        Mach3PCTemp = Mach3PC
        Mach3ActiveSlaveTemp = Mach3ActiveSlave
        Uebernehmen(True, Einstellungen())
    End Sub

    Private Sub UndoChanges()
        TCPModbusEnabled = TCPModbusEnabledTemp
        Mach3PC = Mach3PCTemp
        Mach3ActiveSlave = Mach3ActiveSlaveTemp
        Uebernehmen(False, Einstellungen())
    End Sub

    Private Sub tmrAnzeige_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnzeige.Tick
        UpdateDeviation()
        If RefreshfrmMach3 Then
            RefreshfrmMach3 = False
            lstClients.Items.Clear()
            For Each c As ClientProperties In ListOfConnectedClients
                lstClients.Items.Add(c.MyEndpoint)
            Next
        End If
    End Sub

End Class
