' Startup and device initialisation for the main MDI window. The Load handler keeps the form
' invisible while it reads registry settings, queries firmware and serial number, builds the
' serial start, plus and minus byte arrays and prefills the receive queue. Shown then starts two
' BackgroundWorkers, a USB polling loop and a sampling loop, and waits until both run before it
' opens a command-line file. InitialisierenSys stops both workers through ExitThread and
' CancelAsync, exchanges command packets with the device over USB or WiFi, polls the channel types
' until six are ready, then refreshes icons through InitDeviceStatus and restarts the workers.
' State is shared through module-level flags such as Fehler, WifiConnected, InitialisierenSysBusy
' and ExitThread.
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Threading

Partial Friend Class MDIMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clause on mnuInitialisieren_Click can bind to it.
    ''' </summary>
    Public WithEvents mnuInitialisieren As System.Windows.Forms.ToolStripMenuItem

    ' ***** USB Device **********************************************************************************************************
    Public Sub DisableEmulator()
        ' The emulator form is closed before the flags change, so it does not stay open while
        ' EmulatorMode is already False.
        If Variable.IsfrmEmulatorLoaded Then
            frmEmulator.Close()
        End If
        ' EmulatorDisabled is the only flag that EnableEmulator reverses; EmulatorMode is not set
        ' back to True there.
        Variable.EmulatorDisabled = True                            ' ignore the emulator menu pushes
        Variable.EmulatorMode = False
        Me.mnuVirtualInterface.Visible = False
    End Sub

    Public Sub EnableEmulator()
        ' Only permits the emulator and shows its menu again; emulator mode itself stays off until
        ' something else switches it on.
        Variable.EmulatorDisabled = False
        Me.mnuVirtualInterface.Visible = True
    End Sub
    ' ##### Ende USB Device ******************************************************************************************************

    Public Sub ReceiveHandlerCaller(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' DataReceived is raised on a serial port thread, so the handler is marshalled to the UI
        ' thread with BeginInvoke, which does not wait; the handler may run after this method has
        ' returned.
        If Me.InvokeRequired Then
            Dim myDelegate As New ComPort.dlgComPortReceiveList(AddressOf ComPort.ComPortDataReceivedHandler)
            Me.BeginInvoke(myDelegate)
        Else
            ComPort.ComPortDataReceivedHandler()
        End If
    End Sub

    Private Sub MDIMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Dummy(64) As Byte, DummyA(64) As Byte
        Dim myProcess As System.Diagnostics.Process
        Dim intStartByteCount As Integer = 0, intPlusCount As Integer = 0, intMinusCount As Integer = 0
        Dim pCounter As Integer


        ' The form starts hidden, with zero opacity and no taskbar entry, while the settings and
        ' the device are read; the taskbar entry comes back further down unless the program runs
        ' minimized.
        Variable.EmulatorMode = False
        Me.ShowInTaskbar = False
        Me.Opacity = 0
        InsertStrings()

        myProcess = System.Diagnostics.Process.GetCurrentProcess
        ' Raising the whole process to High priority matters for the polling worker, which also
        ' raises its own thread to Highest.
        myProcess.PriorityClass = ProcessPriorityClass.High

        ' An exception in file association, the registry write or the minimized check only shows
        ' the message, and IsRunningMinimized then keeps whatever value it already had.
        Try
            Assoziieren()
            SaveSetting(My.Application.Info.Title, "Settings", "RegisteredFile", CStr(1))
            If RunningMinimized() = "1" Then
                IsRunningMinimized = True
                Me.mnuBackground.Checked = True
            Else
                IsRunningMinimized = False
                Me.mnuBackground.Checked = False
            End If
        Catch
            MsgBox(Variable.strMDIMain(153), MsgBoxStyle.Information)
        End Try
        ' Emulator: der in der Registry gespeicherte Zustand (? > Emulator)
        Me.mnuEmulator.Checked = (EmulatorEnabled() = "1")
        ' Only the registry string "1" turns the emulator on; any other stored value disables it
        ' and hides the virtual interface menu.
        If Me.mnuEmulator.Checked Then EnableEmulator() Else DisableEmulator()

        ' ##### ------+++++++------+++++++------+++++++------+++++++------+++++++------+++++++------+++++++------+++++++------

        Dim frm As frmBackground = My.Forms.frmBackground
        frm.MdiParent = Me                      ' vor dem Fenster gesetzt: Mono macht ein geladenes Fenster nicht mehr zum MDI-Kind
        frm.Show()
        ' The background form is centred after subtracting fixed allowances of 18 and 70 pixels,
        ' e.g. a parent 1000 wide and a child 400 wide give Left = 0.5 * (1000 - 400 - 18) = 291.
        frm.Left = 0.5 * (Me.Width - frm.Width - 18)
        frm.Top = 0.5 * (Me.Height - frm.Height - 70)
        frm = Nothing

        ' #######################################################################################################
        If IsRunningMinimized Then
            ' A minimized run that is not launching keeps ShowInTaskbar False from the start of
            ' Load but keeps its normal window state.
            If IsLaunching Then
                Me.WindowState = FormWindowState.Minimized      ' in background with window state
                Me.ShowInTaskbar = False                      ' in background with window state
            End If
        Else
            Me.ShowInTaskbar = True
        End If


        ' ------++++++++++++------++++++++++++------++++++++++++------++++++++++++------++++++++++++------++++++++++++------       

        KanalFertig = ""
        ' The status bar starts in the disconnected look (red bullet, channel labels reset) before
        ' any device has been queried.
        InitBullets(False)

        STEUERFUNKTION.GetFirmwareversion()

        '****************************************************************************************************
        '****************************************************************************************************
        '****************************************************************************************************
        If FirmwareVersionMSB > 3 Or (FirmwareVersionMSB = 3 And FirmwareVersionLSB > 74) Then
            ' Reached only for firmware newer than 3.74, e.g. 3.75 or 4.0, but not 3.74 itself;
            ' the empty Then branch keeps exactly 7.89 from writing the WiFi flag to the registry.
            If FirmwareVersionMSB = 7 And FirmwareVersionLSB = 89 Then          'Firmwareversion für USB only
            Else
                ShowWifiSetRegistry(True)
            End If
        End If

        ' Any failure while reading the registry value leaves the WiFi options hidden rather than
        ' stopping startup.
        Try
            If ShowWifiGetRegistry() = 770 Then
                blnShowWifiOptions = True    'WiFiAdapter vorhanden, Daten können ein- und ausgeblendet werden 770 (wert aus der registry)
            Else
                blnShowWifiOptions = False
            End If
        Catch ex As Exception
            blnShowWifiOptions = False
        End Try

        ShowWifiOptions(blnShowWifiOptions)
        '****************************************************************************************************
        '****************************************************************************************************
        '****************************************************************************************************
        If WifiConnected = True Then
            ' Under WiFi the serial number request waits 100 ms first, the same pause used before
            ' each WiFi packet in InitialisierenSys.
            System.Threading.Thread.Sleep(100)
        End If

        STEUERFUNKTION.GetSerialNr()

        If TCPModbusEnabled Then
            ' The server connection is opened only when TCPModbusEnabled is set.
            Variable.myServer.OpenConnection()
        End If

        GetComPorts()

        If frmComPortOpenOnStart Then
            My.Forms.frmComPort.OpenComPortWithParameters()
        End If

        ' From here on, incoming serial data is processed.
        ComPortProcessData = True                                                                       'Receipt Data from comport
        SendOnce = frmComPortSendOnStart                                           'Send Serial once -> go to frmComportSend

        ' ***** STARTBYTE         ---------++++++++++---------++++++++++
        frmComPortPackageSize = 16                                                                      'Packagesize
        ' Both the minus and plus strings are converted with the start byte type, so all three
        ' arrays share one encoding.
        frmComPortMinusByteArray = GetComPortByteArray(frmComPortMinusByteString, frmComPortStartByteType)                                 'Minuszeichen Array
        frmComPortPlusByteArray = GetComPortByteArray(frmComPortPlusByteString, frmComPortStartByteType)

        ' ***** STARTBYTE         ---------++++++++++---------++++++++++

        intStartByteCount = 0                                                                           'Startbytecounter
        intMinusCount = 0                                                                               'Minuszählung
        intPlusCount = 0                                                                                'Pluszählung

        ' The start byte count is read before the start byte array is rebuilt below, so it
        ' reflects the array as it stood before this call.
        If Not frmComPortStartByteArray Is Nothing Then intStartByteCount = frmComPortStartByteArray.Length                       'Startytearraylength ist Startbytecounter
        If Not frmComPortMinusByteArray Is Nothing Then intMinusCount = frmComPortMinusByteArray.Length                           'Minuscounterzähler ist Arraylänge
        If Not frmComPortPlusByteArray Is Nothing Then intPlusCount = frmComPortPlusByteArray.Length                              'Pluscounterzähler
        ' The minus count becomes the larger of the two counts, e.g. plus 3 and minus 2 give minus
        ' 3.
        If intPlusCount > intMinusCount Then intMinusCount = intPlusCount                               'Minus Counter auf pluscounter wenn plus grösser



        frmComPortStartByteArray = GetComPortByteArray(frmComPortStartByteString, frmComPortStartByteType)                                  'Callback Start bytearray

        ' 0 To 255 is inclusive, so the queue gets 256 bytes, each with the value 255, before any
        ' data arrives.
        For pCounter = 0 To 255 Step 1
            rcvQ.Enqueue(CType(255, Byte))
        Next



        ' The WiFi items follow WifiEnabled but stay disabled while InitialisierenSysBusy is set,
        ' the same rule InitialisierenSys applies.
        If MenuWifiVisible() Then
            Me.mnuWiFi.Checked = WifiEnabled
            Me.mnuWiFi.Enabled = WifiEnabled And Not InitialisierenSysBusy
            Me.mnuWiFiSettings.Enabled = WifiEnabled And Not InitialisierenSysBusy
            Me.mnuWifiDisableUSB.Enabled = WifiEnabled And Not InitialisierenSysBusy
        End If


        ' The rank matrix and the keys are set up after the device queries above.
        RangMatrix = STEUERFUNKTION.RankMaker()
        InitializeKeys()

        ' The speech recognition menu, separator and status labels are hidden here and again in
        ' Shown.
        Me.mnuSpeechRecognition.Visible = False
        Me.ToolStripSeparator3.Visible = False
        Me.tsslblSpeechRecognition.Visible = False
        Me.tsslblSpeechRecognitionStatus.Visible = False
        Me.tsslblSpeechRecognitionLanguage.Visible = False

    End Sub

    ''' <summary>
    ''' Opens the system status form modelessly; InitialisierenSys refreshes it when it is loaded.
    ''' </summary>
    Private Sub mnuInputKonfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInputKonfig.Click
        My.Forms.frmSystemstatus.Show()
    End Sub

    Public Sub mnuInitialisieren_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInitialisieren.Click

        ' Only raises InitAfterDevDisconnect; InitialisierenSys clears the flag at the end of a
        ' run.
        InitAfterDevDisconnect = True

    End Sub

    Private Sub MDIMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' ---------------------------------------------------------------------------------------------------------------
        '           Backgroundthread-Thread-Labauf
        ' ---------------------------------------------------------------------------------------------------------------
        USBThread = New BackgroundWorker
        With USBThread
            ' th_DoWork runs the USB traffic loop, and its ProgressChanged handler receives the
            ' intReport and strReport values on each pass.
            AddHandler .DoWork, New DoWorkEventHandler(AddressOf th_DoWork)
            AddHandler .ProgressChanged, New ProgressChangedEventHandler(AddressOf th_ProgressChanged)
            .WorkerReportsProgress = True
            .WorkerSupportsCancellation = True

            ' ExitThread must be False before the start, because th_DoWork leaves its loop at the
            ' first check when the flag is set.
            ExitThread = False
            ' The IsBusy test avoids calling RunWorkerAsync on a worker that is already running,
            ' which would throw.
            If .IsBusy = False Then .RunWorkerAsync()
        End With


        ' The sampling worker is built the same way but does not use ExitThread here.
        SampleThread = New BackgroundWorker
        With SampleThread
            AddHandler .DoWork, New DoWorkEventHandler(AddressOf th_Sample_DoWork)
            AddHandler .ProgressChanged, New ProgressChangedEventHandler(AddressOf th_Sample_ProgressChanged)
            .WorkerReportsProgress = True
            .WorkerSupportsCancellation = True

            If .IsBusy = False Then .RunWorkerAsync()
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


        End With

        ' This blocks the UI thread in 200 ms steps and ends only when both workers are seen busy
        ' in the same check.
        Do
            Threading.Thread.Sleep(200)
            If USBThread.IsBusy And SampleThread.IsBusy Then
                Exit Do
            End If
        Loop

        Me.mnuSpeechRecognition.Visible = False
        Me.ToolStripSeparator3.Visible = False
        Me.tsslblSpeechRecognition.Visible = False
        Me.tsslblSpeechRecognitionStatus.Visible = False
        Me.tsslblSpeechRecognitionLanguage.Visible = False

        ' A path passed on the command line is opened only after both workers are running.
        If Command() <> Nothing Then
            ' Mono keeps the quotes around a path with spaces in Command(); the path is taken without them
            OpenFile(Replace(Command(), Chr(34), ""))
        End If
        ' TCP/IP Client: "Auto Connect bei Programmstart", with the address of the settings file just read
        If WifiClientAutoConnect Then frmWifiTCPClient.MyWifiClientConnect()

        ' SkipChannelSet is set only after all startup steps in Shown have run.
        SkipChannelSet = True

    End Sub

    Public Sub InitialisierenSys()
        Dim strZuKanal As String
        Dim numtyp As Single
        Dim cntr As Int16                                       ' 09.03.2011
        Dim intBytes As Integer

        Dim bytIn() As Byte, bytOut(64) As Byte

        Dim DummyA(64) As Byte, Zaehler As Int16, i As Integer, intGesamt As Integer


        ' Ticks are 100 ns units, so the trigger deadline lies 7 * DisconnectDauer ticks ahead,
        ' e.g. a DisconnectDauer of 1,000,000 puts it 0.7 s in the future.
        Dim TickCounter As Long = DateTime.Now.Ticks                                'timeout counter 07.12.2012

        TickCounter = TickCounter + 7 * DisconnectDauer


        ' All six channel trigger time flags get the same future deadline, and the trigger
        ' counters below are cleared.
        K1TrigTimeFlag = TickCounter
        K2TrigTimeFlag = TickCounter
        K3TrigTimeFlag = TickCounter
        K4TrigTimeFlag = TickCounter
        K5TrigTimeFlag = TickCounter
        K6TrigTimeFlag = TickCounter
        K1Getriggert = 0
        K2Getriggert = 0
        K3Getriggert = 0
        K4Getriggert = 0
        K5Getriggert = 0
        K6Getriggert = 0
        kanalForced = 0
        AllesOk = 0

        ' Channels 1 to 6 are reset as having no adapter; AnalogMode 99 is the reset value for
        ' every channel.
        IsAdapter(1) = False
        IsAdapter(2) = False
        IsAdapter(3) = False
        IsAdapter(4) = False
        IsAdapter(5) = False
        IsAdapter(6) = False

        For i = 1 To 6
            AnalogAdapter(i) = False      'Kein Analogadapter an der Klemme
            AnalogMode(i) = 99
            AnalogData(i) = 0
        Next

        ' The channel state above is reset even when this early exit is taken.
        If IsInitializing Then Exit Sub

        ' This flag is cleared only at the end, and only when the Bluetooth settings form is
        ' loaded.
        InitialisierenSysWifiBusy = True

        Threading.Thread.Sleep(300)

        ' The device work runs when there is no USB error or when WiFi is connected; otherwise
        ' only the Bluetooth step at the end runs.
        If Fehler = 0 Or WifiConnected Then  'Device connected ?

            ' Re-entry guard: a second call while a run is active returns here and leaves the
            ' running one alone.
            If InitialisierenSysBusy Then Exit Sub
            InitialisierenSysBusy = True

            Me.mnuWifiTCPClient.Enabled = False

            ' ExitThread ends th_DoWork's loop at its next pass; CancelAsync only sets
            ' CancellationPending, and the short sleeps give both workers time to reach their
            ' checks.
            ExitThread = True

            Threading.Thread.Sleep(50)

            If USBThread IsNot Nothing Then
                USBThread.CancelAsync()
            End If
            Thread.Sleep(50)
            If SampleThread IsNot Nothing Then
                SampleThread.CancelAsync()
            End If

            InitialisierenSysBusy = True
            Me.mnuWifiTCPClient.Enabled = False

            Threading.Thread.Sleep(50)

            STEUERFUNKTION.GetSerialNr()

            Threading.Thread.Sleep(50)
            ' The USB device is opened only if it is not open already; the close after the packet
            ' exchanges runs under the same USBOffen test.
            If USBOffen = False Then
                Threading.Thread.Sleep(50)
                OpenMPUSBDevice()
                Threading.Thread.Sleep(50)
            End If

            ' With both pipes valid, the polling worker sleeps 15 ms per pass, because th_DoWork
            ' waits ConstantAbtastPause on each loop.
            If myOutPipe <> -1 And myInPipe <> -1 Then Variable.ConstantAbtastPause = 15        ' 08.03.2011

            If (myOutPipe <> -1 And myInPipe <> -1) Or WifiConnected Then 'Else 28.01.2013

                If WifiConnected Then System.Threading.Thread.Sleep(100)

                ' intBytes holds the expected reply length going in and is compared after the
                ' call; a good reply is one byte that echoes the command byte &H47.
                intBytes = 1 : bytOut(0) = &H47 : bytOut(1) = 1

                ' The error message appears only when the call returns 1 and the reply is wrong or
                ' short; any other return value passes silently, and under WiFi the message is
                ' suppressed.
                If SendReceivePacket(bytOut, 2, DummyA, intBytes, 1000, 1000) = 1 Then        ' 03.03.2011
                    If intBytes <> 1 Or DummyA(0) <> &H47 Then
                        If Not WifiConnected Then
                            MsgBox("Failed to initialize the system.")
                        End If
                    End If
                End If

                If WifiConnected Then System.Threading.Thread.Sleep(100)

                ' Three bytes go out (command, ConstantDisconnection, ConstantZero), and the reply
                ' must again be one byte echoing the command.
                intBytes = 2 : bytOut(0) = &H50 : bytOut(1) = ConstantDisconnection : bytOut(2) = ConstantZero   'ByteIn = 62..., macht sonst keinen Sinn

                If SendReceivePacket(bytOut, 3, DummyA, intBytes, 1000, 1000) = 1 Then        ' 03.03.2011
                    If intBytes <> 1 Or DummyA(0) <> &H50 Then
                        If Not WifiConnected Then
                            MsgBox("Failed to initialize the system.")
                        End If
                    End If
                End If

                If WifiConnected Then System.Threading.Thread.Sleep(100)

                ' Command 0 expects four bytes: byte 0 echoes the command, byte 3 is the major and
                ' byte 2 the minor version.
                intBytes = 4
                bytOut(0) = 0    'Get_Version f. d. Firmware (und die verschiedenen Adapter)

                If SendReceivePacket(bytOut, 1, DummyA, intBytes, 1000, 1000) = 1 Then        ' 03.03.2011
                    If intBytes <> 4 Or DummyA(0) <> 0 Then
                        ' Unlike the two commands above, this message is shown under WiFi as well.
                        MsgBox("Failed to obtain version information.")
                    Else
                        Variable.FirmwareVersionMSB = DummyA(3)
                        Variable.FirmwareVersionLSB = DummyA(2)

                        ' The version is compared as a whole: 2.19 and newer, 3.05 too.
                        If Variable.FirmwareVersionMSB > 2 Or (Variable.FirmwareVersionMSB = 2 And Variable.FirmwareVersionLSB >= 19) Then Variable.Leerlaeufe = 240

                        ' Str puts a leading space before a positive number and the minor part is
                        ' not padded, so major 3 and minor 5 give "Firmware Version: 3.5".
                        Variable.strFirmwareVersion = "Firmware Version:" & Str(Variable.FirmwareVersionMSB) _
                        & "." & CStr(Variable.FirmwareVersionLSB)

                    End If

                End If


                ' *****************************************************************************************
                '               NEU -  WIFI           05.12.2012

                Variable.FWSupportsWifi = MenuWifiVisible()
                ' WifiEnabled is cleared before the query, so a failed call or a wrong reply
                ' leaves WiFi disabled; only a third reply byte of 170 enables it.
                If Variable.FWSupportsWifi Then

                    intBytes = 3
                    bytOut(0) = 129    'Get Wifi Status from USB adapter
                    Variable.WifiEnabled = False
                    If WifiConnected Then System.Threading.Thread.Sleep(100)

                    If SendReceivePacket(bytOut, 1, DummyA, intBytes, 1000, 1000) = 1 Then
                        If intBytes <> 3 Or DummyA(0) <> 129 Then
                            MsgBox("Failed to obtain Wifi status information.")         ' 21.02.2013
                        Else
                            If DummyA(2) = 170 Then Variable.WifiEnabled = True
                        End If
                    End If
                End If
                ' *****************************************************************************************
            End If

            ' Closes the USB device under the same test that opened it above.
            If USBOffen = False Then CloseMPUSBDevice()

            ' InitialisierenSysBusy is still True here, so these WiFi items are checked but stay
            ' disabled until the flag is cleared below.
            If Variable.FWSupportsWifi Then
                Me.mnuWiFi.Checked = Variable.WifiEnabled
                Me.mnuWiFi.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy
                Me.mnuWiFiSettings.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy
                Me.mnuWifiDisableUSB.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy

            End If


            ' On a USB error the device is closed; the progress form is shown only when WiFi
            ' carries on, and a USB-only error shows nothing here.
            Select Case Fehler
                Case Is <> 0
                    CloseMPUSBDevice()
                    If WifiConnected Then

                        Me.mnuInitialisieren.Enabled = False

                        Me.mnuWiFi.Enabled = False
                        Me.mnuWiFiSettings.Enabled = False
                        Me.mnuWifiDisableUSB.Enabled = False


                        Me.Cursor = Cursors.WaitCursor
                        ' The empty Then branch keeps the progress form from appearing while the
                        ' program runs minimized.
                        If IsRunningMinimized Then
                        Else
                            With My.Forms.frmInitialisieren
                                ' The progress bar is reset and the form shown only if it is not
                                ' initializing already; BeginInvoke is used when the call comes
                                ' from another thread.
                                If Not .IsInitializing Then
                                    .prgInitialisieren.Value = .prgInitialisieren.Minimum
                                    If .InvokeRequired Then
                                        Dim myDelegate As New dlgInvoke(AddressOf .Show)
                                        .BeginInvoke(myDelegate)
                                    Else
                                        .Show()
                                    End If
                                End If

                            End With

                        End If
                    End If

                Case 0

                    ' Without an error the same UI steps run as in the WiFi branch above.
                    Me.mnuInitialisieren.Enabled = False

                    Me.mnuWiFi.Enabled = False
                    Me.mnuWiFiSettings.Enabled = False
                    Me.mnuWifiDisableUSB.Enabled = False


                    Me.Cursor = Cursors.WaitCursor                      'Development Mode
                    If IsRunningMinimized Then
                    Else
                        With My.Forms.frmInitialisieren
                            If Not .IsInitializing Then
                                .prgInitialisieren.Value = .prgInitialisieren.Minimum
                                If .InvokeRequired Then
                                    Dim myDelegate As New dlgInvoke(AddressOf .Show)
                                    .BeginInvoke(myDelegate)
                                Else
                                    .Show()
                                End If
                            End If
                        End With

                    End If
            End Select


            ' --------------------------------------------------------------------------------------------------------

            Dim lngInit As Int16

            ' Select Case True takes the first case whose condition is True, so this repeats the
            ' connection test from the start of the method.
            Select Case True
                Case Fehler = 0 Or WifiConnected
                    lblZwischen.Text = Variable.strMDIMain(141)
                    ' Typ is called every 50 ms and kanalfertig is read as a number until it
                    ' reaches 6, e.g. "3" puts the progress bar at 3; under WiFi an error does not
                    ' end the loop.
                    Do While lngInit < 6
                        Thread.Sleep(50)            ' 07.06.2013
                        STEUERFUNKTION.Typ()

                        ' Exit Select leaves the loop and the Select, so IsInitialized and
                        ' InitZaehler stay unchanged after a USB error.
                        If Fehler > 0 AndAlso Not WifiConnected Then Exit Select ' Aborting (USB only) initialization in case of an error
                        lngInit = Val(kanalfertig)
                        frmInitialisieren.prgInitialisieren.Value = lngInit
                        Application.DoEvents()
                    Loop
                    IsInitialized = True
                    InitZaehler = 0
                Case Else   '(The function failed.)
            End Select

            ' A USB error raised during the channel polling closes the device again.
            If Fehler > 0 Then
                CloseMPUSBDevice()
            End If

            ' InitDeviceStatus sets control images, so it is marshalled to the UI thread when
            ' needed.
            If Me.InvokeRequired Then
                Dim myDelegate As New dlgInvoke(AddressOf InitDeviceStatus)
                Me.BeginInvoke(myDelegate)
            Else
                InitDeviceStatus()
            End If

            lblZwischen.Text = Variable.strMDIMain(142)

            Me.Cursor = Cursors.Default

            ' The progress form is hidden on its own thread when the call comes from elsewhere.
            With frmInitialisieren
                If .InvokeRequired Then
                    Dim myDelegate As New dlgInvoke(AddressOf .Hide)
                    .BeginInvoke(myDelegate)
                Else
                    .Hide()
                End If
            End With

            Me.mnuInitialisieren.Enabled = True

            Variable.DeviceDisconnectedShown = False

            ' With the busy flag cleared, mnuWiFi is enabled whatever WifiEnabled is, while the
            ' settings and disable-USB items follow WifiEnabled.
            Variable.InitialisierenSysBusy = False
            Me.mnuWifiTCPClient.Enabled = True
            Me.mnuWiFi.Enabled = True And Not Variable.InitialisierenSysBusy
            Me.mnuWiFiSettings.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy
            Me.mnuWifiDisableUSB.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy

            ' ---------------------------------------------------------------------------------------------------------------
            ExitThread = False
            If Not USBThread Is Nothing Then
                If USBThread.IsBusy = False Then USBThread.RunWorkerAsync()
            End If

            If Not SampleThread Is Nothing Then
                If SampleThread.IsBusy = False Then SampleThread.RunWorkerAsync()
            End If
            ' ---------------------------------------------------------------------------------------------------------------

            If IsfrmSystemstatusLoaded = True Then
                frmSystemstatus.FormularInitialisieren()
            End If
            ' The busy flag and the WiFi menu states are set again after the status form refresh.
            Variable.InitialisierenSysBusy = False
            Me.mnuWifiTCPClient.Enabled = True
            Me.mnuWiFi.Enabled = True And Not Variable.InitialisierenSysBusy
            Me.mnuWiFiSettings.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy
            Me.mnuWifiDisableUSB.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy
            ' Clears the flag that mnuInitialisieren_Click sets.
            InitAfterDevDisconnect = False

        End If

        ' This step runs even when the device branch above was skipped, and it is the only place
        ' that clears InitialisierenSysWifiBusy.
        If Variable.IsfrmBluetoothSettingsLoaded Then
            frmBluetoothSettings.SetBTModeFlag()
            Variable.InitialisierenSysWifiBusy = False

        End If

    End Sub


    ''' <summary>
    ''' Verbunden picks the connected or disconnected look: which bullet is green or red, and which
    ''' menus can be used.
    ''' </summary>
    Public Sub InitBullets(ByVal Verbunden As Boolean)
        ' *************************
        Dim GrauBMP As Bitmap = My.Resources.GrayBulett16x16x256

        Dim RotBMP As Bitmap = My.Resources.RedBulett16x16x256

        Dim GruenBMP As Bitmap = My.Resources.GreenBulett16x16x256
        ' *************************

        Select Case Verbunden
            Case True
                Me.tsslblUSBRed.Image = CType(GrauBMP, Image)
                Me.tsslblUSBGreen.Image = CType(GruenBMP, Image)
                Me.InitilizeTSMItem.Enabled = True

                blnBullets = True
                ' The init and WiFi items open only when no initialisation is running, and the
                ' virtual interface is locked while a device is connected.
                Me.mnuInitialisieren.Enabled = True And Not Variable.InitialisierenSysBusy
                Me.mnuWiFiSettings.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy
                Me.mnuWifiDisableUSB.Enabled = Variable.WifiEnabled And Not Variable.InitialisierenSysBusy
                Me.mnuVirtualInterface.Enabled = False


            Case False
                Me.tsslblUSBRed.Image = CType(RotBMP, Image)
                Me.tsslblUSBGreen.Image = CType(GrauBMP, Image)
                Me.InitilizeTSMItem.Enabled = False
                blnBullets = False
                ' When disconnected, every channel label and icon gets the background colour of
                ' lblZwischen.
                lblK1.BackColor = lblZwischen.BackColor
                lblK1Icon.BackColor = lblZwischen.BackColor
                lblK2.BackColor = lblZwischen.BackColor
                lblK2Icon.BackColor = lblZwischen.BackColor
                lblK3.BackColor = lblZwischen.BackColor
                lblK3Icon.BackColor = lblZwischen.BackColor
                lblK4.BackColor = lblZwischen.BackColor
                lblK4Icon.BackColor = lblZwischen.BackColor
                lblK5.BackColor = lblZwischen.BackColor
                lblK5Icon.BackColor = lblZwischen.BackColor
                lblK6.BackColor = lblZwischen.BackColor
                lblK6Icon.BackColor = lblZwischen.BackColor

                ' Re-initialising stays possible without USB only while WiFi is connected, and the
                ' virtual interface opens only when the TCP client is not connected.
                Me.mnuInitialisieren.Enabled = WifiConnected
                Me.mnuWiFi.Enabled = False
                Me.mnuWiFiSettings.Enabled = False
                Me.mnuWifiDisableUSB.Enabled = False
                If Not WifiTCPClientConnected Then Me.mnuVirtualInterface.Enabled = True

        End Select
    End Sub

    ''' <summary>
    ''' A channel counts as connected when the numeric value of its type text is at most 200, e.g.
    ''' "12" gives the OK icon and DeviceIsConnected True, "255" gives the cancel icon and False.
    ''' </summary>
    Public Sub InitDeviceStatus()

        Dim BulettNOOK As New Bitmap(My.Resources.Cancel16x16x256)
        Dim BulettOK As New Bitmap(My.Resources.OK16x16x256)
        Dim m_txtemp As String = ""

        Select Case Fehler
            Case 0
                If Val(typKanal1) > 200 Then
                    Me.lblK1Icon.Image = BulettNOOK
                    DeviceIsConnected(1) = False
                Else
                    Me.lblK1Icon.Image = BulettOK
                    DeviceIsConnected(1) = True
                End If
                If Val(typKanal2) > 200 Then
                    Me.lblK2Icon.Image = BulettNOOK
                    DeviceIsConnected(2) = False
                Else
                    Me.lblK2Icon.Image = BulettOK
                    DeviceIsConnected(2) = True
                End If
                If Val(typKanal3) > 200 Then
                    Me.lblK3Icon.Image = BulettNOOK
                    DeviceIsConnected(3) = False
                Else
                    Me.lblK3Icon.Image = BulettOK
                    DeviceIsConnected(3) = True
                End If
                If Val(typKanal4) > 200 Then
                    Me.lblK4Icon.Image = BulettNOOK
                    DeviceIsConnected(4) = False
                Else
                    Me.lblK4Icon.Image = BulettOK
                    DeviceIsConnected(4) = True
                End If
                If Val(typKanal5) > 200 Then
                    Me.lblK5Icon.Image = BulettNOOK
                    DeviceIsConnected(5) = False
                Else
                    Me.lblK5Icon.Image = BulettOK
                    DeviceIsConnected(5) = True
                End If
                If Val(typKanal6) > 200 Then
                    Me.lblK6Icon.Image = BulettNOOK
                    DeviceIsConnected(6) = False
                Else
                    Me.lblK6Icon.Image = BulettOK
                    DeviceIsConnected(6) = True
                End If
            ' With an error but an active WiFi link, the channels are judged exactly as in Case 0.
            Case Else

                If WifiConnected = True Then
                    If Val(typKanal1) > 200 Then
                        Me.lblK1Icon.Image = BulettNOOK
                        DeviceIsConnected(1) = False
                    Else
                        Me.lblK1Icon.Image = BulettOK
                        DeviceIsConnected(1) = True
                    End If
                    If Val(typKanal2) > 200 Then
                        Me.lblK2Icon.Image = BulettNOOK
                        DeviceIsConnected(2) = False
                    Else
                        Me.lblK2Icon.Image = BulettOK
                        DeviceIsConnected(2) = True
                    End If
                    If Val(typKanal3) > 200 Then
                        Me.lblK3Icon.Image = BulettNOOK
                        DeviceIsConnected(3) = False
                    Else
                        Me.lblK3Icon.Image = BulettOK
                        DeviceIsConnected(3) = True
                    End If
                    If Val(typKanal4) > 200 Then
                        Me.lblK4Icon.Image = BulettNOOK
                        DeviceIsConnected(4) = False
                    Else
                        Me.lblK4Icon.Image = BulettOK
                        DeviceIsConnected(4) = True
                    End If
                    If Val(typKanal5) > 200 Then
                        Me.lblK5Icon.Image = BulettNOOK
                        DeviceIsConnected(5) = False
                    Else
                        Me.lblK5Icon.Image = BulettOK
                        DeviceIsConnected(5) = True
                    End If
                    If Val(typKanal6) > 200 Then
                        Me.lblK6Icon.Image = BulettNOOK
                        DeviceIsConnected(6) = False
                    Else
                        Me.lblK6Icon.Image = BulettOK
                        DeviceIsConnected(6) = True
                    End If
                Else
                    ' With an error and no WiFi, every icon shows cancel and IsAdaptorConnected 2
                    ' to 7 are cleared for channels 1 to 6, while DeviceIsConnected keeps its old
                    ' values.
                    Me.lblK1Icon.Image = BulettNOOK
                    Me.lblK2Icon.Image = BulettNOOK
                    Me.lblK3Icon.Image = BulettNOOK
                    Me.lblK4Icon.Image = BulettNOOK
                    Me.lblK5Icon.Image = BulettNOOK
                    Me.lblK6Icon.Image = BulettNOOK
                    myServer.IsAdaptorConnected(2) = False ' 09.02.2013
                    myServer.IsAdaptorConnected(3) = False ' 09.02.2013
                    myServer.IsAdaptorConnected(4) = False ' 09.02.2013
                    myServer.IsAdaptorConnected(5) = False ' 09.02.2013
                    myServer.IsAdaptorConnected(6) = False ' 09.02.2013
                    myServer.IsAdaptorConnected(7) = False ' 09.02.2013

                End If
        End Select
    End Sub

