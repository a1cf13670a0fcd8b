Imports System.Threading

''' <summary>
''' Talks to the WiFi module (ESP8266 AT command set) through the device: AT text goes out with
''' SendLong/WifiSendReceive (78/79/7C/7A/7B), replies come back as text lines. The init script the
''' device replays to the module on 7F lives in the device flash: slot k (k = 0..9) is the 128 bytes at
''' flash blocks 2k and 2k+1, one AT command each, ended by CR, LF, 0 or FF; an empty slot ends it.
''' A slot is written by staging the command in the send buffer (7A) and storing it with 7D (index + &amp;H80).
''' </summary>
Partial Public Class frmWiFiSettings
    Inherits System.Windows.Forms.Form

    Private Const FlashSlots As Integer = 10

    Public Sub New()
        InitializeComponent()
        LockedObject = New Object
        LockedObject2 = New Object
        WifiReadyBMP = My.Resources.OK16x16x256
        WifiNotReadyBMP = My.Resources.Cancel16x16x256
    End Sub

    ''' <summary>Disposes tmrRefresh with the window, so no FormUpdate runs on a closed one.</summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#Region "AT text"
    ''' <summary>[0, length incl. CR LF, text, CR, LF], the layout SendArray and the 79/7C request expect.</summary>
    Private Function ATCommand2ByteArray(ByVal ATString As String) As Byte()
        Dim b(ATString.Length + 3) As Byte
        b(1) = CByte(ATString.Length + 2)
        System.Text.Encoding.ASCII.GetBytes(ATString, 0, ATString.Length, b, 2)
        b(ATString.Length + 2) = 13
        b(ATString.Length + 3) = 10
        Return b
    End Function

    Private Function ATLines(ByVal Reply As Byte()) As String()
        Return System.Text.Encoding.ASCII.GetString(Reply).Replace(Chr(0), "").Split(New String() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Sends "AT+Cmd?" and returns the reply lines.</summary>
    Private Function ATReply(ByVal Cmd As String, Optional ByVal Pause_ms As Integer = 500) As String()
        Return ATLines(WifiSendReceive("AT+" & Cmd & "?", Pause_ms))
    End Function

    ''' <summary>Comma separated values, quotes removed; a backslash escapes the next character.</summary>
    Private Function ATSplit(ByVal s As String) As String()
        Dim Values As New List(Of String)
        Dim Value As String = ""
        Dim InQuotes As Boolean
        For i As Integer = 0 To s.Length - 1
            Select Case s(i)
                Case "\"c : If i < s.Length - 1 Then i += 1 : Value &= s(i)
                Case """"c : InQuotes = Not InQuotes
                Case ","c : If InQuotes Then Value &= "," Else Values.Add(Value) : Value = ""
                Case Else : Value &= s(i)
            End Select
        Next
        Values.Add(Value)
        Return Values.ToArray
    End Function

    ''' <summary>Values of every line "Key:values" or "Key=values".</summary>
    Private Function ATFind(ByVal Lines As String(), ByVal Key As String) As List(Of String())
        ATFind = New List(Of String())
        For Each l As String In Lines
            If l IsNot Nothing AndAlso l.Length > Key.Length AndAlso l.StartsWith(Key) AndAlso ":=".IndexOf(l(Key.Length)) >= 0 Then
                ATFind.Add(ATSplit(l.Substring(Key.Length + 1)))
            End If
        Next
    End Function

    ''' <summary>Values of the first matching line, or no values.</summary>
    Private Function ATFirst(ByVal Lines As String(), ByVal Key As String) As String()
        Dim Found As List(Of String()) = ATFind(Lines, Key)
        If Found.Count > 0 Then Return Found(0)
        Return New String() {}
    End Function

    Private Function ATQuote(ByVal s As String) As String
        Return """" & Replace(Replace(Replace(s, "\", "\\"), """", "\"""), ",", "\,") & """"
    End Function
#End Region

