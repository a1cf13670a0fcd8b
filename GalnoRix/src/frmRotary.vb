''' <summary>
''' Rotary axis settings of channel RotaryKonfKanal: rotary on/off (RotaryEnabled), degrees
''' minutes seconds (RotaryDMSEnabled), the angle restarting at 360° (RotaryResetEnabled), the steps
''' per turn (RotaryResolution, an entry of the list strfrmRotary(20..43) or the user defined
''' RotaryUserResolution) and the multiplier RotaryFaktor. Abbrechen sets them back (FormAufbau).
''' </summary>
Public Class frmRotary
    Inherits Form

    Private WithEvents cmbKanal As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private WithEvents chkEnable As New CheckBox With {.AutoSize = True}
    Private WithEvents chkDMS As New CheckBox With {.AutoSize = True}
    Private WithEvents chkReset As New CheckBox With {.AutoSize = True}
    Private WithEvents cmbResolution As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private WithEvents txtUserResolution As New TextBox
    Private WithEvents txtFaktor As New TextBox
    Private Beschriftung(3) As Label
    Private Laden As Boolean
    Private Const AnzahlListe As Integer = 24

    Public Sub New()
        Dim p As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        For i As Integer = 0 To 3
            Beschriftung(i) = New Label With {.AutoSize = True}
        Next
        p.Controls.AddRange(New Control() {Beschriftung(0), cmbKanal, chkEnable, chkDMS, chkReset, New Label, Beschriftung(1), cmbResolution, Beschriftung(2), txtUserResolution, Beschriftung(3), txtFaktor})
        Controls.Add(p)
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
    End Sub

    Private Sub frmRotary_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Laden = True
        Beschriftung(0).Text = strfrmRotary(2)
        Beschriftung(1).Text = strfrmRotary(9)
        Beschriftung(2).Text = strfrmRotary(50)
        Beschriftung(3).Text = strfrmRotary(15)
        chkEnable.Text = strfrmRotary(14)
        chkDMS.Text = strfrmRotary(16)
        chkReset.Text = strfrmProzessor(34) & " " & strfrmRotary(28) & "°"
        For k As Integer = 1 To 6
            cmbKanal.Items.Add(strfrmRotary(2 + k))
        Next
        For i As Integer = 0 To AnzahlListe - 1
            cmbResolution.Items.Add(strfrmRotary(20 + i))
        Next
        cmbResolution.Items.Add(strfrmRotary(50))
        Zwilling(Me, RotaryEnabled, RotaryEnabledTemp)
        Zwilling(Me, RotaryDMSEnabled, RotaryDMSEnabledTemp)
        Zwilling(Me, RotaryResetEnabled, RotaryResetEnabledTemp)
        Zwilling(Me, RotaryResolution, RotaryResolutionTemp)
        Zwilling(Me, RotaryUserResolution, RotaryUserResolutionTemp)
        Zwilling(Me, RotaryFaktor, RotaryFaktorTemp)
        OkAbbrechen(Me, strfrmRotary(11), strfrmRotary(12), AddressOf Zuruecksetzen)
        IsfrmRotaryLoaded = True
        FormUpdate()
    End Sub

    Private Sub frmRotary_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmRotaryLoaded = False
    End Sub

    ''' <summary>Shows the settings of RotaryKonfKanal.</summary>
    Public Sub FormUpdate()
        If Not IsfrmRotaryLoaded Then Exit Sub
        Dim k As Integer = RotaryKonfKanal
        Laden = True
        Text = strfrmRotary(1) & k
        cmbKanal.SelectedIndex = k - 1
        chkEnable.Checked = RotaryEnabled(k)
        chkDMS.Checked = RotaryDMSEnabled(k)
        chkReset.Checked = RotaryResetEnabled(k)
        cmbResolution.SelectedIndex = Math.Min(Math.Max(RotaryResolution(k), 0), AnzahlListe)
        txtUserResolution.Text = RotaryUserResolution(k).ToString(Globalization.CultureInfo.InvariantCulture)
        txtFaktor.Text = RotaryFaktor(k).ToString(Globalization.CultureInfo.InvariantCulture)
        Laden = False
    End Sub

    ''' <summary>
    ''' RotaryResolutionValue(Index) = 360 / steps per turn, the degrees of one count of a channel
    ''' reading in hundredths (TypAFormatdeg and the adapter decoders multiply by it). value is the
    ''' list entry; the entry after the list is the user defined RotaryUserResolution.
    ''' </summary>
    Public Sub SetRotaryResolutionValue(ByVal value As Integer, ByVal Index As Byte)
        Dim Schritte As Double = If(value < AnzahlListe, Val(strfrmRotary(20 + Math.Max(value, 0))), RotaryUserResolution(Index))
        If Schritte > 0 Then RotaryResolutionValue(Index) = 360 / Schritte
        FormUpdate()
    End Sub

    ''' <summary>After Abbrechen: the degrees a count of every channel from its restored steps per turn.</summary>
    Private Sub Zuruecksetzen()
        For i As Byte = 1 To 6
            SetRotaryResolutionValue(RotaryResolution(i), i)
        Next
    End Sub

    Private Sub cmbKanal_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbKanal.SelectedIndexChanged
        If Laden Then Exit Sub
        RotaryKonfKanal = CByte(cmbKanal.SelectedIndex + 1)
        FormUpdate()
    End Sub

    Private Sub Einstellung_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles chkEnable.CheckedChanged, chkDMS.CheckedChanged, chkReset.CheckedChanged, cmbResolution.SelectedIndexChanged, txtUserResolution.Validated, txtFaktor.Validated
        If Laden Then Exit Sub
        Dim k As Byte = RotaryKonfKanal
        RotaryEnabled(k) = chkEnable.Checked
        RotaryDMSEnabled(k) = chkDMS.Checked
        RotaryResetEnabled(k) = chkReset.Checked
        RotaryUserResolution(k) = ValIP(txtUserResolution.Text)
        RotaryFaktor(k) = ValIP(txtFaktor.Text)
        RotaryResolution(k) = cmbResolution.SelectedIndex
        SetRotaryResolutionValue(RotaryResolution(k), k)
    End Sub

End Class
