' Main-window event handlers for the Wifi adapter, the IO output rules, the pantograph view, the
' emulator and the TCP client. Most menu handlers do not touch the device: they set shared request
' flags (EnableWifiRequest, DisableWifiRequest, WifiStatusRequest, WifiDisableUSBRequest) for
' other code to act on. The Wifi toggle then polls until those flags go back to False. The four IO
' events turn per-channel rule tables into Zero1Command to Zero6Command values. The TCP connect
' and disconnect events arm or clear the reconnect logic and force a new capture detection.
Imports System.Threading
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports System.Management

Partial Class MDIMain
    Inherits System.Windows.Forms.Form
    'Namespace in dem Inhalte eingebettet sind die von Wifi abhängen

    Public Delegate Sub dlgInvokebln(ByVal Enabled As Boolean)

    ''' <summary>
    ''' The flag and the check mark are flipped separately, so they stay in step only if they start
    ''' equal. ResetMyShortCuts runs after the flag has changed.
    ''' </summary>
    Public Sub mnuEnableShortCuts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnableShortCuts.Click
        EnableShortCuts = Not EnableShortCuts
        mnuEnableShortCuts.Checked = Not mnuEnableShortCuts.Checked
        ShortCut.ResetMyShortCuts()
    End Sub

    ''' <summary>
    ''' Sets the visibility of the four Wifi menu items and WifiMenuShown from the firmware version,
    ''' and returns True only when they are shown.
    ''' </summary>
    Public Function MenuWifiVisible() As Boolean
        'Wenn Firmware grösser als 2.71 und eine WifiKarte angeschlossen, dann Menüpunkte anzeigen, sonst ausblenden

        MenuWifiVisible = False
        ' Firmware 7.89 is hidden explicitly even though 789 would pass the test below. The
        ' function returns False on this path.
        If FirmwareVersionMSB = 7 And FirmwareVersionLSB = 89 Then
            Me.mnuWiFi.Visible = False
            Me.mnuWiFiSettings.Visible = False
            Me.mnuWifiDisableUSB.Visible = False
            Me.mnuTrennlinieBT.Visible = False
            WifiMenuShown = False
            Exit Function
        End If
        ' The version is compared as a whole number: 2.71 and above show the menus, 2.70 and below hide them.
        If FirmwareVersionMSB * 100 + FirmwareVersionLSB > 270 Then
            ' Example: MSB 2 and LSB 71 give 271, which is above 270, so the items are shown. MSB
            ' 2 and LSB 70 give 270, so they are hidden.
            Me.mnuWiFi.Visible = True
            Me.mnuWiFiSettings.Visible = True
            Me.mnuWifiDisableUSB.Visible = True
            Me.mnuTrennlinieBT.Visible = True
            WifiMenuShown = True
            Return True
        Else
            Me.mnuWiFi.Visible = False
            Me.mnuWiFiSettings.Visible = False
            Me.mnuWifiDisableUSB.Visible = False
            Me.mnuTrennlinieBT.Visible = False
            WifiMenuShown = False
        End If
    End Function

    ''' <summary>
    ''' Toggles the adapter by raising a request flag, then asks for a status update and refreshes
    ''' the menu from WifiEnabled.
    ''' </summary>
    Private Sub mnuWifi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWiFi.Click
        'Wifi-Adapter ein/Ausschalten
        Dim StartTimeout As System.DateTime

        If WifiEnabled = False Then
            EnableWifiRequest = True
        ElseIf WifiEnabled = True Then
            DisableWifiRequest = True
        End If

        ' The waits happen only when blnBullets is set. Without them, the menu below shows
        ' WifiEnabled as it was before the request was handled.
        If blnBullets = True Then
            'Falls Messintern aktiviert, human friendly Verzögerung warten (Bullets-Rendering)
            StartTimeout = Now()
            ' Loops until other code has cleared both request flags, or until 2 seconds have
            ' passed. DoEvents keeps the UI responsive while it waits.
            Do Until Not (EnableWifiRequest Or DisableWifiRequest)    'status von UART#4 abholen
                If StartTimeout.AddMilliseconds(2000) < Now Then 'Falls Timeout
                    Exit Do
                End If
                Application.DoEvents()
                Thread.Sleep(1)
            Loop
        End If

        WifiStatusRequest = True 'Wifi-Status update anfordern

        If blnBullets = True Then
            'Falls Messintern aktiviert, human friendly Verzögerung warten (Bullets-Rendering)
            StartTimeout = Now()
            ' Same 2-second wait, this time for the status request to be served, so that
            ' WifiEnabled is current before the menu is updated.
            Do Until Not (WifiStatusRequest)    'status von UART#4 abholen
                If StartTimeout.AddMilliseconds(2000) < Now Then 'Falls Timeout
                    Exit Do
                End If
                Application.DoEvents()
                Thread.Sleep(1)
            Loop
        End If

        ' Settings and Disable-USB are usable only while Wifi is on and no system initialisation
        ' is running.
        mnuWiFi.Checked = WifiEnabled
        mnuWiFi.Enabled = Not InitialisierenSysBusy
        mnuWiFiSettings.Enabled = WifiEnabled And Not InitialisierenSysBusy
        mnuWifiDisableUSB.Enabled = WifiEnabled And Not InitialisierenSysBusy
    End Sub

    Private Sub mnuWifiSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWiFiSettings.Click
        frmWiFiSettings.MdiParent = Me             ' vor dem Fenster gesetzt: Mono macht ein geladenes Fenster nicht mehr zum MDI-Kind
        frmWiFiSettings.Show()
    End Sub

    Public Sub WifiDisconnectUSB()
        Try
            ' Nothing happens unless the device is on USB (USB.Fehler 0). Answering No leaves the request unset.
            If USB.Fehler = 0 Then
                ' The user must confirm with Yes before the request flag is set.
                Dim response As Integer = MsgBox(strBluetooth(21), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo)
                If response = vbNo Then Exit Sub
                ' The Bluetooth settings form is closed before the request is raised, as its own
                ' comment notes that it would crash otherwise.
                If IsfrmBluetoothSettingsLoaded = True Then frmBluetoothSettings.Close() 'Settingsform schliessen, da es abgestürzt wäre
                WifiDisableUSBRequest = True
            End If
        Catch
            ' Any exception ends the method silently, without setting the request.
            Exit Sub
        End Try

    End Sub


    Private Sub mnuWifiDisableUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWifiDisableUSB.Click
        'Disable USB
        WifiDisconnectUSB()
    End Sub


    ''' <summary>
    ''' Unlike MenuWifiVisible, this also switches the TCP client item and both status-bar labels,
    ''' and it does not change WifiMenuShown.
    ''' </summary>
    Public Sub ShowWifiOptions(ByVal Show As Boolean)
        mnuWifiTCPClient.Visible = Show
        mnuWiFi.Visible = Show
        mnuWiFiSettings.Visible = Show
        mnuWifiDisableUSB.Visible = Show
        mnuTrennlinieBT.Visible = Show
        tsslblWifi.Visible = Show
        tsslblWifiStatus.Visible = Show
    End Sub

    ''' <summary>
    ''' Rule table IOOutputER: 0 leaves the output alone, 1 drives it to 1 and 2 drives it to 0. Any
    ''' other value also writes 0, because Value starts at 0.
    ''' </summary>
    Private Sub EnterRange_Event(ByVal Kanal As Byte) Handles MyIOOutputEvents.EnterRangeEvent
        Dim Value As Integer
        'Setze Ausgang falls Flag ungleich 0
        Select Case IOOutputER(Kanal)
            Case 0
                Exit Sub 'Ausgang wird nicht angesteuert
            Case 1
                Value = 1
            ' Example: IOOutputER(3) = 2 and IOOutputPort(3) = 1 give Zero2Command = 0.
            Case 2
                Value = 0
        End Select

        ' Kanal is the channel whose rule fired; the output is the port its rule names (IOOutputPort
        ' 0 to 5 for P1 to P6). The four events write the same ZeroNCommand, so the last one wins.
        Select Case IOOutputPort(Kanal) + 1
            ' A port number outside 0 to 5 matches no case, so nothing is written.
            Case 1
                Zero1Command = Value
            Case 2
                Zero2Command = Value
            Case 3
                Zero3Command = Value
            Case 4
                Zero4Command = Value
            Case 5
                Zero5Command = Value
            Case 6
                Zero6Command = Value
        End Select

    End Sub

    ''' <summary>
    ''' Same mapping as EnterRange_Event, but read from the leave-range table IOOutputLR.
    ''' </summary>
    Private Sub LeaveRange_Event(ByVal Kanal As Byte) Handles MyIOOutputEvents.LeaveRangeEvent
        Dim Value As Integer
        'Setze Ausgang falls Flag ungleich 0
        Select Case IOOutputLR(Kanal)
            Case 0
                Exit Sub 'Ausgang wird nicht angesteuert
            Case 1
                Value = 1
            Case 2
                Value = 0
        End Select

        Select Case IOOutputPort(Kanal) + 1
            Case 1
                Zero1Command = Value
            Case 2
                Zero2Command = Value
            Case 3
                Zero3Command = Value
            Case 4
                Zero4Command = Value
            Case 5
                Zero5Command = Value
            Case 6
                Zero6Command = Value
        End Select
    End Sub

    ''' <summary>
    ''' Same mapping, read from the enter-zero table IOOutputEZ.
    ''' </summary>
    Private Sub EnterZero_Event(ByVal Kanal As Byte) Handles MyIOOutputEvents.EnterZeroEvent
        Dim Value As Integer
        'Setze Ausgang falls Flag ungleich 0
        Select Case IOOutputEZ(Kanal)
            Case 0
                Exit Sub 'Ausgang wird nicht angesteuert
            Case 1
                Value = 1
            Case 2
                Value = 0
        End Select

        Select Case IOOutputPort(Kanal) + 1
            Case 1
                Zero1Command = Value
            Case 2
                Zero2Command = Value
            Case 3
                Zero3Command = Value
            Case 4
                Zero4Command = Value
            Case 5
                Zero5Command = Value
            Case 6
                Zero6Command = Value
        End Select
    End Sub

    ''' <summary>
    ''' Same mapping, read from the leave-zero table IOOutputLZ.
    ''' </summary>
    Private Sub LeaveZero_Event(ByVal Kanal As Byte) Handles MyIOOutputEvents.LeaveZeroEvent
        Dim Value As Integer
        'Setze Ausgang falls Flag ungleich 0
        Select Case IOOutputLZ(Kanal)
            Case 0
                Exit Sub 'Ausgang wird nicht angesteuert
            Case 1
                Value = 1
            Case 2
                Value = 0
        End Select

        Select Case IOOutputPort(Kanal) + 1
            Case 1
                Zero1Command = Value
            Case 2
                Zero2Command = Value
            Case 3
                Zero3Command = Value
            Case 4
                Zero4Command = Value
            Case 5
                Zero5Command = Value
            Case 6
                Zero6Command = Value
        End Select
    End Sub

    Private Sub mnuPantograph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPantograph.Click
        frmPantograph.Show()
    End Sub

    ''' <summary>
    ''' Turns drawing on, starts a new single point without drawing it down, and updates the Z
    ''' colour.
    ''' </summary>
    Private Sub MyPantographEvents_EnterDrawLevelEvent() Handles MyPantographEvents.EnterDrawLevelEvent
        With frmPantograph
            .PantographDraw = True
            .DownDrawSinglePoint(False)
            .SetZColor()
        End With
    End Sub

    Private Sub MyPantographEvents_LeaveDrawLevelEvent() Handles MyPantographEvents.LeaveDrawLevelEvent
        'Wenn Frase mit PathDash unterbrechen, resp aufzeichnung beendet
        With frmPantograph
            ' Drawing is switched off before the path markers are set and the colour is refreshed.
            .PantographDraw = False
            .mousePath.SetMarkers()
            .SetZColor()
        End With
    End Sub

    ''' <summary>
    ''' Forwards each X/Y position straight to the pantograph form.
    ''' </summary>
    Private Sub MyPantographEvents_DrawMove(ByVal X As Double, ByVal Y As Double) Handles MyPantographEvents.DrawMove
        frmPantograph.SetDrawValues(X, Y)
    End Sub

    Private Sub mnuWifiTCPClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWifiTCPClient.Click
        ' A click made during system initialisation is ignored.
        If InitialisierenSysBusy = False Then
            frmWifiTCPClient.Show()
        End If
    End Sub

    Private Sub mnuEmulator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmulator.Click
        ' The new state is written to the registry before the emulator is switched, so the stored
        ' setting follows the check mark.
        mnuEmulator.Checked = Not mnuEmulator.Checked
        EmulatorEnabledSetRegistry(mnuEmulator.Checked)
        If mnuEmulator.Checked Then EnableEmulator() Else DisableEmulator()
    End Sub

    Private Sub ClientEventsHandler_Connected(ByVal IP As String, ByVal Port As UShort) Handles ClientEventsHandler.Connected
        ' A successful connection stops any pending reconnect attempts.
        WifiTryReconnect = False
        DetectCaptureForce = True
    End Sub

    Private Sub ClientEventsHandler_Disconnected() Handles ClientEventsHandler.Disconnected
        'reset Tcp Reconnect Timer, arm timer
        WifiReconnectTimer = DateTime.Now.Ticks
        WifiTryReconnect = True

        'reset VirtualKomparator Analyse Memory
        ResetArrays()

        DetectCaptureForce = True

    End Sub

    ''' <summary>
    ''' Reads ShowWifi from HKLM\Software\GalnoRix. Any integer string is returned as is, e.g. "1"
    ''' gives 1, even values other than 0, 1 and 255.
    ''' </summary>
    Public Function ShowWifiGetRegistry() As Integer

        'Return 0: Wifi Menu Checked
        'Return 1: Wifi Menu not Checked
        'Return 255: Wifi Menu Auto DetectFirmware

        Dim Existing As Integer = 255 'default
        Dim ShowWifitemp As String = ""

        Try
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix")
                ' A missing key leaves key as Nothing and throws; a missing value leaves the
                ' string Nothing, and Parse then throws. Both cases, like non-numeric text, end in
                ' the Catch and return 255.
                ShowWifitemp = key.GetValue("ShowWifi")
            End Using
            Existing = System.Int32.Parse(ShowWifitemp)
        Catch
            Existing = 255
        End Try

        ShowWifiGetRegistry = Existing
    End Function

    ''' <summary>
    ''' Collects the channel-6 trigger, debug and transfer state into one text, one item per line.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs)
        Dim Test As String

        Test = "typKanal6: " & typKanal6.ToString & vbCrLf & _
            "K6Getriggert: " & K6Getriggert.ToString & vbCrLf & _
            "Debug6: " & Debug6.ToString & vbCrLf & _
            "OldestChannel(6): " & OldestChannel(6).ToString & vbCrLf & _
            "kanalForced: " & kanalForced.ToString & vbCrLf & _
            "AllesOk: " & AllesOk.ToString & vbCrLf & _
            "strSuccessTransfer(6): " & strSuccessTransfer(6)

    End Sub

    Private Sub mnuSpeechRecognition_Click(sender As Object, e As EventArgs) Handles mnuSpeechRecognition.Click


    End Sub

    ''' <summary>
    ''' MDIMainActivated follows window focus: it is True while the main window is active and False
    ''' after it is deactivated.
    ''' </summary>
    Private Sub MDIMain_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        MDIMainActivated = True
    End Sub

    Private Sub MDIMain_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        MDIMainActivated = False
    End Sub

End Class
