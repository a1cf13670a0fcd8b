''' <summary>
''' TCP/IP client of the WiFi link: the server address WifiClientIP and port WifiClientPort, the
''' auto connect options, and the connection state in txtInfo.
''' </summary>
Public Class frmWifiTCPClient
    Inherits Form

    Friend txtInfo As New TextBox With {.ReadOnly = True, .Width = 200}
    Private WithEvents txtIP As New TextBox With {.Width = 200}
    Private WithEvents txtPort As New TextBox With {.Width = 80}
    Private WithEvents chkAutoConnect As New CheckBox With {.AutoSize = True}
    Private WithEvents chkReAutoConnect As New CheckBox With {.AutoSize = True}
    Private WithEvents cmdConnect As New Button With {.AutoSize = True}
    Private WithEvents cmdDisconnect As New Button With {.AutoSize = True}
    Private Beschriftung(2) As Label

    Public Sub New()
        Dim p As New TableLayoutPanel With {.ColumnCount = 2, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        For i As Integer = 0 To 2
            Beschriftung(i) = New Label With {.AutoSize = True}
        Next
        p.Controls.AddRange(New Control() {Beschriftung(0), txtIP, Beschriftung(1), txtPort, chkAutoConnect, chkReAutoConnect, Beschriftung(2), txtInfo, cmdConnect, cmdDisconnect})
        Controls.Add(p)
        Size = New Size(380, 220)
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
        txtIP.Text = WifiClientIP
        txtPort.Text = WifiClientPort.ToString
        chkAutoConnect.Checked = WifiClientAutoConnect
        chkReAutoConnect.Checked = WifiClientReAutoConnect
        If WifiTCPClientConnected Then txtInfo.Text = strfrmWifiTCPClient(35)
    End Sub

    Private Sub Einstellung_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles txtIP.Validated, txtPort.Validated, chkAutoConnect.CheckedChanged, chkReAutoConnect.CheckedChanged
        WifiClientIP = txtIP.Text
        WifiClientPort = CInt(Val(txtPort.Text))
        WifiClientAutoConnect = chkAutoConnect.Checked
        WifiClientReAutoConnect = chkReAutoConnect.Checked
    End Sub

    ''' <summary>Connects myClient to WifiClientIP:WifiClientPort; its events report the result.</summary>
    Public Sub MyWifiClientConnect()
        myClient.IP = WifiClientIP
        myClient.Port = CUShort(WifiClientPort)
        myClient.OpenConnection()
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConnect.Click
        MyWifiClientConnect()
    End Sub

    Private Sub cmdDisconnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDisconnect.Click
        myClient.CloseConnection()
        txtInfo.Text = ""
    End Sub

End Class
