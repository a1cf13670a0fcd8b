' Event handlers for the Wi-Fi settings form, covering the module's station side and its access
' point side. Each text field is checked when Enter is pressed, where bad text is reverted without
' a message, and again when it loses focus, where bad text gets a message and is reverted;
' accepted values go into the shared Wifi* fields. The set buttons call SetStation and
' SetAccessPoint with no arguments. The info buttons query the module through helper routines and
' write the result into txtInfo or txtInfoAP, calling ButtonsEnabled(False) before the query and
' ButtonsEnabled(True) once the text is built. A network scan fills dgvAvailableAP and
' WifiAvailableAP, and cmdInsertSSID_Click copies the chosen row into the station's SSID and
' access point MAC.
Option Explicit On
Option Strict On

Partial Public Class frmWiFiSettings
    Inherits System.Windows.Forms.Form

    ' Declarations

    '***   GUI / FORM EVENTS   ***

    Private Sub txtMACAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMACAP.LostFocus

        ' An address is accepted only if it passes IsValidMACAddress and its second character is
        ' an even hex digit. For an address written as pairs of hex digits, that character is the
        ' low nibble of the first byte, so the lowest bit, which marks a multicast address, must
        ' be clear.
        If IsValidMACAddress(txtMACAP.Text) Then
            Dim GoodMACAddress As String = "02468aceACE"
            ' For "13:22:33:44:55:66", front is "3", which is not in GoodMACAddress, so the
            ' address is refused.
            Dim front As String = Mid(txtMACAP.Text, 2, 1)
            Dim temp As String = txtMACAP.Text
            ' The Mid statement overwrites the second character of the copy, so the message shows
            ' "1X:22:33:44:55:66" and points the user at the digit that was refused.
            Mid(temp, 2, 1) = "X"
            If GoodMACAddress.Contains(front) = True Then
                WifiMACAP = txtMACAP.Text
            Else
                ' The box is put back to the last accepted address before the message box opens,
                ' so the form never shows the refused text while the message is up.
                txtMACAP.Text = WifiMACAP
                MsgBox(strfrmWifi(490) & temp & vbCrLf & strfrmWifi(495), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            End If
        Else
            ' Text that fails the format check is refused with a different message, and the
            ' even-digit test is not reached.
            MsgBox(strfrmWifi(550), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtMACAP.Text = WifiMACAP
        End If

    End Sub

    ''' <summary>
    ''' Code 13 is Enter. The SSID is stored as typed, with no check, so an empty box stores an
    ''' empty SSID.
    ''' </summary>
    Private Sub txtSSIDAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSSIDAP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            WifiSSIDAP = txtSSIDAP.Text
        End If
    End Sub

    Private Sub txtSSIDAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSSIDAP.LostFocus
        WifiSSIDAP = txtSSIDAP.Text
    End Sub

    ''' <summary>
    ''' Only Enter acts. A valid password is stored; other non-empty text is reverted to the stored
    ''' one; an empty box clears the stored password, so "no password" is always accepted.
    ''' </summary>
    Private Sub txtPswdAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPswdAP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidPswd(txtPswdAP.Text) Then
                WifiPswdAP = txtPswdAP.Text
            Else
                If txtPswdAP.Text <> "" Then
                    txtPswdAP.Text = WifiPswdAP
                Else
                    WifiPswdAP = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The same three cases as the KeyPress handler, but refused non-empty text also raises message
    ''' 500 before the revert.
    ''' </summary>
    Private Sub txtPswdAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPswdAP.LostFocus
        If IsValidPswd(txtPswdAP.Text) Then
            WifiPswdAP = txtPswdAP.Text
        Else
            If txtPswdAP.Text <> "" Then
                MsgBox(strfrmWifi(500), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                txtPswdAP.Text = WifiPswdAP
            Else
                WifiPswdAP = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' On Enter a valid port is stored as an Integer; otherwise the box is reset from WifiPortAP,
    ''' so it always shows the stored number.
    ''' </summary>
    Private Sub txtPortAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPortAP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidPort(txtPortAP.Text) Then
                ' CInt runs only after IsValidPort has accepted the text, so the conversion is
                ' never tried on rejected input.
                WifiPortAP = CInt(txtPortAP.Text)
            Else
                txtPortAP.Text = WifiPortAP.ToString
            End If
        End If
    End Sub

    Private Sub txtPortAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPortAP.LostFocus
        If IsValidPort(txtPortAP.Text) Then
            WifiPortAP = CInt(txtPortAP.Text)
        Else
            MsgBox(strfrmWifi(540), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtPortAP.Text = WifiPortAP.ToString
        End If
    End Sub

    ''' <summary>
    ''' While IsInitializing is set, the change comes from code filling the form, so the stored
    ''' setting is left as it is.
    ''' </summary>
    Private Sub chkSSID_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSSID.CheckedChanged
        If IsInitializing Then Exit Sub
        WifiShowSSID = chkSSID.Checked
    End Sub

    ''' <summary>
    ''' Entry 0 turns the DHCP server on and entry 1 turns it off, the reverse of cmbDHCP's order.
    ''' Any other index, such as -1 with no selection, leaves WifiDHCPServer unchanged.
    ''' </summary>
    Private Sub cmbDHCPServer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDHCPServer.SelectedIndexChanged
        Select Case cmbDHCPServer.SelectedIndex
            Case 0
                WifiDHCPServer = True
            Case 1
                WifiDHCPServer = False
        End Select
    End Sub

    ''' <summary>
    ''' Entries are channels counted from 1, so index 0 gives channel 1 and index 5 gives channel 6;
    ''' index -1 with no selection gives 0.
    ''' </summary>
    Private Sub cmbChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChannel.SelectedIndexChanged
        WifiChannelAP = CByte(cmbChannel.SelectedIndex + 1)
    End Sub

    Private Sub cmdSetAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetAP.Click
        SetAccessPoint()
    End Sub


    ''' <summary>
    ''' Reinitialises the module first, then wipes both info boxes, because their text came from the
    ''' module before the reset.
    ''' </summary>
    Private Sub cmdInitModule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInitModule.Click

        ' Reinitialize the module
        InitWifi()

        ' Clean Screen
        txtInfo.Text = ""
        txtInfoAP.Text = ""

        ' Turn off Init status
        cmdInitModule.BackColor = WifiInitColor
        cmdInitModule.UseVisualStyleBackColor = True
        ' Set last, after the screen has been cleared and the button colour restored.
        WifiResultUpdateRequest = True

    End Sub

    ''' <summary>
    ''' Builds the station's TCP client report in txtInfo from WifiMyClientsInfo, a two-dimensional
    ''' array with one row per client and seven columns. Column 1 is the IP address, columns 3 and 4
    ''' the port and channel, and column 5 goes into the closing line.
    ''' </summary>
    Private Sub cmdInfoTCPClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoTCPClient.Click

        Dim Buffer As String
        Dim temp() As String
        Dim i As Integer

        ' Initializes disables buttons and clears screen
        Buffer = ""
        ButtonsEnabled(False)
        txtInfo.Text = ""

        If WifiMyClientsInfo IsNot Nothing Then
            ' The client list is added only when row 0, column 0 holds text 355. The IP refresh
            ' below runs whenever the array exists.
            If WifiMyClientsInfo(0, 0) = strfrmWifi(355) Then   'Device is connected to an access point so 
                ' Text 390 is used for more than one client and text 395 for one or none.
                If WifiStationNumberOfClients > 1 Then
                    Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(390) & WifiMyClientsInfo(0, 0) & vbCrLf
                Else
                    Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(395) & WifiMyClientsInfo(0, 0) & vbCrLf
                End If

                ' Length counts every cell, so dividing by the seven columns gives the row count.
                ' With 2 clients Length is 14, and i runs from 0 to 1.
                For i = 0 To CInt((WifiMyClientsInfo.Length / 7) - 1)
                    Buffer = Buffer & strfrmWifi(400) & WifiMyClientsInfo(i, 1)   ' IP address
                    Buffer = Buffer & strfrmWifi(405) & WifiMyClientsInfo(i, 3) & ", " & WifiMyClientsInfo(i, 4) & vbCrLf     'Port number and first channel number for MCT (0 is used if not applicable)
                Next i
            End If
            ' GetWifiSTAIPInfo returns IP, gateway and mask in that order, and these refresh the
            ' *_CUR fields before the closing line reads WifiIP_CUR.
            temp = GetWifiSTAIPInfo(True)   ' Talks to module and updates TCPclient info to get the latest information. 
            WifiIP_CUR = temp(0)            'These are not used as the actual information in use but get refreshed regularly with the stale information in the module
            WifiGateway_CUR = temp(1)       'This is a special case for this panel
            WifiMask_CUR = temp(2)
            ' The closing line, built from the refreshed IP address and column 5 of row 0, is
            ' added only when row 0, column 0 is not empty.
            If WifiMyClientsInfo(0, 0) <> "" Then
                Buffer = Buffer & strfrmWifi(410) & WifiIP_CUR & ", " & WifiMyClientsInfo(0, 5)
            End If
        End If
        txtInfo.Text = Buffer
        ButtonsEnabled(True)    ' cmdInfoTCPClient and cmbHideCom enabled
    End Sub

    ''' <summary>
    ''' Builds the same report as cmdInfoTCPClient_Click. The closing line uses text 415 in place of
    ''' 410, and the status label is set to text 445 at the end.
    ''' </summary>
    Private Sub InfoTCPClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoTCPClient.Click

        Dim Buffer As String
        Dim temp() As String
        Dim i As Integer

        ' Initializes disables buttons and clears screen
        Buffer = ""
        ButtonsEnabled(False)
        txtInfo.Text = ""

        ' Get TCP Client info
        If WifiMyClientsInfo IsNot Nothing Then
            If WifiMyClientsInfo(0, 0) = strfrmWifi(355) Then   'Device is connected to an access point so 
                If WifiStationNumberOfClients > 1 Then
                    Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(390) & WifiMyClientsInfo(0, 0) & vbCrLf
                Else
                    Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(395) & WifiMyClientsInfo(0, 0) & vbCrLf
                End If

                For i = 0 To CInt((WifiMyClientsInfo.Length / 7) - 1)    'The size of WifiMyClientsInfo is 7 x the WifiStationNumberOfClients
                    Buffer = Buffer & strfrmWifi(400) & WifiMyClientsInfo(i, 1)   ' IP address
                    Buffer = Buffer & strfrmWifi(405) & WifiMyClientsInfo(i, 3) & ", " & WifiMyClientsInfo(i, 4) & vbCrLf     'Port number and first channel number for MCT (0 is used if not applicable)
                Next i
            End If
            temp = GetWifiSTAIPInfo(True)       ' Talks to module and updates TCPclient info to get the latest information. 
            WifiIP_CUR = temp(0)                'These are not used as the actual information in use but get refreshed regularly with the stale information in the module
            WifiGateway_CUR = temp(1)           'This is a special case for this panel
            WifiMask_CUR = temp(2)
            If WifiMyClientsInfo(0, 0) <> "" Then
                Buffer = Buffer & strfrmWifi(415) & WifiIP_CUR & ", " & WifiMyClientsInfo(0, 5)
            End If
        End If
        txtInfo.Text = Buffer
        ButtonsEnabled(True)    ' cmdInfoTCPClient and cmbHideCom enabled
        ' Resets the status label once the report is written.
        lblCurrentStatus.Text = strfrmWifi(445)
    End Sub

    ''' <summary>
    ''' The version read from the module is also kept in WifiModuleFirmwareVersion, the field that
    ''' cmdInfoFirmware_Click writes as well.
    ''' </summary>
    Private Sub cmdInfoFirmwareAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoFirmwareAP.Click
        WifiModuleFirmwareVersion = GetWifiModuleFirmwareVersion()
        txtInfoAP.Text = WifiModuleFirmwareVersion
    End Sub

    ''' <summary>
    ''' Lists the stations connected to the module's access point in txtInfoAP, one "first , second"
    ''' line per station.
    ''' </summary>
    Private Sub cmdInfoStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoStation.Click

        Dim Buffer As String
        Dim number As Integer
        Dim i As Integer

        ' Initializes disables buttons and clears screen
        ButtonsEnabled(False)
        txtInfo.Text = ""

        ' Get list of connected stations
        Try
            ' The result stays in WifiConnectedStations, which cmdInfoTCPClientAP_Click checks
            ' before it builds its report.
            WifiConnectedStations = GetWifiConnectedStations(100)

            ' Response length = 2 entries for each station, list all
            number = CInt(WifiConnectedStations.Length / 2)
            ' Each station takes two consecutive entries, so 4 entries give number 2, and the
            ' header uses text 420; a single station uses 425, and none uses 430.
            If number > 0 Then
                If number > 1 Then
                    Buffer = strfrmWifi(420) & vbCrLf
                Else
                    Buffer = strfrmWifi(425) & vbCrLf
                End If
                For i = 0 To number - 1
                    ' Station i is read from entries 2i and 2i+1, so station 1 comes from entries
                    ' 2 and 3.
                    Buffer &= WifiConnectedStations(2 * i) & " , " & WifiConnectedStations(2 * i + 1) & vbCrLf
                Next i
            Else
                Buffer = strfrmWifi(430) & vbCrLf
            End If
            txtInfoAP.Text = Buffer
            ButtonsEnabled(True) ' cmdInfoTCPClient and cmbHideCom enabled
        Catch
            ' Any exception from the query, or from reading the array it returned, shows the same
            ' text as an empty list, and the buttons are re-enabled.
            Buffer = strfrmWifi(430) & vbCrLf
            txtInfoAP.Text = Buffer
            ButtonsEnabled(True) ' cmdInfoTCPClient and cmbHideCom enabled
        End Try

    End Sub

    Private Sub cmdShowConnectedStations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowConnectedStations.Click
        GetWifiStations(False)
    End Sub

    ''' <summary>
    ''' Builds the access point's TCP client report in txtInfoAP, but only once a station list with
    ''' a first entry exists; otherwise the box stays empty and the buttons are re-enabled.
    ''' </summary>
    Private Sub cmdInfoTCPClientAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoTCPClientAP.Click

        Dim Buffer As String
        Dim i As Integer

        ' Initializes disables buttons and clears screen
        Buffer = ""
        ButtonsEnabled(False)
        txtInfoAP.Text = ""

        ' Check if there are any connected stations
        If WifiConnectedStations IsNot Nothing Then
            ' WifiConnectedStations can exist with its first slot unset, so both the array and
            ' slot 0 are checked.
            If WifiConnectedStations(0) Is Nothing Then
                ButtonsEnabled(True) ' cmdInfoTCPClient and cmbHideCom enabled
                Exit Sub
            End If
        Else
            ButtonsEnabled(True) ' cmdInfoTCPClient and cmbHideCom enabled
            Exit Sub
        End If


        ' Get TCP Client info
        If WifiMyClientsInfo IsNot Nothing Then
            ' The count wording uses texts 396 and 397 here, not the station-side 390 and 395.
            If WifiStationNumberOfClients > 1 Then
                Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(396) & vbCrLf
            Else
                Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(397) & vbCrLf
            End If
            For i = 0 To CInt((WifiMyClientsInfo.Length / 7) - 1)   'The size of WifiMyClientsInfo is 7 x the WifiStationNumberOfClients
                Buffer = Buffer & strfrmWifi(400) & WifiMyClientsInfo(i, 1)   ' IP address
                Buffer = Buffer & strfrmWifi(405) & WifiMyClientsInfo(i, 3) & ", " & WifiMyClientsInfo(i, 4) & vbCrLf     'Port number and first channel number for MCT (0 is used if not applicable)
            Next i
            ' The closing line reports the access point's own WifiIPAP and WifiPortAP. If row 0,
            ' column 0 is empty, the whole report, client lines included, is discarded.
            If WifiMyClientsInfo(0, 0) <> "" Then
                Buffer = Buffer & strfrmWifi(435) & WifiIPAP & ", " & WifiPortAP.ToString
            Else
                Buffer = ""
            End If
        End If
        txtInfoAP.Text = Buffer
        ButtonsEnabled(True) ' cmdInfoTCPClient and cmbHideCom enabled

    End Sub

    Private Sub cmdGetFromModuleAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetFromModuleAP.Click
        ReadWifiModuleInfoAP()
    End Sub

    Private Sub cmdGetFromFlashAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetFromFlashAP.Click
        ReadWifiFlashInfoAP(True)
    End Sub

    '***   STATION   ***

    Private Sub cmbDHCP_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDHCP.SelectedIndexChanged
        ' Entry 0 is the static address and entry 1 DHCP, the order in which Load selects them. Any
        ' other index leaves the stored value unchanged.
        Select Case cmbDHCP.SelectedIndex
            Case 0
                WifiDHCP = False
            Case 1
                WifiDHCP = True
        End Select
    End Sub

    Private Sub cmbInitTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInitTime.SelectedIndexChanged
        ' The entries are 1 s to 20 s, so index 2 gives 3 s.
        WifiInitTime = CByte(cmbInitTime.SelectedIndex + 1)
    End Sub

    ''' <summary>
    ''' Code 13 is Enter. The address is stored only if IsValidAddress accepts it, and otherwise the
    ''' box is reset to WifiIP without a message; the LostFocus handler below repeats the check with
    ''' a message.
    ''' </summary>
    Private Sub txtIP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidAddress(txtIP.Text) Then
                WifiIP = txtIP.Text
            Else
                txtIP.Text = WifiIP
            End If
        End If
    End Sub

    ''' <summary>
    ''' Losing focus applies the same check, and refused text gets message 510 before the box is
    ''' reset.
    ''' </summary>
    Private Sub txtIP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP.LostFocus
        If IsValidAddress(txtIP.Text) Then
            WifiIP = txtIP.Text
        Else
            MsgBox(strfrmWifi(510), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtIP.Text = WifiIP
        End If
    End Sub

    ''' <summary>
    ''' The gateway follows the same rule as the IP address, stored in WifiGateway.
    ''' </summary>
    Private Sub txtGateway_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGateway.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidAddress(txtGateway.Text) Then
                WifiGateway = txtGateway.Text
            Else
                txtGateway.Text = WifiGateway
            End If
        End If
    End Sub

    Private Sub txtGateway_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGateway.LostFocus
        If IsValidAddress(txtGateway.Text) Then
            WifiGateway = txtGateway.Text
        Else
            MsgBox(strfrmWifi(520), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtGateway.Text = WifiGateway
        End If
    End Sub

    ''' <summary>
    ''' The mask is checked with the same IsValidAddress test as the addresses, and a refused mask
    ''' is reverted from WifiMask.
    ''' </summary>
    Private Sub txtMask_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMask.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidAddress(txtMask.Text) Then
                WifiMask = txtMask.Text
            Else
                txtMask.Text = WifiMask
            End If
        End If
    End Sub

    Private Sub txtMask_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMask.LostFocus
        If IsValidAddress(txtMask.Text) Then
            WifiMask = txtMask.Text
        Else
            MsgBox(strfrmWifi(530), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtMask.Text = WifiMask
        End If
    End Sub

    ''' <summary>
    ''' On Enter a valid port is stored in WifiPort; otherwise the box shows the stored number
    ''' again.
    ''' </summary>
    Private Sub txtPort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPort.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidPort(txtPort.Text) Then
                WifiPort = CInt(txtPort.Text)
            Else
                txtPort.Text = WifiPort.ToString
            End If
        End If
    End Sub

    Private Sub txtPort_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPort.LostFocus
        If IsValidPort(txtPort.Text) Then
            WifiPort = CInt(txtPort.Text)
        Else
            ' The same message text as the access point port.
            MsgBox(strfrmWifi(540), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtPort.Text = WifiPort.ToString
        End If
    End Sub

    Private Sub txtMAC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMAC.KeyPress
        ' The same rule as txtMACAP_LostFocus; an address it refuses is reverted without a message.
        If Asc(e.KeyChar) = 13 Then
            If IsValidMACAddress(txtMAC.Text) AndAlso "02468aceACE".Contains(Mid(txtMAC.Text, 2, 1)) Then
                WifiModuleMAC = txtMAC.Text
            Else
                txtMAC.Text = WifiModuleMAC
            End If
        End If
    End Sub

    ''' <summary>
    ''' The same even-second-digit rule as txtMACAP_LostFocus, applied to the module's station
    ''' address in WifiModuleMAC.
    ''' </summary>
    Private Sub txtMAC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMAC.LostFocus
        If IsValidMACAddress(txtMAC.Text) Then
            Dim GoodMACAddress As String = "02468aceACE"
            Dim front As String = Mid(txtMAC.Text, 2, 1)
            Dim temp As String = txtMAC.Text
            Mid(temp, 2, 1) = "X"
            If GoodMACAddress.Contains(front) = True Then
                WifiModuleMAC = txtMAC.Text
            Else
                txtMAC.Text = WifiModuleMAC
                MsgBox(strfrmWifi(490) & temp & vbCrLf & strfrmWifi(495), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            End If
        Else
            MsgBox(strfrmWifi(550), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtMAC.Text = WifiModuleMAC
        End If
    End Sub

    ''' <summary>
    ''' Only the format is checked here, with no even-digit test. This field also receives the bssid
    ''' column of the scan grid through cmdInsertSSID_Click.
    ''' </summary>
    Private Sub txtAPMAC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAPMAC.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidMACAddress(txtAPMAC.Text) Then
                WifiAPMAC = txtAPMAC.Text
            Else
                txtAPMAC.Text = WifiAPMAC
            End If
        End If
    End Sub

    Private Sub txtAPMAC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAPMAC.LostFocus
        If IsValidMACAddress(txtAPMAC.Text) Then
            WifiAPMAC = txtAPMAC.Text
        Else
            MsgBox(strfrmWifi(550), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtAPMAC.Text = WifiAPMAC
        End If
    End Sub

    ''' <summary>
    ''' Any text is stored, an empty SSID included.
    ''' </summary>
    Private Sub txtSSID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSSID.KeyPress
        If Asc(e.KeyChar) = 13 Then
            WifiSSID = txtSSID.Text
        End If
    End Sub

    Private Sub txtSSID_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSSID.LostFocus
        WifiSSID = txtSSID.Text
    End Sub

    Private Sub txtPswd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPswd.KeyPress
        ' As txtPswdAP: an empty box stores no password, other invalid text is reverted.
        If Asc(e.KeyChar) = 13 Then
            If IsValidPswd(txtPswd.Text) Then
                WifiPswd = txtPswd.Text
            Else
                If txtPswd.Text <> "" Then
                    txtPswd.Text = WifiPswd
                Else
                    WifiPswd = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' As txtPswdAP_LostFocus: a valid password is stored, an empty box stores no password, and
    ''' other text gets message 500 and is reverted.
    ''' </summary>
    Private Sub txtPswd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPswd.LostFocus
        If IsValidPswd(txtPswd.Text) Then
            WifiPswd = txtPswd.Text
        Else
            If txtPswd.Text <> "" Then
                MsgBox(strfrmWifi(500), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                txtPswd.Text = WifiPswd
            Else
                WifiPswd = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes no arguments; the field handlers above have already put the station settings into the
    ''' shared fields.
    ''' </summary>
    Private Sub cmdStationSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStationSet.Click
        SetStation()
    End Sub

    Private Sub cmdGetfromModule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetfromModule.Click
        ReadWifiModuleInfo()
    End Sub

    Private Sub cmdGetfromFlash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetfromFlash.Click
        ReadWifiFlashInfo(True)
    End Sub

    ''' <summary>
    ''' The same query as cmdInfoFirmwareAP_Click, shown in the station's box.
    ''' </summary>
    Private Sub cmdInfoFirmware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoFirmware.Click
        WifiModuleFirmwareVersion = GetWifiModuleFirmwareVersion()
        txtInfo.Text = WifiModuleFirmwareVersion
    End Sub

    ''' <summary>
    ''' Reports the access point the station has joined in txtInfo, or text 360 when the module's
    ''' reply does not give at least two fields.
    ''' </summary>
    Private Sub cmdInfoAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoAP.Click

        Dim Buffer As String
        Dim Joined() As String
        Dim IPInfo() As String

        ' Initializes disables buttons and clears screen
        ButtonsEnabled(False)
        txtInfo.Text = ""
        ' The status label is set to text 485 before the module is queried.
        lblCurrentStatus.Text = strfrmWifi(485)

        ' The access point the station is connected to: ssid, bssid, channel, rssi
        Joined = ATFirst(ATReply("CWJAP_CUR"), "+CWJAP_CUR")
        ' At least two fields are needed, because the ssid and the bssid are both printed.
        If Joined.Length >= 2 Then
            ' IPInfo holds IP, gateway and mask at 0, 1 and 2, the same order used in
            ' cmdInfoTCPClient_Click.
            IPInfo = GetWifiSTAIPInfo(True)
            Buffer = strfrmWifi(345) & Joined(0) & " (" & Joined(1) & ")" & vbCrLf
            ' The password line shows the stored WifiPswd, not a value read from the module.
            Buffer &= strfrmWifi(370) & WifiPswd & vbCrLf
            Buffer &= strfrmWifi(375) & IPInfo(0) & vbCrLf
            Buffer &= strfrmWifi(380) & IPInfo(1) & vbCrLf
            Buffer &= strfrmWifi(385) & IPInfo(2)
        Else
            Buffer = strfrmWifi(360)
        End If
        txtInfo.Text = Buffer
        ButtonsEnabled(True) ' cmdInfoTCPClient and cmbHideCom enabled

    End Sub

    ''' <summary>
    ''' Scans for access points and refills both the grid and WifiAvailableAP from the same reply,
    ''' so grid row i matches entries 3i to 3i+2 of the array.
    ''' </summary>
    Private Sub cmdSearchNetworks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchNetworks.Click

        Dim Found As New List(Of String)
        Dim Ecn As Integer
        Dim Encryption As String

        ButtonsEnabled(False)
        lblCurrentStatus.Text = strfrmWifi(470)
        dgvAvailableAP.Rows.Clear()

        ' The module lists each access point in range as +CWLAP:(ecn,ssid,rssi,bssid,channel).
        ' WifiAvailableAP keeps three entries an access point: ssid, bssid and encryption.
        For Each v As String() In ATFind(ATLines(WifiSendReceive("AT+CWLAP", 3000)), "+CWLAP")
            ' Fields 0 to 3 are read, so a line with fewer than four fields is skipped, and it
            ' appears in neither the grid nor the array.
            If v.Length >= 4 Then
                ' The first field still carries the opening bracket; "(3" becomes "3", and Val
                ' gives 3.
                Ecn = CInt(Val(v(0).TrimStart("("c)))
                ' Encryption 0 to 4 are the texts 300 to 320 (open, WEP, WPA, WPA2, WPA/WPA2).
                If Ecn >= 0 And Ecn <= 4 Then Encryption = strfrmWifi(300 + 5 * Ecn) Else Encryption = v(0)
                ' With Ecn 3 the encryption text is entry 315. Two access points in range give six
                ' entries.
                Found.AddRange(New String() {v(1), v(3), Encryption})
                dgvAvailableAP.Rows.Add(v(1), v(3), Encryption)
            End If
        Next
        ' The old list is replaced only after the whole reply has been read.
        WifiAvailableAP = Found.ToArray

        ButtonsEnabled(True)
        lblCurrentStatus.Text = strfrmWifi(445)

    End Sub

    Private Sub cmdInsertSSID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsertSSID.Click
        ' The selected access point becomes the one the station joins.
        If dgvAvailableAP.CurrentRow Is Nothing Then Exit Sub
        ' Cells 0 and 1 hold the ssid and bssid put there by cmdSearchNetworks_Click.
        WifiSSID = CStr(dgvAvailableAP.CurrentRow.Cells(0).Value)
        WifiAPMAC = CStr(dgvAvailableAP.CurrentRow.Cells(1).Value)
        ' The boxes are updated here as well, because only the shared fields were set above and
        ' the boxes would otherwise still show the old values.
        txtSSID.Text = WifiSSID
        txtAPMAC.Text = WifiAPMAC
    End Sub

    Private Sub dgvAvailableAP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAvailableAP.KeyDown
        ' Enter takes the selected row instead of moving to the next one.
        If e.KeyCode = Keys.Enter Then
            ' Marking the key as handled stops the grid from treating Enter as its own row move.
            e.Handled = True
            cmdInsertSSID_Click(sender, e)
        End If
    End Sub

    '***   ACCESS POINT   ***

    Private Sub txtMACAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMACAP.KeyPress
        ' The same rule as txtMACAP_LostFocus; an address it refuses is reverted without a message.
        If Asc(e.KeyChar) = 13 Then
            If IsValidMACAddress(txtMACAP.Text) AndAlso "02468aceACE".Contains(Mid(txtMACAP.Text, 2, 1)) Then
                WifiMACAP = txtMACAP.Text
            Else
                txtMACAP.Text = WifiMACAP
            End If
        End If
    End Sub

    ''' <summary>
    ''' The access point's address is checked like the station's, but stored in WifiIPAP.
    ''' </summary>
    Private Sub txtIPAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIPAP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidAddress(txtIPAP.Text) Then
                WifiIPAP = txtIPAP.Text
            Else
                txtIPAP.Text = WifiIPAP
            End If
        End If
    End Sub

    Private Sub txtIPAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIPAP.LostFocus
        If IsValidAddress(txtIPAP.Text) Then
            WifiIPAP = txtIPAP.Text
        Else
            MsgBox(strfrmWifi(510), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtIPAP.Text = WifiIPAP
        End If
    End Sub

    Private Sub txtMaskAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMaskAP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidAddress(txtMaskAP.Text) Then
                WifiMaskAP = txtMaskAP.Text
            Else
                txtMaskAP.Text = WifiMaskAP
            End If
        End If
    End Sub

    Private Sub txtMaskAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaskAP.LostFocus
        If IsValidAddress(txtMaskAP.Text) Then
            WifiMaskAP = txtMaskAP.Text
        Else
            MsgBox(strfrmWifi(530), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtMaskAP.Text = WifiMaskAP
        End If
    End Sub

    Private Sub txtStartIP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartIP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidAddress(txtStartIP.Text) Then
                WifiStartIP = txtStartIP.Text
            Else
                txtStartIP.Text = WifiStartIP
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each end of the range is checked on its own with IsValidAddress, and a refused one reuses
    ''' message 510.
    ''' </summary>
    Private Sub txtStartIP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartIP.LostFocus
        If IsValidAddress(txtStartIP.Text) Then
            WifiStartIP = txtStartIP.Text
        Else
            MsgBox(strfrmWifi(510), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtStartIP.Text = WifiStartIP
        End If
    End Sub

    Private Sub txtEndIP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEndIP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidAddress(txtEndIP.Text) Then
                WifiEndIP = txtEndIP.Text
            Else
                txtEndIP.Text = WifiEndIP
            End If
        End If
    End Sub

    Private Sub txtEndIP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndIP.LostFocus
        If IsValidAddress(txtEndIP.Text) Then
            WifiEndIP = txtEndIP.Text
        Else
            MsgBox(strfrmWifi(510), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtEndIP.Text = WifiEndIP
        End If
    End Sub

    '***   COMMON FUNCTIONS AND SUBROUTINES   ***

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Nothing is written here; values reach the Wifi fields only through the handlers above.
        Me.Close()
    End Sub

End Class
