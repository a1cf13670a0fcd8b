''' <summary>
''' TCP/IP client of the WiFi link: the server address WifiClientIP and port WifiClientPort, the
''' auto connect options, and the connection state in txtInfo. Save, OK and Connect take the
''' address and port only when they are valid.
''' </summary>
Public Class frmWifiTCPClient
    Inherits Form

    ''' <summary>
    ''' Read-only display of the connection state; only the timer tick and Disconnect write it.
    ''' </summary>
    Friend txtInfo As New TextBox With {.ReadOnly = True, .Width = 200}
    Private WithEvents txtIP As New TextBox With {.Width = 200}
    Private WithEvents txtPort As New TextBox With {.Width = 80}
    Private WithEvents chkAutoConnect As New CheckBox With {.AutoSize = True}
    Private WithEvents chkReAutoConnect As New CheckBox With {.AutoSize = True}
    Private WithEvents cmdConnect As New Button With {.AutoSize = True}
    Private WithEvents cmdDisconnect As New Button With {.AutoSize = True}
    Private WithEvents cmdSave As New Button With {.AutoSize = True}
    Private WithEvents cmdOK As New Button With {.AutoSize = True}
    ''' <summary>
    ''' Polls the connection state every 500 ms while the form is open.
    ''' </summary>
    Private WithEvents tmrStatus As New Timer With {.Interval = 500}
    ''' <summary>
    ''' Three labels at indices 0 to 2, for the address, the port and the state.
    ''' </summary>
    Private Beschriftung(2) As Label

    Public Sub New()
        Dim p As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        For i As Integer = 0 To 2
            Beschriftung(i) = New Label With {.AutoSize = True}
        Next
        ' With two columns the controls fill rows in pairs: label and address, label and port, the
        ' two checkboxes, label and state, Connect and Disconnect, Save and OK.
        p.Controls.AddRange(New Control() {Beschriftung(0), txtIP, Beschriftung(1), txtPort, chkAutoConnect, chkReAutoConnect, Beschriftung(2), txtInfo, cmdConnect, cmdDisconnect, cmdSave, cmdOK})
        Controls.Add(p)
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
    End Sub

    Private Sub frmWifiTCPClient_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmWifiTCPClient(1)
        Beschriftung(0).Text = strfrmWifiTCPClient(5)
        Beschriftung(1).Text = strfrmWifiTCPClient(10)
        Beschriftung(2).Text = strfrmWifiTCPClient(30)
        chkAutoConnect.Text = strfrmWifiTCPClient(15)
        chkReAutoConnect.Text = strfrmWifiTCPClient(16)
        cmdConnect.Text = strfrmWifiTCPClient(45)
        cmdDisconnect.Text = strfrmWifiTCPClient(40)
        cmdSave.Text = strfrmWifiTCPClient(25)
        cmdOK.Text = strfrmWifiTCPClient(50)
        txtIP.Text = WifiClientIP
        txtPort.Text = WifiClientPort.ToString
        chkAutoConnect.Checked = WifiClientAutoConnect
        chkReAutoConnect.Checked = WifiClientReAutoConnect
        ' Calling the tick directly shows the state at once instead of after the first 500 ms.
        tmrStatus_Tick(Nothing, Nothing)
        tmrStatus.Start()
    End Sub

    Private Sub frmWifiTCPClient_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing the timer stops further ticks from writing to the closed form.
        tmrStatus.Dispose()
    End Sub

    ''' <summary>The TCP status: the connection of myClient.</summary>
    Private Sub tmrStatus_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrStatus.Tick
        ' Shows strfrmWifiTCPClient(35) while connected and an empty box otherwise.
        txtInfo.Text = If(WifiTCPClientConnected, strfrmWifiTCPClient(35), "")
    End Sub

    Private Sub chkAutoConnect_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoConnect.CheckedChanged
        ' The option is stored as soon as the box changes, without Save or OK.
        WifiClientAutoConnect = chkAutoConnect.Checked
    End Sub

    Private Sub chkReAutoConnect_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkReAutoConnect.CheckedChanged
        WifiClientReAutoConnect = chkReAutoConnect.Checked
    End Sub

    ''' <summary>Stores address and port; a field that is not valid gets its message and the stored value back.</summary>
    Private Function Speichern() As Boolean
        ' The address is checked before the port, and the first invalid field ends the check. With
        ' a bad address and a bad port, only the address message appears, and the port text stays
        ' as typed.
        If Not frmWiFiSettings.IsValidAddress(txtIP.Text) Then
            MsgBox(strfrmWifi(510), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtIP.Text = WifiClientIP
            Return False
        End If
        If Not frmWiFiSettings.IsValidPort(txtPort.Text) Then
            MsgBox(strfrmWifi(540), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtPort.Text = WifiClientPort.ToString
            Return False
        End If
        ' Both settings are written only after both checks pass, so a bad port also leaves the
        ' stored address unchanged.
        WifiClientIP = txtIP.Text
        WifiClientPort = CInt(txtPort.Text)
        Return True
    End Function

    ''' <summary>Connects myClient to WifiClientIP:WifiClientPort; its events report the result.</summary>
    Public Sub MyWifiClientConnect()
        myClient.IP = WifiClientIP
        ' CUShort throws an OverflowException for a value outside 0 to 65535.
        myClient.Port = CUShort(WifiClientPort)
        myClient.OpenConnection()
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConnect.Click
        ' Connecting only after a successful save means the connection always uses the values just
        ' checked.
        If Speichern() Then MyWifiClientConnect()
    End Sub

    Private Sub cmdDisconnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDisconnect.Click
        myClient.CloseConnection()
        ' A disconnection asked for is not followed by "Auto Connect nach Trennung".
        Dim Ende As Date = Now.AddSeconds(2)
        ' Polls every 10 ms on the UI thread until the link reports disconnected or 2 seconds
        ' pass, whichever comes first; the form does not respond during this wait.
        Do While WifiTCPClientConnected And Now < Ende
            Threading.Thread.Sleep(10)
        Loop
        CloseWifiCheckingThread()
        ' Cleared at once; if the link is still up after the 2-second wait, the next tick shows it
        ' as connected again.
        txtInfo.Text = ""
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        Speichern()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' On invalid input the form stays open, with the bad field reset to its stored value.
        If Speichern() Then Close()
    End Sub

End Class
