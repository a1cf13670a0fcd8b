''' <summary>
''' I/O ports: per channel the capture input (a bullet that lights while the capture button is
''' pressed), the output state, a switch for the output (IOSwitchState, sent by the poll pass when
''' IOOutputRefresh is set; a push button when IOSwitchSpring is set) and the zero on capture option
''' (clbAutoZero, the checklist twin of the mnuZeroOnCaptureK1..6 menu items).
''' </summary>
Public Class frmIO
    Inherits Form

    Friend WithEvents clbAutoZero As New CheckedListBox With {.CheckOnClick = True, .Dock = DockStyle.Fill}
    Private Eingang(6), Ausgang(6) As PictureBox
    Private Schalter(6) As CheckBox
    Private Kanalname(6) As Label
    Private lblEingaenge As New Label With {.AutoSize = True}
    Private lblAusgaenge As New Label With {.AutoSize = True}

    Public Sub New()
        Dim p As New TableLayoutPanel With {.ColumnCount = 4, .Dock = DockStyle.Fill, .Padding = New Padding(8), .AutoSize = True}
        p.Controls.Add(lblEingaenge)
        p.SetColumnSpan(lblEingaenge, 4)
        For k As Integer = 1 To 6
            Eingang(k) = New PictureBox With {.Size = New Size(16, 16), .Image = My.Resources.GrayBulett16x16x256}
            Ausgang(k) = New PictureBox With {.Size = New Size(16, 16), .Image = My.Resources.GrayBulett16x16x256}
            Kanalname(k) = New Label With {.AutoSize = True}
            Schalter(k) = New CheckBox With {.Appearance = Appearance.Button, .AutoSize = True, .Tag = k}
            AddHandler Schalter(k).CheckedChanged, AddressOf Schalter_CheckedChanged
            AddHandler Schalter(k).MouseUp, AddressOf Schalter_MouseUp
            p.Controls.AddRange(New Control() {Kanalname(k), Eingang(k), Ausgang(k), Schalter(k)})
        Next
        p.Controls.Add(lblAusgaenge)
        p.SetColumnSpan(lblAusgaenge, 4)
        p.Controls.Add(clbAutoZero)
        p.SetColumnSpan(clbAutoZero, 4)
        clbAutoZero.Items.AddRange(New Object() {"", "", "", "", "", ""})
        Controls.Add(p)
        Size = New Size(300, 420)
    End Sub

    Private Sub frmIO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmIO(1)
        lblEingaenge.Text = strfrmIO(30)
        lblAusgaenge.Text = strfrmIO(5)
        For k As Integer = 1 To 6
            Kanalname(k).Text = strfrmIO(40 + k)
            Schalter(k).Text = strfrmIO(10 + k)
            Schalter(k).Checked = IOSwitchState(k)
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
        Eingang(Kanal).Image = If(State, My.Resources.GreenBulett16x16x256, My.Resources.GrayBulett16x16x256)
    End Sub

    ''' <summary>Shows the output lines as the poll pass sends them (Zero1Command..Zero6Command).</summary>
    Public Sub SetOutputStates()
        Dim Befehl() As Integer = {0, Zero1Command, Zero2Command, Zero3Command, Zero4Command, Zero5Command, Zero6Command}
        For k As Integer = 1 To 6
            Ausgang(k).Image = If(Befehl(k) = 1, My.Resources.GreenBulett16x16x256, My.Resources.RedBulett16x16x256)
        Next
    End Sub

    Private Sub Schalter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim k As Integer = CInt(CType(sender, CheckBox).Tag)
        IOSwitchState(k) = CType(sender, CheckBox).Checked
        IOOutputRefresh(k) = True
    End Sub

    Private Sub Schalter_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim k As Integer = CInt(CType(sender, CheckBox).Tag)
        If IOSwitchSpring(k) Then CType(sender, CheckBox).Checked = False
    End Sub

    ''' <summary>Keeps the zero on capture menu items and blnZeroOnCapture in step with the list.</summary>
    Private Sub clbAutoZero_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles clbAutoZero.ItemCheck
        If blnZeroOnCapture(e.Index + 1) <> (e.NewValue = CheckState.Checked) Then
            CallByName(MDIMain, "mnuZeroOnCaptureK" & (e.Index + 1) & "_Click", CallType.Method, Nothing, EventArgs.Empty)
        End If
    End Sub

End Class
