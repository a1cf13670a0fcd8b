''' <summary>
''' I/O ports. Inputs: per channel a bullet that lights while its capture button is pressed, its
''' label, and the zero on capture option (clbAutoZero, the checklist twin of the
''' mnuZeroOnCaptureK1..6 menu items). Outputs: per port a relay switch (IOSwitchState, sent by the
''' poll pass when IOOutputRefresh is set; a push button when IOSwitchSpring is set), a bullet for
''' the output as it is sent, its label, the switch type and the inversion. A port under event
''' control (IOOutputManual False) follows its rules in frmIOOutputControl, opened from here. A
''' double click on a label changes it.
''' </summary>
Public Class frmIO
    Inherits Form

    Friend WithEvents clbAutoZero As New CheckedListBox With {.CheckOnClick = True, .Dock = DockStyle.Fill}
    Friend WithEvents cmdOutputControl As New Button With {.AutoSize = True}
    Private Eingang(6), Ausgang(6), Kanalname(6), EingangText(6), AusgangText(6) As Label
    Private Schalter(6), Invertieren(6) As CheckBox
    Private Schaltertyp(6) As ComboBox
    Private lblEingaenge, lblReferenz, lblAusgaenge, lblSchaltertyp, lblInvertieren As New Label With {.AutoSize = True}
    Private Hinweis As New ToolTip

    Public Sub New()
        Dim p As New TableLayoutPanel With {.ColumnCount = 5, .Dock = DockStyle.Fill, .Padding = New Padding(8), .AutoSize = True}
        Dim Zeile As Integer = 0
        Dim Reihe = Sub(Spalten As Control())
                        For i As Integer = 0 To Spalten.Length - 1
                            If Spalten(i) IsNot Nothing Then p.Controls.Add(Spalten(i), i, Zeile)
                        Next
                        If Spalten.Length = 1 Then p.SetColumnSpan(Spalten(0), 5)
                        Zeile += 1
                    End Sub
        Reihe({lblEingaenge})
        For k As Integer = 1 To 6
            Kanalname(k) = New Label With {.AutoSize = True}
            Eingang(k) = New Label With {.Text = "●", .AutoSize = True, .ForeColor = Color.Gray}
            EingangText(k) = New Label With {.AutoSize = True, .Tag = k}
            AddHandler EingangText(k).DoubleClick, AddressOf Beschriftung_DoubleClick
            Reihe({Kanalname(k), Eingang(k), EingangText(k)})
        Next
        Reihe({lblReferenz})
        Reihe({clbAutoZero})
        Reihe({lblAusgaenge})
        Reihe({Nothing, Nothing, Nothing, lblSchaltertyp, lblInvertieren})
        For k As Integer = 1 To 6
            Schalter(k) = New CheckBox With {.Appearance = Appearance.Button, .AutoSize = True, .Tag = k}
            AddHandler Schalter(k).Click, AddressOf Schalter_Click
            AddHandler Schalter(k).CheckedChanged, AddressOf Schalter_CheckedChanged
            AddHandler Schalter(k).MouseUp, AddressOf Schalter_MouseUp
            Ausgang(k) = New Label With {.Text = "●", .AutoSize = True, .ForeColor = Color.Gray}
            AusgangText(k) = New Label With {.AutoSize = True, .Tag = -k}
            AddHandler AusgangText(k).DoubleClick, AddressOf Beschriftung_DoubleClick
            Schaltertyp(k) = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Tag = k}
            AddHandler Schaltertyp(k).SelectedIndexChanged, AddressOf Schaltertyp_SelectedIndexChanged
            Invertieren(k) = New CheckBox With {.AutoSize = True, .Tag = k}
            AddHandler Invertieren(k).CheckedChanged, AddressOf Invertieren_CheckedChanged
            Reihe({Schalter(k), Ausgang(k), AusgangText(k), Schaltertyp(k), Invertieren(k)})
        Next
        Reihe({cmdOutputControl})
        clbAutoZero.Items.AddRange(New Object() {"", "", "", "", "", ""})
        Controls.Add(p)
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
    End Sub

    Private Sub frmIO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmIO(1)
        lblEingaenge.Text = strfrmIO(30)
        lblReferenz.Text = MDIMain.mnuReferenz.Text.Replace("&", "")
        lblAusgaenge.Text = strfrmIO(5)
        lblSchaltertyp.Text = strfrmIO(6)
        lblInvertieren.Text = strfrmIO(10)
        cmdOutputControl.Text = strfrmIO(27)
        For k As Integer = 1 To 6
            Kanalname(k).Text = strfrmIO(40 + k)
            EingangText(k).Text = If(strIOInputDescription(k) = "", "...", strIOInputDescription(k))
            AusgangText(k).Text = If(strIOOutputDescription(k) = "", "...", strIOOutputDescription(k))
            Hinweis.SetToolTip(EingangText(k), strfrmIO(4))
            Hinweis.SetToolTip(AusgangText(k), strfrmIO(4))
            Schalter(k).Checked = IOSwitchState(k)
            Schaltertyp(k).Items.AddRange(New Object() {strfrmIO(7), strfrmIO(8)})
            Schaltertyp(k).SelectedIndex = If(IOSwitchSpring(k), 1, 0)
            Invertieren(k).Checked = IOInvertOutput(k)
            clbAutoZero.Items(k - 1) = strfrmIO(40 + k)
            clbAutoZero.SetItemChecked(k - 1, blnZeroOnCapture(k))
        Next
        IsfrmIOLoaded = True
        SetOutputStates()
    End Sub

    Private Sub frmIO_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmIOLoaded = False
    End Sub

    ''' <summary>Lights the capture bullet of channel Kanal while its capture button is pressed.</summary>
    Public Sub SetIOCaptureBullets(ByVal Kanal As Byte, ByVal State As Boolean)
        Eingang(Kanal).ForeColor = If(State, Color.Green, Color.Gray)
    End Sub

    ''' <summary>Shows the output lines as the poll pass sends them (Zero1Command..Zero6Command).</summary>
    Public Sub SetOutputStates()
        Dim Befehl() As Integer = {0, Zero1Command, Zero2Command, Zero3Command, Zero4Command, Zero5Command, Zero6Command}
        For k As Integer = 1 To 6
            Ausgang(k).ForeColor = If(Befehl(k) = 1, Color.Green, Color.Red)
        Next
    End Sub

    Private Sub Schalter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim k As Integer = CInt(CType(sender, CheckBox).Tag)
        IOSwitchState(k) = CType(sender, CheckBox).Checked
        IOOutputRefresh(k) = True
    End Sub

    ''' <summary>A port under event control is switched by its rules, not by hand.</summary>
    Private Sub Schalter_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim k As Integer = CInt(CType(sender, CheckBox).Tag)
        If IOOutputManual(k) Then Exit Sub
        CType(sender, CheckBox).Checked = False
        MsgBox(strfrmIO(50) & k & strfrmIO(51), MsgBoxStyle.Information)
    End Sub

    Private Sub Schalter_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim k As Integer = CInt(CType(sender, CheckBox).Tag)
        If IOSwitchSpring(k) Then CType(sender, CheckBox).Checked = False
    End Sub

    Private Sub Schaltertyp_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim k As Integer = CInt(CType(sender, ComboBox).Tag)
        IOSwitchSpring(k) = (CType(sender, ComboBox).SelectedIndex = 1)
        Schalter(k).Text = strfrmIO(If(IOSwitchSpring(k), 20, 10) + k)
    End Sub

    Private Sub Invertieren_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim k As Integer = CInt(CType(sender, CheckBox).Tag)
        IOInvertOutput(k) = CType(sender, CheckBox).Checked
        IOOutputRefresh(k) = True
    End Sub

    ''' <summary>Tag k is the label of input k, -k that of output k.</summary>
    Private Sub Beschriftung_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim k As Integer = CInt(CType(sender, Label).Tag)
        Dim Texte() As String = If(k > 0, strIOInputDescription, strIOOutputDescription)
        Dim s As String = InputBox(strfrmIO(2), strfrmIO(3), Texte(Math.Abs(k)))
        If s = "" Then Exit Sub
        Texte(Math.Abs(k)) = s
        CType(sender, Label).Text = s
    End Sub

    ''' <summary>Opens the event control of the outputs, as an MDI child like this program's other windows.</summary>
    Private Sub cmdOutputControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOutputControl.Click
        frmIOOutputControl.MdiParent = MDIMain          ' vor dem Fenster gesetzt: Mono macht ein geladenes Fenster nicht mehr zum MDI-Kind
        frmIOOutputControl.Show()
        frmIOOutputControl.Activate()
    End Sub

    ''' <summary>Keeps the zero on capture menu items and blnZeroOnCapture in step with the list.</summary>
    Private Sub clbAutoZero_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles clbAutoZero.ItemCheck
        If blnZeroOnCapture(e.Index + 1) <> (e.NewValue = CheckState.Checked) Then
            CallByName(MDIMain, "mnuZeroOnCaptureK" & (e.Index + 1) & "_Click", CallType.Method, Nothing, EventArgs.Empty)
        End If
    End Sub

End Class
