Option Explicit On
Option Strict On

Partial Public Class frmWiFiSettings
    Inherits System.Windows.Forms.Form

    ' Declarations

    '***   GUI / FORM EVENTS   ***

    Private Sub txtMACAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMACAP.LostFocus

        ' The second character must be an even hex digit. In the usual notation this is the low
        ' half of the first byte, so an even digit means that byte's lowest (group) bit is clear.
        ' For example "02:…" and "0A:…" pass, and "01:…" is rejected.
        If IsValidMACAddress(txtMACAP.Text) Then
            Dim GoodMACAddress As String = "02468aceACE"
            Dim front As String = Mid(txtMACAP.Text, 2, 1)
            Dim temp As String = txtMACAP.Text
            ' Only the copy gets the "X" marking the rejected position for the message; the text
            ' box keeps what the user typed until it is reverted just below.
            Mid(temp, 2, 1) = "X"
            If GoodMACAddress.Contains(front) = True Then
                WifiMACAP = txtMACAP.Text
            Else
                ' Reverting to the last accepted address comes before the message, so the box
                ' never keeps a rejected value.
                txtMACAP.Text = WifiMACAP
                MsgBox(strfrmWifi(490) & temp & vbCrLf & strfrmWifi(495), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            End If
        Else
            MsgBox(strfrmWifi(550), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
            txtMACAP.Text = WifiMACAP
        End If

    End Sub

    Private Sub txtSSIDAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSSIDAP.KeyPress
        ' Character 13 is Enter. It commits the name without leaving the box; LostFocus commits it
        ' again when focus moves.
        If Asc(e.KeyChar) = 13 Then
            WifiSSIDAP = txtSSIDAP.Text
        End If
    End Sub

    Private Sub txtSSIDAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSSIDAP.LostFocus
        WifiSSIDAP = txtSSIDAP.Text
    End Sub

    Private Sub txtPswdAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPswdAP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsValidPswd(txtPswdAP.Text) Then
                WifiPswdAP = txtPswdAP.Text
            Else
                ' Invalid non-empty text is reverted silently here, while LostFocus shows a
                ' message. An empty box is still stored as an empty password even though
                ' IsValidPswd rejected it.
                If txtPswdAP.Text <> "" Then
                    txtPswdAP.Text = WifiPswdAP
                Else
                    WifiPswdAP = ""
                End If
            End If
        End If
    End Sub

    Private Sub txtPswdAP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPswdAP.LostFocus
        If IsValidPswd(txtPswdAP.Text) Then
            WifiPswdAP = txtPswdAP.Text
        Else
            ' Same rule as the Enter path: an empty box clears the stored password, and any other
            ' invalid text reverts to the last stored value.
            If txtPswdAP.Text <> "" Then
                MsgBox(strfrmWifi(500), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                txtPswdAP.Text = WifiPswdAP
            Else
                WifiPswdAP = ""
            End If
        End If
    End Sub

    Private Sub txtPortAP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPortAP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' CInt is reached only after IsValidPort accepts the text, so the conversion runs only
            ' on text that passed validation.
            If IsValidPort(txtPortAP.Text) Then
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

    Private Sub chkSSID_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSSID.CheckedChanged
        ' While the form fills in the checkbox, the change must not be written back as if the user
        ' had made it.
        If IsInitializing Then Exit Sub
        WifiShowSSID = chkSSID.Checked
    End Sub

    Private Sub cmbDHCPServer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDHCPServer.SelectedIndexChanged
        ' Entry 0 turns address assignment on and entry 1 turns it off. Any other index, including
        ' -1 when nothing is selected, leaves the stored value unchanged.
        Select Case cmbDHCPServer.SelectedIndex
            Case 0
                WifiDHCPServer = True
            Case 1
                WifiDHCPServer = False
        End Select
    End Sub

    Private Sub cmbChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChannel.SelectedIndexChanged
        ' Channels are numbered from 1, so index 10 gives channel 11. A cleared selection (-1)
        ' gives 0.
        WifiChannelAP = CByte(cmbChannel.SelectedIndex + 1)
    End Sub

    Private Sub cmdSetAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetAP.Click
        SetAccessPoint()
    End Sub


    Private Sub cmdInitModule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInitModule.Click

        ' Reinitialize the module
        InitWifi()

        ' Clean Screen
        txtInfo.Text = ""
        txtInfoAP.Text = ""

        ' Turn off Init status
        cmdInitModule.BackColor = WifiInitColor
        ' This is set after BackColor so the button goes back to the normal themed look, dropping
        ' the init highlight.
        cmdInitModule.UseVisualStyleBackColor = True
        WifiResultUpdateRequest = True

    End Sub

    Private Sub cmdInfoTCPClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoTCPClient.Click

        Dim Buffer As String
        Dim temp() As String
        Dim i As Integer

        ' Initializes disables buttons and clears screen
        Buffer = ""
        ButtonsEnabled(False)
        txtInfo.Text = ""

        If WifiMyClientsInfo IsNot Nothing Then
            ' Client rows are listed only when the first row's column 0 matches this status text.
            ' The station IP lines below are added either way.
            If WifiMyClientsInfo(0, 0) = strfrmWifi(355) Then   'Device is connected to an access point so 
                If WifiStationNumberOfClients > 1 Then
                    Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(390) & WifiMyClientsInfo(0, 0) & vbCrLf
                Else
                    Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(395) & WifiMyClientsInfo(0, 0) & vbCrLf
                End If

                ' The array has 7 columns per client, so Length / 7 is the row count. For example,
                ' 3 clients give 21 elements and rows 0 to 2.
                For i = 0 To CInt((WifiMyClientsInfo.Length / 7) - 1)
                    Buffer = Buffer & strfrmWifi(400) & WifiMyClientsInfo(i, 1)   ' IP address
                    Buffer = Buffer & strfrmWifi(405) & WifiMyClientsInfo(i, 3) & ", " & WifiMyClientsInfo(i, 4) & vbCrLf     'Port number and first channel number for MCT (0 is used if not applicable)
                Next i
            End If
            ' Entries 0, 1 and 2 of the result are read as IP, gateway and mask, so the call must
            ' return at least three entries.
            temp = GetWifiSTAIPInfo(True)   ' Talks to module and updates TCPclient info to get the latest information. 
            WifiIP_CUR = temp(0)            'These are not used as the actual information in use but get refreshed regularly with the stale information in the module
            WifiGateway_CUR = temp(1)       'This is a special case for this panel
            WifiMask_CUR = temp(2)
            ' This line uses the refreshed IP from just above, not the value cached before the
            ' click.
            If WifiMyClientsInfo(0, 0) <> "" Then
                Buffer = Buffer & strfrmWifi(410) & WifiIP_CUR & ", " & WifiMyClientsInfo(0, 5)
            End If
        End If
        txtInfo.Text = Buffer
        ButtonsEnabled(True)    ' cmdInfoTCPClient and cmbHideCom enabled
    End Sub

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
        ' Unlike cmdInfoTCPClient_Click, this handler also updates the status label and uses text
        ' 415 instead of 410.
        lblCurrentStatus.Text = strfrmWifi(445)
    End Sub

    Private Sub cmdInfoFirmwareAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoFirmwareAP.Click
        ' The version is kept in the shared value as well as shown, so it stays available after
        ' this box is cleared.
        WifiModuleFirmwareVersion = GetWifiModuleFirmwareVersion()
        txtInfoAP.Text = WifiModuleFirmwareVersion
    End Sub

    Private Sub cmdInfoStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoStation.Click

        Dim Buffer As String
        Dim number As Integer
        Dim i As Integer

        ' Initializes disables buttons and clears screen
        ButtonsEnabled(False)
        txtInfo.Text = ""

        ' Get list of connected stations
        Try
            WifiConnectedStations = GetWifiConnectedStations(100)

            ' Response length = 2 entries for each station, list all
            number = CInt(WifiConnectedStations.Length / 2)
            If number > 0 Then
                If number > 1 Then
                    Buffer = strfrmWifi(420) & vbCrLf
                Else
                    Buffer = strfrmWifi(425) & vbCrLf
                End If
                For i = 0 To number - 1
                    ' Each station takes two consecutive entries. Station 1 (zero-based) uses
                    ' entries 2 and 3.
                    Buffer &= WifiConnectedStations(2 * i) & " , " & WifiConnectedStations(2 * i + 1) & vbCrLf
                Next i
            Else
                Buffer = strfrmWifi(430) & vbCrLf
            End If
            txtInfoAP.Text = Buffer
            ButtonsEnabled(True) ' cmdInfoTCPClient and cmbHideCom enabled
        Catch
            Buffer = strfrmWifi(430) & vbCrLf
            txtInfoAP.Text = Buffer
            ButtonsEnabled(True) ' cmdInfoTCPClient and cmbHideCom enabled
        End Try

    End Sub

    Private Sub cmdShowConnectedStations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowConnectedStations.Click
        GetWifiStations(False)
    End Sub

    Private Sub cmdInfoTCPClientAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfoTCPClientAP.Click

        Dim Buffer As String
        Dim i As Integer

        ' Initializes disables buttons and clears screen
        Buffer = ""
        ButtonsEnabled(False)
        txtInfoAP.Text = ""

        ' Check if there are any connected stations
        If WifiConnectedStations IsNot Nothing Then
            ' With no station list there is nothing to report. Buttons are re-enabled on both
            ' early exits because they were disabled above.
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
            If WifiStationNumberOfClients > 1 Then
                Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(396) & vbCrLf
            Else
                Buffer = Buffer & WifiStationNumberOfClients.ToString & strfrmWifi(397) & vbCrLf
            End If
            For i = 0 To CInt((WifiMyClientsInfo.Length / 7) - 1)   'The size of WifiMyClientsInfo is 7 x the WifiStationNumberOfClients
                Buffer = Buffer & strfrmWifi(400) & WifiMyClientsInfo(i, 1)   ' IP address
                Buffer = Buffer & strfrmWifi(405) & WifiMyClientsInfo(i, 3) & ", " & WifiMyClientsInfo(i, 4) & vbCrLf     'Port number and first channel number for MCT (0 is used if not applicable)
            Next i
            ' If the first row's column 0 is empty, everything built so far is dropped and the box
            ' stays empty.
            If WifiMyClientsInfo(0, 0) <> "" Then
                ' This shows the access point's own address and configured port, not a client's.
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

    '***   COMMON FUNCTIONS AND SUBROUTINES   ***

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
