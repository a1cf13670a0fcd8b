' Talks to a Wi-Fi module through the shared 64-byte WifiByte frame and a set of request flags,
' and shows the module's settings and state on this settings form. WifiSendReceive sends an AT
' command, either as one frame or through the buffered path in SendLong, waits, and then rebuilds
' the reply from up to four 60-byte frames in Receive. Flash pages are written and read the same
' way, using FlashIndex and request flags that are awaited through WifiWaitingLoop. A background
' ThreadTask polls the module's status while no request flag is pending. The refresh timer copies
' that shared state into the controls through FormUpdate, which does nothing until Load clears
' IsInitializing.
Imports System.Threading
Imports System.Drawing.Printing

Imports System.Runtime.InteropServices

Imports System.Management
Imports System.Net
Imports System.Net.Sockets
Imports System.Net.NetworkInformation


Partial Public Class frmWiFiSettings


    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters the Windows system-command message and drops the maximize command, so the window
    ''' can't be maximized from the title bar or system menu; every other message goes to the base
    ''' handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H112 Then
            ' The low four bits of WParam are masked off before the comparison, so every variant
            ' of the maximize command is caught.
            If (m.WParam.ToInt32 And &HFFF0) = &HF030 Then
                Return
            End If
        End If
        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Background polling loop started by Load. It holds LockedObject2 for as long as the form's
    ''' handle exists and writes its results into the shared Variable fields, which FormUpdate then
    ''' displays.
    ''' </summary>
    Private Sub ThreadTask()

        SyncLock LockedObject2
            Dim JobsAreOpen As Boolean

            ' The loop ends once the handle is destroyed, so the thread stops with the form even
            ' if the Abort in FormClosed is never reached.
            While Me.IsHandleCreated

                JobsAreOpen = False
                ' Any pending flash, buffer, init or result request pauses status polling, so the
                ' poll commands don't compete for the shared frame with a job in progress.
                If Variable.WifiWrite2FlashRequest Or _
                    Variable.WifiReadFlashRequest Or _
                    Variable.WifiSendBufferRequest Or _
                    Variable.WifiInitRequest Or _
                    Variable.WIResultRequest Then

                    JobsAreOpen = True
                End If

                If Not JobsAreOpen Then
                    ' InitWifi sets WifiSkipStatus for the length of a module init, so no status
                    ' commands are sent while it runs.
                    If Not WifiSkipStatus Then
                        Variable.WifiModuleReady = GetWifiModuleStatus()
                        Variable.WifiModuleMode = GetWifiModuleMode(False)
                        ' Connected stations are queried only in mode 2, the soft access point
                        ' mode; in other modes the last list is kept.
                        If Variable.WifiModuleMode = 2 Then Variable.WifiConnectedStations = GetWifiConnectedStations(100)

                        ' Status is polled about once every three seconds.
                        Thread.Sleep(3000)
                        Application.DoEvents()


                        ' Load sets this flag as its last step. The thread then waits WifiInitTime
                        ' seconds before raising WIResultRequest. For example, WifiInitTime 5
                        ' gives 5 × 10,000,000 ticks of 100 ns, which is 5 seconds.
                        If Variable.WifiResultUpdateRequest Then
                            Variable.WifiResultUpdateRequest = False

                            Dim StartTime As Long = Date.Now.Ticks
                            While Date.Now.Ticks < StartTime + (Variable.WifiInitTime * 10000000)
                                Thread.Sleep(100)
                                Application.DoEvents()
                            End While
                            Variable.WIResultRequest = True

                        End If
                    End If
                End If

            End While
        End SyncLock


    End Sub


    ''' <summary>
    ''' Stops the polling thread and clears the busy marker, so the next send starts from a clear
    ''' state.
    ''' </summary>
    Private Sub frmWiFiSettings_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If trd IsNot Nothing Then trd.Abort()          ' not started when Load ended early
        SendReceiveIsBusy = False
    End Sub

    ''' <summary>
    ''' Builds the form from the module and the shared settings. IsInitializing stays True until the
    ''' end, so the timer and the DoEvents calls inside the waits can't run FormUpdate on
    ''' half-filled controls.
    ''' </summary>
    Private Sub frmWiFiSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' FormUpdate (refresh timer, DoEvents in the waits below) and chkSSID leave the window alone while it loads.
        IsInitializing = True
        Me.MdiParent = MDIMain

        ButtonsEnabled(False)

        ' The polling thread starts before the module reads below are made; those reads serialize
        ' through LockedObject in WifiSendReceive.
        trd = New Thread(AddressOf Me.ThreadTask)
        trd.IsBackground = True
        trd.Start()
        ' Index 1 stands for DHCP on and index 0 for DHCP off. InsertStrings maps the DHCP-server
        ' combo the other way round.
        If Variable.WifiDHCP = True Then
            cmbDHCP.SelectedIndex = 1
        Else
            cmbDHCP.SelectedIndex = 0
        End If

        'prevent overwriting from XML settings.
        If Variable.WifiVariablesSetbyXML = False Then
            ' Element 0 is the IP, element 1 the gateway and element 2 the mask. False asks for
            ' the stored addresses; True asks for the current ones, which FormUpdate shows while
            ' DHCP is connected.
            Dim STAIPInfoString() As String
            STAIPInfoString = GetWifiSTAIPInfo(False)
            Variable.WifiIP = STAIPInfoString(0)
            Variable.WifiGateway = STAIPInfoString(1)
            Variable.WifiMask = STAIPInfoString(2)

            STAIPInfoString = GetWifiSTAIPInfo(True)
            Variable.WifiIP_CUR = STAIPInfoString(0)
            Variable.WifiGateway_CUR = STAIPInfoString(1)
            Variable.WifiMask_CUR = STAIPInfoString(2)
        End If

        InsertStrings()

        Variable.WifiModuleFirmwareVersion = GetWifiModuleFirmwareVersion()
        Variable.WifiModuleMode = GetWifiModuleMode(False)
        ' Mode 1 selects the station tab and mode 2 the access point tab. Mode 3, and any other
        ' value, leaves the tab and captions unchanged.
        Select Case Variable.WifiModuleMode
            Case 1 'sta
                tabWifiMode.SelectedTab = tabWifiMode.TabPages(0)
                lblCurrentMode.Text = tabWifiMode.TabPages(0).Text
                lblCurrentModeAP.Text = tabWifiMode.TabPages(0).Text

                Me.Text = "Wifi Settings - " & tabWifiMode.TabPages(0).Text
            Case 2 'soft ap
                tabWifiMode.SelectedTab = tabWifiMode.TabPages(1)
                lblCurrentMode.Text = tabWifiMode.TabPages(1).Text
                lblCurrentModeAP.Text = tabWifiMode.TabPages(1).Text

                Me.Text = "Wifi Settings - " & tabWifiMode.TabPages(1).Text
            Case 3 'neutral

        End Select
        If Variable.WifiModuleMode = 1 Or Variable.WifiModuleMode = 2 Then
            lblCurrentMode.Text = tabWifiMode.SelectedTab.Text
            lblCurrentModeAP.Text = tabWifiMode.TabPages(1).Text
        End If

        txtInfo.Text = Variable.WifiModuleFirmwareVersion
        txtInfoAP.Text = Variable.WifiModuleFirmwareVersion

        If Variable.WifiVariablesSetbyXML = False Then
            ReadWifiModuleInfo()
            ReadWifiFlashInfo(False)

        End If

        ' WifiInitTime is 1-based. For example, a value of 3 selects index 2, while 0 or a value
        ' past the item count leaves the selection as it is.
        If Variable.WifiInitTime > 0 And Variable.WifiInitTime < cmbInitTime.Items.Count + 1 Then
            cmbInitTime.SelectedIndex = Variable.WifiInitTime - 1
        End If

        ' Pumps messages for 500 ms (500 × 10,000 ticks) before the result-update request is
        ' handed to ThreadTask.
        Dim StartTime As Long = Date.Now.Ticks
        While Date.Now.Ticks < StartTime + (500 * 10000)
            Thread.Sleep(100)
            Application.DoEvents()
        End While
        Variable.WifiResultUpdateRequest = True
        IsInitializing = False

    End Sub

    ''' <summary>
    ''' Fills the captions from strfrmWifi, whose indices go up in steps of 5, and fills the fields
    ''' from the shared Variable settings. Because the Catch is empty, a failure at any assignment
    ''' silently skips all the assignments after it.
    ''' </summary>
    Sub InsertStrings()
        Dim ret As Boolean = True
        Try

            Me.Text = strfrmWifi(1)
            tabWifiMode.TabPages(0).Text = strfrmWifi(5)
            tabWifiMode.TabPages(1).Text = strfrmWifi(10)

            lblDHCP.Text = strfrmWifi(15)
            cmbDHCP.Items(0) = strfrmWifi(20)
            cmbDHCP.Items(1) = strfrmWifi(25)
            lblIP.Text = strfrmWifi(30)
            lblGateway.Text = strfrmWifi(35)
            lblMask.Text = strfrmWifi(40)
            lblPort.Text = strfrmWifi(45)
            lblMAC.Text = strfrmWifi(50)
            lblSSID.Text = strfrmWifi(55)
            lblPassword.Text = strfrmWifi(60)
            lblAPMAC.Text = strfrmWifi(65)
            lblConnectingTime.Text = strfrmWifi(70)

            cmdStationSet.Text = strfrmWifi(75)
            cmdGetfromModule.Text = strfrmWifi(80)
            cmdGetfromFlash.Text = strfrmWifi(85)

            fraModulFirmware.Text = strfrmWifi(90)
            lblWifiModuleStatus.Text = strfrmWifi(95)
            lblMode.Text = strfrmWifi(100)
            lblConnected.Text = strfrmWifi(105)
            lblTCPConnected.Text = strfrmWifi(110)
            fraAvailableWifiAP.Text = strfrmWifi(115)

            dgvAvailableAP.Columns(0).HeaderText = strfrmWifi(120)
            dgvAvailableAP.Columns(1).HeaderText = strfrmWifi(125)
            dgvAvailableAP.Columns(2).HeaderText = strfrmWifi(130)
            cmdInsertSSID.Text = strfrmWifi(135)
            cmdSearchNetworks.Text = strfrmWifi(140)


            ' Addresses are copied only when IsValidAddress accepts them, so an invalid stored
            ' value leaves the text box as it was.
            If IsValidAddress(Variable.WifiIP) Then txtIP.Text = (Variable.WifiIP)
            If IsValidAddress(Variable.WifiGateway) Then txtGateway.Text = (Variable.WifiGateway)
            If IsValidAddress(Variable.WifiMask) Then txtMask.Text = (Variable.WifiMask)

            txtPort.Text = (Variable.WifiPort.ToString)

            txtMAC.Text = (Variable.WifiModuleMAC)

            txtSSID.Text = (Variable.WifiSSID)
            txtAPMAC.Text = (Variable.WifiAPMAC)

            txtPswd.Text = Variable.WifiPswd

            If Variable.WifiInitTime > 0 And Variable.WifiInitTime < cmbInitTime.Items.Count + 1 Then
                cmbInitTime.SelectedIndex = Variable.WifiInitTime - 1
            End If

            lblIPAP.Text = strfrmWifi(145)
            lblMaskAP.Text = strfrmWifi(150)

            lblDHCPServer.Text = strfrmWifi(155)
            cmbDHCPServer.Items(0) = strfrmWifi(160)
            cmbDHCPServer.Items(1) = strfrmWifi(165)
            lblStartIP.Text = strfrmWifi(170)
            lblEndIP.Text = strfrmWifi(175)


            lblMACAP.Text = strfrmWifi(180)
            lblSSIDAP.Text = strfrmWifi(185)
            lblPasswordAP.Text = strfrmWifi(190)
            lblChannel.Text = strfrmWifi(195)
            lblPortAP.Text = strfrmWifi(200)

            cmdSetAP.Text = strfrmWifi(205)
            cmdGetFromModuleAP.Text = strfrmWifi(210)
            cmdGetFromFlashAP.Text = strfrmWifi(215)

            fraModuleFirmwareAP.Text = strfrmWifi(220)
            lblWifiModuleStatusAP.Text = strfrmWifi(225)
            lblModeAP.Text = strfrmWifi(230)
            lblConnectedAP.Text = strfrmWifi(235)
            lblTCPConnectedAP.Text = strfrmWifi(240)
            fraConnectedStations.Text = strfrmWifi(245)

            dgvConnectedStations.Columns(0).HeaderText = strfrmWifi(250)
            dgvConnectedStations.Columns(1).HeaderText = strfrmWifi(255)
            cmdShowConnectedStations.Text = strfrmWifi(260)
            fraStatus.Text = strfrmWifi(265)
            cmdInitModule.Text = strfrmWifi(270)

            txtIPAP.Text = (Variable.WifiIPAP)
            txtMaskAP.Text = (Variable.WifiMaskAP)

            ' True selects index 0, which is the opposite of the DHCP combo, where True selects
            ' index 1.
            Select Case Variable.WifiDHCPServer
                Case False
                    cmbDHCPServer.SelectedIndex = 1
                Case True
                    cmbDHCPServer.SelectedIndex = 0
            End Select

            txtStartIP.Text = (Variable.WifiStartIP)
            txtEndIP.Text = (Variable.WifiEndIP)

            txtMACAP.Text = (Variable.WifiMACAP)
            chkSSID.Checked = Variable.WifiShowSSID
            txtSSIDAP.Text = (Variable.WifiSSIDAP)
            txtPswdAP.Text = (Variable.WifiPswdAP)

            ' Channels are 1-based. Channel 6, for example, selects index 5, and out-of-range
            ' values leave the selection alone.
            If Variable.WifiChannelAP > 0 And Variable.WifiChannelAP < cmbChannel.Items.Count + 1 Then
                cmbChannel.SelectedIndex = Variable.WifiChannelAP - 1
            End If

            txtPortAP.Text = (Variable.WifiPortAP.ToString)

            If Variable.WifiInitTime > 0 And Variable.WifiInitTime < cmbInitTime.Items.Count + 1 Then
                cmbInitTime.SelectedIndex = Variable.WifiInitTime - 1
            End If


        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Copies the shared module state into the images, captions and frames on each timer tick. It
    ''' returns at once while Load is still running.
    ''' </summary>
    Sub FormUpdate()
        Dim ret As Boolean = True

        If IsInitializing = True Then Exit Sub

        ' The form closes itself when Wi-Fi is disabled, but not while the system init flagged by
        ' InitialisierenSysBusy is running.
        If Variable.WifiEnabled = False Then
            If Variable.InitialisierenSysBusy = False Then
                Me.Close()
            End If
        End If

        Select Case Variable.WifiModuleReady
            Case False
                lblModuleReady.Image = WifiNotReadyBMP
                lblModuleReadyAP.Image = WifiNotReadyBMP
            Case True
                lblModuleReady.Image = WifiReadyBMP
                lblModuleReadyAP.Image = WifiReadyBMP
        End Select

        Select Case Variable.WifiModuleConnectedToAP
            Case False
                lblConnectionStatus.Image = WifiNotReadyBMP
            Case True
                lblConnectionStatus.Image = WifiReadyBMP
                ' While connected with DHCP, the current addresses read at load replace the stored
                ' ones in the station fields, again only when they are valid.
                If Variable.WifiDHCP = True Then
                    If IsValidAddress(Variable.WifiIP_CUR) Then txtIP.Text = (Variable.WifiIP_CUR)
                    If IsValidAddress(Variable.WifiGateway_CUR) Then txtGateway.Text = (Variable.WifiGateway_CUR)
                    If IsValidAddress(Variable.WifiMask_CUR) Then txtMask.Text = (Variable.WifiMask_CUR)
                End If

        End Select

        Select Case Variable.WifiModuleTCPConnected

            Case False
                lblTCPConnectedStatus.Image = WifiNotReadyBMP
            Case True
                lblTCPConnectedStatus.Image = WifiReadyBMP
        End Select

        ' The mode decides which list can be used: available networks in station mode, connected
        ' stations in access point mode. Mode 3 leaves both frames as they are.
        Select Case Variable.WifiModuleMode
            Case 1 'sta
                lblCurrentMode.Text = tabWifiMode.TabPages(0).Text
                lblCurrentModeAP.Text = tabWifiMode.TabPages(0).Text

                Me.Text = strfrmWifi(1) & " - " & tabWifiMode.TabPages(0).Text
                fraAvailableWifiAP.Enabled = True
                fraConnectedStations.Enabled = False
            Case 2 'soft ap
                lblCurrentMode.Text = tabWifiMode.TabPages(1).Text
                lblCurrentModeAP.Text = tabWifiMode.TabPages(1).Text

                Me.Text = strfrmWifi(1) & " - " & tabWifiMode.TabPages(1).Text
                fraAvailableWifiAP.Enabled = False
                fraConnectedStations.Enabled = True
            Case 3 'neutral

        End Select

        'Connected Clients
        If Variable.WifiConnectedStations IsNot Nothing Then
            ' Only the first entry is checked. A valid address there counts as at least one
            ' connected client.
            If IsValidAddress(Variable.WifiConnectedStations(0)) Then
                lblConnectionStatusAP.Image = WifiReadyBMP
            Else
                lblConnectionStatusAP.Image = WifiNotReadyBMP
            End If
        Else
            lblConnectionStatusAP.Image = WifiNotReadyBMP

        End If

        If Variable.WifiModuleTCPConnectedAP = True Then
            lblTCPConnectedStatusAP.Image = WifiReadyBMP
        Else
            lblTCPConnectedStatusAP.Image = WifiNotReadyBMP
        End If


        Try


        Catch
            Beep()
        End Try

    End Sub

    ''' <summary>
    ''' The refresh timer does nothing except pass each tick to FormUpdate.
    ''' </summary>
    Private Sub tmrRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        Dim ret As Boolean = True

        FormUpdate()

    End Sub

    ''' <summary>
    ''' For each IPv4 address of the host name, finds the adapter that owns it to get its mask and
    ''' gateway. Results are stored per address in slots 0 to 10, and IPv6 addresses are skipped.
    ''' </summary>
    Function GetNetworkPropertiesold() As NetworkInfo

        Dim netinfo As New NetworkInfo
        Dim Index As Integer
        Dim strHostNm As String
        Dim IPAdresstemp As String() = New String(10) {}  'Too small if has more than 11 cards. 2011-06-09
        Dim SubnetMask As String() = New String(10) {}  'Too small if has more than 11 cards. 2011-06-09
        Dim DefaultGateway As String() = New String(10) {}  'Too small if has more than 11 cards. 2011-06-09


        strHostNm = System.Net.Dns.GetHostName
        Dim strPrimaryDns, strSecondaryDns As String
        Dim AddressForEachCadr As IPAddress
        ' The host addresses come from DNS resolution of the local host name, not from the
        ' adapters, so the order of the slots follows that list.
        Dim arrIPAddr As IPAddress() = System.Net.Dns.GetHostEntry(strHostNm).AddressList

        'Loop through arrIPAddr as soon as each IPAdress identified which equal to my IpAdress
        For Each AddressForEachCadr In arrIPAddr
            If AddressForEachCadr.AddressFamily = AddressFamily.InterNetwork Then
                IPAdresstemp(Index) = AddressForEachCadr.ToString
                ' We need IPInterfaceProperties for particular Ip , Below line of code will give us IPInterfaceProperties Object
                For Each Adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    For Each UniCadrInfo As UnicastIPAddressInformation In Adapter.GetIPProperties.UnicastAddresses
                        If UniCadrInfo.Address.AddressFamily = AddressFamily.InterNetwork Then
                            If AddressForEachCadr.Equals(UniCadrInfo.Address) Then
                                SubnetMask(Index) = UniCadrInfo.IPv4Mask.ToString
                                Dim ip As IPInterfaceProperties
                                'Getdefault gateway
                                ip = Adapter.GetIPProperties()
                                ' If an adapter has several gateways, each one overwrites the
                                ' last, so the last one listed is kept.
                                For Each Gateway As GatewayIPAddressInformation In ip.GatewayAddresses
                                    DefaultGateway(Index) = Gateway.Address.ToString
                                Next
                                ' Getdns information
                                If ip.DnsAddresses.Count > 0 Then strPrimaryDns = ip.DnsAddresses(0).ToString()
                                If ip.DnsAddresses.Count > 1 Then strSecondaryDns = ip.DnsAddresses(1).ToString()
                            End If
                        End If
                    Next
                Next Adapter
                ' Index counts only IPv4 host addresses. For example, two IPv4 addresses and one
                ' IPv6 address give NumberOfIPAdresses = 2, with slots 0 and 1 filled.
                Index = Index + 1
            End If
        Next AddressForEachCadr

        netinfo.ComputerName = strHostNm
        netinfo.NumberOfIPAdresses = Index
        'Too small if has more than 11 cards. 2011-06-09
        ReDim netinfo.IPAdress(10)
        ReDim netinfo.SubnetMask(10)
        ReDim netinfo.DefaultGateway(10)
        Dim ind As Integer
        For ind = 0 To 10
            netinfo.IPAdress(ind) = IPAdresstemp(ind)
            netinfo.SubnetMask(ind) = SubnetMask(ind)
            netinfo.DefaultGateway(ind) = DefaultGateway(ind)
        Next
        Return netinfo

    End Function

    ''' <summary>
    ''' Works like GetNetworkPropertiesold, but takes the adapter list once, stores it in
    ''' netinfo.Adapters, and catches errors, so a failure returns whatever netinfo holds at that
    ''' point.
    ''' </summary>
    Function GetNetworkProperties() As NetworkInfo

        Dim netinfo As New NetworkInfo
        Dim Index As Integer

        Dim IPAdresstemp As String() = New String(10) {}  'Too small if has more than 11 cards. 2011-06-09
        Dim SubnetMask As String() = New String(10) {}  'Too small if has more than 11 cards. 2011-06-09
        Dim DefaultGateway As String() = New String(10) {}  'Too small if has more than 11 cards. 2011-06-09

        Try

            ' Retrieve adapters
            Dim Adapters() As NetworkInterface
            Dim d As Integer

            Dim strHostNm As String = System.Net.Dns.GetHostName
            ' Request the list of adapters for this machine
            Adapters = NetworkInterface.GetAllNetworkInterfaces()

            ' Return if no adapters were found
            If Adapters.Length < 1 Then
                ' With no adapters, the NetworkInfo is returned with its defaults: no name, no
                ' count and no arrays.
                Return netinfo
            End If

            Dim strPrimaryDns, strSecondaryDns As String
            Dim AddressForEachCadr As IPAddress
            Dim arrIPAddr As IPAddress() = System.Net.Dns.GetHostEntry(strHostNm).AddressList

            'Loop through arrIPAddr as soon as each IPAdress identified which equal to my IpAdress
            For Each AddressForEachCadr In arrIPAddr
                If AddressForEachCadr.AddressFamily = AddressFamily.InterNetwork Then
                    IPAdresstemp(Index) = AddressForEachCadr.ToString
                    ' We need IPInterfaceProperties for particular Ip , Below line of code will give us IPInterfaceProperties Object
                    For d = 0 To Adapters.Length - 1
                        For Each UniCadrInfo As UnicastIPAddressInformation In Adapters(d).GetIPProperties.UnicastAddresses
                            If UniCadrInfo.Address.AddressFamily = AddressFamily.InterNetwork Then
                                If AddressForEachCadr.Equals(UniCadrInfo.Address) Then
                                    Try
                                        SubnetMask(Index) = UniCadrInfo.IPv4Mask.ToString
                                    Catch ex As Exception
                                        SubnetMask(Index) = "0.0.0.0"
                                    End Try
                                    Dim ip As IPInterfaceProperties
                                    'Getdefault gateway
                                    ip = Adapters(d).GetIPProperties()
                                    For Each Gateway As GatewayIPAddressInformation In ip.GatewayAddresses
                                        DefaultGateway(Index) = Gateway.Address.ToString
                                    Next
                                    ' Getdns information
                                    If ip.DnsAddresses.Count > 0 Then strPrimaryDns = ip.DnsAddresses(0).ToString()
                                    If ip.DnsAddresses.Count > 1 Then strSecondaryDns = ip.DnsAddresses(1).ToString()
                                End If
                            End If
                        Next
                    Next d

                    Index = Index + 1
                End If
            Next AddressForEachCadr

            netinfo.ComputerName = strHostNm
            netinfo.NumberOfIPAdresses = Index
            'Too small if has more than 11 cards. 2011-06-09
            ReDim netinfo.IPAdress(10)
            ReDim netinfo.SubnetMask(10)
            ReDim netinfo.DefaultGateway(10)
            Dim ind As Integer
            For ind = 0 To 10
                netinfo.IPAdress(ind) = IPAdresstemp(ind)
                netinfo.SubnetMask(ind) = SubnetMask(ind)
                netinfo.DefaultGateway(ind) = DefaultGateway(ind)
            Next
            ' Adapters is set only on the successful path, after all eleven slots have been
            ' copied.
            netinfo.Adapters = Adapters

        Catch
        End Try

        Return netinfo

    End Function

    ''' <summary>
    ''' Lays out a long AT command in the module's buffer format. Byte 1 holds the text length plus
    ''' 2, the characters start at byte 2, and CR and LF follow them. For example, "AT+X" gives byte
    ''' 1 = 6, bytes 2 to 5 = the text, byte 6 = 13 and byte 7 = 10. True means WriteArray2Buffer
    ''' returned 1.
    ''' </summary>
    Private Function WriteString2Buffer(ByVal ATString As String) As Boolean

        Dim sendLength As Integer = ATString.Length
        Dim sendbuffer(sendLength + 3) As Byte
        ' Text past 238 characters is dropped, so byte 1 never exceeds 240.
        If sendLength > 238 Then
            sendLength = 238
        End If

        sendbuffer(1) = (sendLength + 2)

        For i = 2 To sendLength + 1
            sendbuffer(i) = Asc(Mid(ATString, i - 1, 1))
        Next

        sendbuffer(sendLength + 2) = 13
        sendbuffer(sendLength + 3) = 10

        If STEUERFUNKTION.WriteArray2Buffer(sendbuffer) = 1 Then

            Return True
        Else
            Return False
        End If


    End Function


    ''' <summary>
    ''' Commands longer than 54 characters are staged with WriteString2Buffer and started with
    ''' SendBuffer. Shorter ones go out as one frame through SendArray, or through Send115200Array
    ''' when TX115200 is set. The short path always reports True.
    ''' </summary>
    Private Function SendLong(ByVal ATString As String, Optional ByVal TX115200 As Boolean = False) As Boolean ' Long means can be more then 64 chars!

        If ATString.Length > 54 Then  'send long

            If WriteString2Buffer(ATString) = True Then
                SendBuffer(TX115200)
                Return True
            Else
                Return False
            End If

        Else

            If TX115200 Then
                Send115200Array(ATCommand2ByteArray(ATString))
            Else
                SendArray(ATCommand2ByteArray(ATString))
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' Sends one AT command, waits Pause_ms, then collects the reply through Receive. It returns a
    ''' single zero byte when the send fails or the reply is empty. LockedObject keeps calls from
    ''' the UI and from ThreadTask from overlapping on the shared frame.
    ''' </summary>
    Private Function WifiSendReceive(ByVal ATString As String, Optional ByVal Pause_ms As Integer = 500, Optional ByVal TX115200 As Boolean = False) As Byte()
        SyncLock LockedObject
            Dim marray(0) As Byte
            marray(0) = &H0
            If SendReceiveIsBusy = True Then
            End If

            SendReceiveIsBusy = True

            If SendLong(ATString, TX115200) Then

                Dim StartTime As Long = Date.Now.Ticks
                ' Pause_ms is converted to 100 ns ticks; the default of 500 gives 5,000,000 ticks.
                ' DoEvents keeps the UI responsive during the wait.
                While Date.Now.Ticks < StartTime + (Pause_ms * 10000)
                    Thread.Sleep(100)
                    Application.DoEvents()
                End While

                MyArray = Receive()

                ' An empty reply from Receive, such as one whose length byte is 0, is turned into
                ' the one-byte zero array, so callers never get a zero-length result.
                If MyArray.Length > 0 Then
                    DataReceived = True
                    SendReceiveIsBusy = False
                    Return MyArray
                Else
                    SendReceiveIsBusy = False
                    Return marray
                End If
            Else

                SendReceiveIsBusy = False
                Return marray
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' Queues up to 64 bytes for a flash write and waits up to 1000 on the request flag. Indexes
    ''' above 20 are forced to 20 unless they equal &amp;H3A. Array128Bytes adds &amp;H80 (except
    ''' for &amp;H3A) and WithoutCopy adds &amp;H40. For example, index 5 with both options gives
    ''' &amp;HC5.
    ''' </summary>
    Private Function Write2Flash(ByVal MyArray As Byte(), ByVal MyFlashIndex As Byte, Optional ByVal Array128Bytes As Boolean = False, Optional ByVal WithoutCopy As Boolean = False) As Boolean
        If MyFlashIndex > 20 Then If MyFlashIndex <> &H3A Then MyFlashIndex = 20
        FlashIndex = MyFlashIndex
        If Array128Bytes = True Then If MyFlashIndex <> &H3A Then FlashIndex = FlashIndex + &H80
        If WithoutCopy = True Then FlashIndex = FlashIndex + &H40

        ' Only the first 64 bytes are copied, because WifiByte holds one frame; any further bytes
        ' are ignored.
        For i As Integer = 0 To MyArray.Length - 1
            If i > 63 Then Exit For
            WifiByte(i) = MyArray(i)
        Next
        WifiWrite2FlashRequest = True

        Return WifiWaitingLoop(WifiWrite2FlashRequest, 1000)

    End Function

    ''' <summary>
    ''' Reads a 64-byte flash page in two requests. The request at the index yields 61 bytes from
    ''' WifiByte(3) on, and the request at index + 128 yields the last 3. A 128-byte read repeats
    ''' this for index + 1, filling 64 to 124 and then 125 to 127. Any timeout returns a single zero
    ''' byte.
    ''' </summary>
    Private Function ReadFlash(ByVal MyFlashIndex As Integer, Optional ByVal Read128Bytes As Boolean = False) As Byte()

        Dim ErrorArray(0) As Byte : ErrorArray(0) = &H0
        Dim MyFlashArray(63) As Byte

        ' For example, index 4 with Read128Bytes sends requests 4, 132, 5 and 133, in that order.
        If Read128Bytes Then ReDim MyFlashArray(127)
        For i As Integer = 0 To 63
            WifiByte(i) = 0
        Next
        ' The derived indexes go through CType to Byte, so MyFlashIndex + 128, or + 129 for a
        ' 128-byte read, has to fit in a Byte.
        FlashIndex = CType(MyFlashIndex, Byte)
        WifiReadFlashRequest = True

        If WifiWaitingLoop(WifiReadFlashRequest, 5000) Then
            ' Each reply carries its data from WifiByte(3) on, so a single request supplies at
            ' most 61 data bytes.
            For i As Integer = 0 To 60
                MyFlashArray(i) = WifiByte(i + 3)
            Next
            FlashIndex = CType(MyFlashIndex + 128, Byte)
            WifiReadFlashRequest = True
            If WifiWaitingLoop(WifiReadFlashRequest, 5000) Then
                For i As Integer = 0 To 2
                    MyFlashArray(i + 61) = WifiByte(i + 3)
                Next
                If Read128Bytes = False Then Return MyFlashArray
            Else
                Return ErrorArray
            End If
        Else
            Return ErrorArray
        End If

        ' This point is reached only on a 128-byte read; the 64-byte case has already returned.
        FlashIndex = CType(MyFlashIndex + 1, Byte)
        WifiReadFlashRequest = True
        If WifiWaitingLoop(WifiReadFlashRequest, 1000) Then
            For i As Integer = 0 To 60
                MyFlashArray(i + 64) = WifiByte(i + 3)
            Next
            FlashIndex = CType(MyFlashIndex + 1 + 128, Byte)
            WifiReadFlashRequest = True
            If WifiWaitingLoop(WifiReadFlashRequest, 1000) Then
                For i As Integer = 0 To 2
                    MyFlashArray(i + 125) = WifiByte(i + 3)
                Next
                Return MyFlashArray
            Else
                Return ErrorArray
            End If
        Else
            Return ErrorArray
        End If

    End Function

    ''' <summary>
    ''' Runs a module init. WifiSkipStatus keeps ThreadTask from polling while it waits up to 10000
    ''' on WifiInitRequest. It beeps whether the wait succeeds or fails, and then lets polling
    ''' resume.
    ''' </summary>
    Private Sub InitWifi()

        WifiSkipStatus = True
        WifiInitRequest = True
        If WifiWaitingLoop(WifiInitRequest, 10000) Then
            Beep()
        Else
            Beep()
        End If

        WifiSkipStatus = False
    End Sub

    ''' <summary>
    ''' Copies one frame of at most 64 bytes into WifiByte and raises the send flag without waiting.
    ''' The reply is picked up later by Receive. For example, 10 bytes give tx_len 9, and 80 bytes
    ''' are cut to indices 0 to 63.
    ''' </summary>
    Private Sub SendArray(ByVal array2send() As Byte)

        Dim tx_len As Integer
        If array2send.Length > 64 Then
            tx_len = 63
        Else
            tx_len = array2send.Length - 1
        End If

        For i As Integer = 0 To tx_len
            WifiByte(i) = array2send(i)
        Next

        WifiSendRequestFlag = True
    End Sub

    ''' <summary>
    ''' Same frame copy as SendArray, but it raises the 115200 send flag instead.
    ''' </summary>
    Private Sub Send115200Array(ByVal array2send() As Byte)

        Dim tx_len As Integer
        If array2send.Length > 64 Then
            tx_len = 63
        Else
            tx_len = array2send.Length - 1
        End If

        For i As Integer = 0 To tx_len
            WifiByte(i) = array2send(i)
        Next

        WifiSend115200RequestFlag = True
    End Sub


    ''' <summary>
    ''' Rebuilds a reply of up to 240 bytes from at most four frames. In each frame, bits 4 and 5 of
    ''' byte 63 give the chunk number (0 to 3), bytes 2 to 61 hold 60 data bytes for offset chunk ×
    ''' 60, and byte 62 holds the total length, which is saved in slot 250 + chunk.
    ''' </summary>
    Private Function Receive() As Byte()

        Dim i As Integer
        Dim j As Integer
        Dim resultArray(255) As Byte
        Dim UPDReceivedArray(0) As Byte
        Dim lenCount As Byte
        Dim maxLenCount As Byte

        For i = 0 To 3

            WifiReceiveRequestFlag = True
            ' A timeout on any frame returns the empty array, dropping any chunks already
            ' collected.
            If Not WifiWaitingLoop(WifiReceiveRequestFlag, 1000) Then Return UPDReceivedArray
            lenCount = (WifiByte(63) >> 4) And 3
            If maxLenCount < lenCount Then maxLenCount = lenCount
            Select Case lenCount

                Case 0
                    For j = 0 To 59
                        resultArray(j) = WifiByte(j + 2)
                    Next
                    resultArray(250) = WifiByte(62) 'length

                Case 1
                    For j = 0 To 59
                        resultArray(j + 60) = WifiByte(j + 2)
                    Next
                    resultArray(251) = WifiByte(62) 'length

                Case 2
                    For j = 0 To 59
                        resultArray(j + 120) = WifiByte(j + 2)
                    Next
                    resultArray(252) = WifiByte(62) 'length

                Case 3
                    For j = 0 To 59
                        resultArray(j + 180) = WifiByte(j + 2)
                    Next
                    resultArray(253) = WifiByte(62) 'length
            End Select

            ' Chunk 0 ends the collection, so a single-frame reply needs only one request, and the
            ' loop stops after four frames at most.
            If lenCount = 0 Then Exit For

        Next

        ' Every chunk seen, up to the highest chunk number, must report the same total length as
        ' chunk 0; if one differs, the empty array is returned.
        For i = 0 To maxLenCount
            If resultArray(250) <> resultArray(250 + i) Then

                Return UPDReceivedArray
            End If
        Next

        ' The total length trims the buffer. For example, 130 returns resultArray bytes 0 to 129,
        ' and 0 gives ReDim with an upper bound of -1, which is an empty array.
        ReDim UPDReceivedArray(resultArray(250) - 1)
        For i = 0 To CType(resultArray(250) - 1, Integer)
            UPDReceivedArray(i) = resultArray(i)
        Next
        Return UPDReceivedArray
    End Function

    ''' <summary>
    ''' Starts transmitting what WriteString2Buffer staged. Byte 2 carries WifiArrayLength, and byte
    ''' 3 is &amp;HAA for 115200 or 0 otherwise. The request flag is raised without waiting.
    ''' </summary>
    Private Sub SendBuffer(Optional ByVal TX115200 As Boolean = False)

        WifiByte(2) = CByte(WifiArrayLength)
        WifiByte(3) = 0
        If TX115200 Then WifiByte(3) = &HAA
        WifiSendBufferRequest = True

    End Sub
End Class