#Region "Threads"

    ''' <summary>
    ''' Polling loop of the USB worker: each pass waits ConstantAbtastPause ms, runs the traffic
    ''' manager and reports progress until ExitThread is set.
    ''' </summary>
    Private Sub th_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            System.Threading.Thread.CurrentThread.Priority = ThreadPriority.Highest    ' 04.11.2010
            Do

                If ExitThread Then Exit Do
                ' EmfangenRequest is always the opposite of TypRequest.
                If Not TypRequest Then EmfangenRequest = True Else EmfangenRequest = False
                Thread.Sleep(Variable.ConstantAbtastPause)
                Application.DoEvents()
                If WifiConnected Then
                    ' Under WiFi the traffic manager runs at most once per WifiSamplePause ms,
                    ' with 10,000 ticks per ms, e.g. 50 ms means 500,000 ticks since TrafficTimer.
                    If DateTime.Now.Ticks > TrafficTimer + WifiSamplePause * 10000 Then
                        TrafficTimer = DateTime.Now.Ticks
                        STEUERFUNKTION.TrafficManager()
                    End If
                Else
                    STEUERFUNKTION.TrafficManager()
                End If

                ' ProgressChanged is raised on the thread that started the worker, so
                ' th_ProgressChanged receives intReport and strReport there.
                USBThread.ReportProgress(Variable.intReport, Variable.strReport)

            Loop
            ' e.Cancel is set only when CancelAsync was called; a stop by ExitThread alone ends
            ' the run as completed.
            If USBThread.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ' Any exception ends the worker after showing its message, and the loop does not
            ' restart by itself.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region


End Class