#Region "Module queries"
    Private Function WifiWaitingLoop(ByRef RequestFlag As Boolean, ByVal Timeout_ms As Integer) As Boolean
        ' The poll loop (STEUERFUNKTION.UsbPolling) clears the flag once the device has answered.
        Dim InTime As Long = Now.Ticks
        WaitingLoopIsBusy = True
        While RequestFlag
            Thread.Sleep(100)
            Application.DoEvents()
            If Now.Ticks > InTime + Timeout_ms * 10000L Then
                WaitingLoopIsBusy = False
                Return False
            End If
        End While
        WaitingLoopIsBusy = False
        Return True
    End Function

    ''' <summary>
    ''' Module answers and reports its TCP links: sets WifiModuleConnectedToAP, WifiMyClientsInfo
    ''' (status text, link ID, type, remote IP, remote port, local port, tetype), the client count
    ''' and the TCP connected flags.
    ''' </summary>
    Private Function GetWifiModuleStatus() As Boolean
        Dim Lines As String() = ATLines(WifiSendReceive("AT+CIPSTATUS"))
        If Array.IndexOf(Lines, "OK") < 0 Then Return False
        Dim Status As String() = ATFirst(Lines, "STATUS")
        Dim Links As List(Of String()) = ATFind(Lines, "+CIPSTATUS")
        Dim StatusText As String = strfrmWifi(360)
        If Status.Length > 0 Then
            If Status(0) = "2" Then StatusText = strfrmWifi(350)
            If Status(0) = "3" Then StatusText = strfrmWifi(355)
            WifiModuleConnectedToAP = Status(0) = "2" Or Status(0) = "3" Or Status(0) = "4"
        End If
        WifiStationNumberOfClients = Links.Count
        ReDim WifiMyClientsInfo(Math.Max(Links.Count, 1) - 1, 6)
        For i As Integer = 0 To WifiMyClientsInfo.GetUpperBound(0)
            WifiMyClientsInfo(i, 0) = StatusText
            If i < Links.Count Then
                For j As Integer = 0 To Math.Min(Links(i).Length, 6) - 1
                    WifiMyClientsInfo(i, j + 1) = Links(i)(j)
                Next
            End If
        Next
        WifiModuleTCPConnected = Links.Count > 0 And WifiModuleMode <> 2
        WifiModuleTCPConnectedAP = Links.Count > 0 And WifiModuleMode = 2
        Return True
    End Function

    ''' <summary>1 station, 2 soft AP, 3 both; 0 without answer. Current False reads the stored mode.</summary>
    Private Function GetWifiModuleMode(ByVal Current As Boolean) As Byte
        Dim Cmd As String = "CWMODE" & If(Current, "_CUR", "_DEF")
        Dim Mode As String() = ATFirst(ATReply(Cmd), "+" & Cmd)
        If Mode.Length > 0 Then Return CByte(Val(Mode(0)))
        Return 0
    End Function

    ''' <summary>IP, gateway and mask of the station: stored (False) or in use (True).</summary>
    Private Function GetWifiSTAIPInfo(ByVal Current As Boolean) As String()
        Dim Cmd As String = "CIPSTA" & If(Current, "_CUR", "_DEF")
        Dim Lines As String() = ATReply(Cmd)
        Dim Info(2) As String
        For i As Integer = 0 To 2
            Dim v As String() = ATFirst(Lines, "+" & Cmd & ":" & {"ip", "gateway", "netmask"}(i))
            Info(i) = If(v.Length > 0, v(0), "")
        Next
        ' The current information also refreshes the TCP client list.
        If Current Then WifiModuleReady = GetWifiModuleStatus()
        Return Info
    End Function

    ''' <summary>IP and MAC of each station connected to the soft AP, two entries a station; entry 0 is Nothing without stations.</summary>
    Private Function GetWifiConnectedStations(ByVal Pause_ms As Integer) As String()
        Dim Stations As New List(Of String)
        For Each l As String In ATLines(WifiSendReceive("AT+CWLIF", Pause_ms))
            Dim v As String() = ATSplit(l)
            If v.Length = 2 AndAlso IsValidAddress(v(0)) Then Stations.AddRange(v)
        Next
        If Stations.Count = 0 Then Stations.Add(Nothing)
        Return Stations.ToArray
    End Function

    Private Function GetWifiModuleFirmwareVersion() As String
        ButtonsEnabled(False)
        lblCurrentStatus.Text = strfrmWifi(480)
        Dim Version As New List(Of String)
        For Each l As String In ATLines(WifiSendReceive("AT+GMR", 1000))
            If l <> "AT+GMR" And l <> "OK" Then Version.Add(l)
        Next
        ButtonsEnabled(True)
        Return String.Join(vbCrLf, Version.ToArray)
    End Function

    Private Sub GetWifiStations(ByVal Silent As Boolean)
        If Not Silent Then
            ButtonsEnabled(False)
            lblCurrentStatus.Text = strfrmWifi(475)
        End If
        WifiConnectedStations = GetWifiConnectedStations(500)
        dgvConnectedStations.Rows.Clear()
        For i As Integer = 0 To WifiConnectedStations.Length \ 2 - 1
            dgvConnectedStations.Rows.Add(WifiConnectedStations(2 * i), WifiConnectedStations(2 * i + 1))
        Next
        If Not Silent Then ButtonsEnabled(True)
    End Sub

    Private Sub ReadWifiModuleInfo()
        ButtonsEnabled(False)
        lblCurrentStatus.Text = strfrmWifi(450)
        Dim v As String() = ATFirst(ATReply("CWJAP_CUR"), "+CWJAP_CUR")
        If v.Length >= 4 Then
            WifiSSID = v(0) : WifiAPMAC = v(1) : WifiSTAAPChannel = v(2) : WifiSTAAPRSSI = v(3)
        End If
        v = ATFirst(ATReply("CIPSTAMAC_CUR"), "+CIPSTAMAC_CUR")
        If v.Length > 0 Then WifiModuleMAC = v(0)
        v = ATFirst(ATReply("CWDHCP_CUR"), "+CWDHCP_CUR")
        If v.Length > 0 Then WifiDHCP = (CInt(Val(v(0))) And 2) <> 0
        v = GetWifiSTAIPInfo(True)
        If IsValidAddress(v(0)) Then
            WifiIP = v(0) : WifiGateway = v(1) : WifiMask = v(2)
        End If
        ShowReadSettings()
    End Sub

    Private Sub ReadWifiModuleInfoAP()
        ButtonsEnabled(False)
        lblCurrentStatus.Text = strfrmWifi(455)
        SetAPVariables(ATFirst(ATReply("CWSAP_CUR"), "+CWSAP_CUR"))
        Dim Lines As String() = ATReply("CIPAP_CUR")
        Dim v As String() = ATFirst(Lines, "+CIPAP_CUR:ip")
        If v.Length > 0 Then WifiIPAP = v(0)
        v = ATFirst(Lines, "+CIPAP_CUR:gateway")
        If v.Length > 0 Then WifiGatewayAP = v(0)
        v = ATFirst(Lines, "+CIPAP_CUR:netmask")
        If v.Length > 0 Then WifiMaskAP = v(0)
        v = ATFirst(ATReply("CIPAPMAC_CUR"), "+CIPAPMAC_CUR")
        If v.Length > 0 Then WifiMACAP = v(0)
        v = ATFirst(ATReply("CWDHCP_CUR"), "+CWDHCP_CUR")
        If v.Length > 0 Then WifiDHCPServer = (CInt(Val(v(0))) And 1) <> 0
        v = ATFirst(ATReply("CWDHCPS_CUR"), "+CWDHCPS_CUR")
        If v.Length >= 3 Then
            WifiStartIP = v(1) : WifiEndIP = v(2)
        End If
        ShowReadSettings()
    End Sub

    ''' <summary>ssid, password, channel, encryption, max. connections, ssid hidden (CWSAP).</summary>
    Private Sub SetAPVariables(ByVal v As String())
        If v.Length < 6 Then Exit Sub
        WifiSSIDAP = v(0) : WifiPswdAP = v(1) : WifiChannelAP = CByte(Val(v(2)))
        WifiEcnAP = v(3) : WifiMaxConnAP = v(4) : WifiShowSSID = v(5) = "0"
    End Sub

    Private Sub ShowReadSettings()
        cmbDHCP.SelectedIndex = If(WifiDHCP, 1, 0)
        InsertStrings()
        ButtonsEnabled(True)
        lblCurrentStatus.Text = strfrmWifi(445)
    End Sub
#End Region

#Region "Flash"
    ''' <summary>Reads the init script into ATStringInFlash; False when the device does not answer.</summary>
    Private Function ReadATStringsFromFlash() As Boolean
        Array.Clear(ATStringInFlash, 0, ATStringInFlash.Length)
        For k As Integer = 0 To FlashSlots - 1
            Dim Slot As Byte() = ReadFlash(2 * k, True)
            If Slot.Length < 128 Then Return False
            Dim n As Integer = Array.FindIndex(Slot, Function(b) b = 0 Or b = 10 Or b = 13 Or b = 255)
            ATStringInFlash(k) = System.Text.Encoding.ASCII.GetString(Slot, 0, If(n < 0, 128, n))
            If ATStringInFlash(k) = "" Then Exit For
        Next
        Return True
    End Function

    ''' <summary>Reads the init script; with ShowSettings the station settings in it go to the form.</summary>
    Private Sub ReadWifiFlashInfo(ByVal ShowSettings As Boolean)
        ButtonsEnabled(False)
        lblCurrentStatus.Text = strfrmWifi(460)
        If ReadATStringsFromFlash() And ShowSettings Then
            Dim v As String() = ATFirst(ATStringInFlash, "AT+CWJAP_CUR")
            If v.Length >= 2 Then
                WifiSSID = v(0) : WifiPswd = v(1)
            End If
            v = ATFirst(ATStringInFlash, "AT+CIPSTA_CUR")
            If v.Length >= 3 Then
                WifiIP = v(0) : WifiGateway = v(1) : WifiMask = v(2)
            End If
            v = ATFirst(ATStringInFlash, "AT+CWDHCP_CUR")
            If v.Length >= 2 AndAlso v(0) = "1" Then WifiDHCP = v(1) = "1"
            v = ATFirst(ATStringInFlash, "AT+CIPSTAMAC_CUR")
            If v.Length > 0 Then WifiModuleMAC = v(0)
            v = ATFirst(ATStringInFlash, "AT+CIPSERVER")
            If v.Length >= 2 Then WifiPort = CInt(Val(v(1)))
        End If
        ShowReadSettings()
    End Sub

    ''' <summary>Reads the init script; with ShowSettings the access point settings in it go to the form.</summary>
    Private Sub ReadWifiFlashInfoAP(ByVal ShowSettings As Boolean)
        ButtonsEnabled(False)
        lblCurrentStatus.Text = strfrmWifi(465)
        If ReadATStringsFromFlash() And ShowSettings Then
            SetAPVariables(ATFirst(ATStringInFlash, "AT+CWSAP_CUR"))
            Dim v As String() = ATFirst(ATStringInFlash, "AT+CIPAP_CUR")
            If v.Length >= 3 Then
                WifiIPAP = v(0) : WifiGatewayAP = v(1) : WifiMaskAP = v(2)
            End If
            v = ATFirst(ATStringInFlash, "AT+CIPAPMAC_CUR")
            If v.Length > 0 Then WifiMACAP = v(0)
            v = ATFirst(ATStringInFlash, "AT+CWDHCP_CUR")
            If v.Length >= 2 AndAlso v(0) = "0" Then WifiDHCPServer = v(1) = "1"
            v = ATFirst(ATStringInFlash, "AT+CWDHCPS_CUR")
            If v.Length >= 4 Then
                WifiStartIP = v(2) : WifiEndIP = v(3)
            End If
            v = ATFirst(ATStringInFlash, "AT+CIPSERVER")
            If v.Length >= 2 Then WifiPortAP = CInt(Val(v(1)))
        End If
        ShowReadSettings()
    End Sub

    ''' <summary>
    ''' Writes the access point settings of the form as the init script to the flash and
    ''' reinitialises the module with it.
    ''' </summary>
    Private Sub SetAccessPoint()
        For Each t As KeyValuePair(Of TextBox, Integer) In New Dictionary(Of TextBox, Integer) From {{txtIPAP, 510}, {txtMaskAP, 530}, {txtStartIP, 510}, {txtEndIP, 510}}
            If Not IsValidAddress(t.Key.Text) Then
                MsgBox(strfrmWifi(t.Value), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                t.Key.Focus()
                Exit Sub
            End If
        Next
        WifiIPAP = txtIPAP.Text : WifiMaskAP = txtMaskAP.Text : WifiStartIP = txtStartIP.Text : WifiEndIP = txtEndIP.Text

        ' Encryption 0 (open) without password, else the stored one (2..4) or WPA2_PSK.
        Dim Ecn As Integer = If(WifiPswdAP = "", 0, If(Val(WifiEcnAP) >= 2 And Val(WifiEcnAP) <= 4, CInt(Val(WifiEcnAP)), 3))
        Dim MaxConn As Integer = If(Val(WifiMaxConnAP) >= 1 And Val(WifiMaxConnAP) <= 4, CInt(Val(WifiMaxConnAP)), 4)
        Dim Script As New List(Of String) From {
            "AT+CWMODE_CUR=2",
            "AT+CWSAP_CUR=" & ATQuote(WifiSSIDAP) & "," & ATQuote(WifiPswdAP) & "," & WifiChannelAP & "," & Ecn & "," & MaxConn & "," & If(WifiShowSSID, 0, 1),
            "AT+CIPAPMAC_CUR=" & ATQuote(WifiMACAP),
            "AT+CIPAP_CUR=" & ATQuote(WifiIPAP) & "," & ATQuote(WifiIPAP) & "," & ATQuote(WifiMaskAP),
            "AT+CWDHCP_CUR=0," & If(WifiDHCPServer, 1, 0)}
        If WifiDHCPServer Then Script.Add("AT+CWDHCPS_CUR=1,2880," & ATQuote(WifiStartIP) & "," & ATQuote(WifiEndIP))
        Script.Add("AT+CIPMUX=1")
        Script.Add("AT+CIPSERVER=1," & WifiPortAP)
        WriteScript(Script)
    End Sub

    ''' <summary>
    ''' Writes the station settings of the form as the init script to the flash (the lines that
    ''' ReadWifiFlashInfo reads back) and reinitialises the module with it.
    ''' </summary>
    Private Sub SetStation()
        ' The addresses count only for a static address; with DHCP the access point gives them.
        For Each t As KeyValuePair(Of TextBox, Integer) In New Dictionary(Of TextBox, Integer) From {{txtIP, 510}, {txtGateway, 520}, {txtMask, 530}, {txtPort, 540}}
            If Not If(t.Key Is txtPort, IsValidPort(t.Key.Text), WifiDHCP OrElse IsValidAddress(t.Key.Text)) Then
                MsgBox(strfrmWifi(t.Value), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                t.Key.Focus()
                Exit Sub
            End If
        Next
        WifiPort = CInt(txtPort.Text)
        If Not WifiDHCP Then WifiIP = txtIP.Text : WifiGateway = txtGateway.Text : WifiMask = txtMask.Text

        Dim Script As New List(Of String) From {"AT+CWMODE_CUR=1", "AT+CWDHCP_CUR=1," & If(WifiDHCP, 1, 0)}
        If Not WifiDHCP Then Script.Add("AT+CIPSTA_CUR=" & ATQuote(WifiIP) & "," & ATQuote(WifiGateway) & "," & ATQuote(WifiMask))
        If IsValidMACAddress(WifiModuleMAC) Then Script.Add("AT+CIPSTAMAC_CUR=" & ATQuote(WifiModuleMAC))
        Script.Add("AT+CWJAP_CUR=" & ATQuote(WifiSSID) & "," & ATQuote(WifiPswd) & If(IsValidMACAddress(WifiAPMAC), "," & ATQuote(WifiAPMAC), ""))
        Script.Add("AT+CIPMUX=1")
        Script.Add("AT+CIPSERVER=1," & WifiPort)
        WriteScript(Script)
    End Sub

    ''' <summary>Writes the script to the flash slots, an empty slot after it, and reinitialises the module.</summary>
    Private Sub WriteScript(ByVal Script As List(Of String))
        Script.Add("")
        ButtonsEnabled(False)
        For k As Integer = 0 To Script.Count - 1
            If Not (WriteString2Buffer(Script(k)) AndAlso Write2Flash(New Byte() {}, CByte(2 * k), True)) Then
                ButtonsEnabled(True)
                lblCurrentStatus.Text = strfrmWifi(340) & Script(k)
                Exit Sub
            End If
        Next
        InitWifi()
        ButtonsEnabled(True)
        lblCurrentStatus.Text = strfrmWifi(335)
        WifiResultUpdateRequest = True
    End Sub
#End Region

#Region "Form"
    Private Sub ButtonsEnabled(ByVal Enabled As Boolean)
        For Each b As Button In New Button() {cmdStationSet, cmdGetfromModule, cmdGetfromFlash, cmdSearchNetworks, cmdInsertSSID,
                cmdInfoTCPClient, cmdInfoAP, cmdInfoFirmware, cmdSetAP, cmdGetFromModuleAP, cmdGetFromFlashAP,
                cmdShowConnectedStations, cmdInfoTCPClientAP, cmdInfoStation, cmdInfoFirmwareAP, cmdInitModule}
            b.Enabled = Enabled
        Next
        lblCurrentStatus.Text = strfrmWifi(If(Enabled, 440, 330))
    End Sub

    ''' <summary>W.X.Y.Z, each 0 to 255.</summary>
    Friend Shared Function IsValidAddress(ByVal Address As String) As Boolean
        If Address Is Nothing Then Return False
        Dim Parts As String() = Address.Split("."c)
        If Parts.Length <> 4 Then Return False
        For Each p As String In Parts
            If p = "" OrElse p.Length > 3 OrElse p Like "*[!0-9]*" OrElse CInt(p) > 255 Then Return False
        Next
        Return True
    End Function

    ''' <summary>xx:xx:xx:xx:xx:xx in hex digits.</summary>
    Private Function IsValidMACAddress(ByVal Address As String) As Boolean
        Const HexPair As String = "[0-9A-Fa-f][0-9A-Fa-f]"
        Return Address IsNot Nothing AndAlso Address Like HexPair & Replace(Space(5), " ", ":" & HexPair)
    End Function

    Friend Shared Function IsValidPort(ByVal Port As String) As Boolean
        Return Port IsNot Nothing AndAlso Port <> "" AndAlso Port.Length <= 5 AndAlso Not Port Like "*[!0-9]*" AndAlso CInt(Port) <= 65535
    End Function

    ''' <summary>8 to 63 printable ASCII characters.</summary>
    Private Function IsValidPswd(ByVal Password As String) As Boolean
        Return Password IsNot Nothing AndAlso Password.Length >= 8 AndAlso Password.Length <= 63 AndAlso Not Password Like "*[! -~]*"
    End Function
#End Region

End Class
