Partial Class MDIMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIMain))
        Me.lblProgressbar3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuDatei = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpeichern = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinie = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSchliessen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUSBverbinden = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWifiTCPClient = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInitialisieren = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieEG = New System.Windows.Forms.ToolStripSeparator
        Me.mnuInputKonfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVirtualInterface = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSerialPort = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuWiFi = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWiFiSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWifiDisableUSB = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieBT = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOnScreenKeyboard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProzessor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKeyboard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKeyKanal1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKeyKanal2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKeyKanal3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKeyKanal4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKeyKanal5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKeyKanal6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieKB = New System.Windows.Forms.ToolStripSeparator
        Me.mnuKeyboardKonfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClbKanal1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClbKanal2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClbKanal3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClbKanal4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClbKanal5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClbKanal6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileKanal1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileKanal2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileKanal3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileKanal4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileKanal5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileKanal6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieFileOutput = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileKonfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExcelStart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieExcel = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExcelKonfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpeech = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpeechKanal1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpeechKanal2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpeechKanal3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpeechKanal4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpeechKanal5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSpeechKanal6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoCapture = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAnzeige = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKanal1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKanal2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKanal3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKanal4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKanal5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKanal6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieDK = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOberschlitten = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVirtualDisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVD1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVD2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVD3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVD4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVD5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVD6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVDKonfig = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDisplayKonfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieDB = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDisplayBedienfeld = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDrehzahlmesser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSensor1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSensor2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieDZ = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDrehzahlKonfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCNC = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReferenz = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZeroOnCaptureK1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZeroOnCaptureK2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZeroOnCaptureK3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZeroOnCaptureK4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZeroOnCaptureK5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZeroOnCaptureK6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMach3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCSVImport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExcellon = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLinearesMuster = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKreismuster = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieCK = New System.Windows.Forms.ToolStripSeparator
        Me.mnuKegelberechnung = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMidpointFinder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCircleCenterFinder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMeasurAngle = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMeasurLength = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennliniePG = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPantograph = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCamera = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBackground = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieHelp1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuShortCuts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnableShortCuts = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSpeechRecognition = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEmulator = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieEmulator = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHilfe1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTrennlinieHelp2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tsslblUSB = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslblUSBRed = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslblUSBGreen = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslblWifi = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslblWifiStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslblSpeechRecognition = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslblSpeechRecognitionStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslblSpeechRecognitionLanguage = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblZwischen = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblInputPorts = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK1Icon = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProgressbar1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK2Icon = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProgressbar2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK3Icon = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK4Icon = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProgressbar4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK5Icon = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProgressbar5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblK6Icon = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProgressbar6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenTSMItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InitilizeTSMItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseTSMItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MainMenu1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblProgressbar3
        '
        Me.lblProgressbar3.AutoSize = False
        Me.lblProgressbar3.BackColor = System.Drawing.SystemColors.Control
        Me.lblProgressbar3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgressbar3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblProgressbar3.Margin = New System.Windows.Forms.Padding(2, 3, 0, 3)
        Me.lblProgressbar3.Name = "lblProgressbar3"
        Me.lblProgressbar3.Size = New System.Drawing.Size(3, 18)
        '
        'MainMenu1
        '
        Me.MainMenu1.AutoSize = False
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatei, Me.mnuInput, Me.mnuProzessor, Me.mnuOutput, Me.mnuAnzeige, Me.mnuDrehzahlmesser, Me.mnuCNC, Me.mnuIO, Me.mnuCamera, Me.mnuHilfe})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(658, 24)
        Me.MainMenu1.TabIndex = 6
        '
        'mnuDatei
        '
        Me.mnuDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuSpeichern, Me.mnuTrennlinie, Me.mnuSchliessen})
        Me.mnuDatei.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuDatei.Name = "mnuDatei"
        Me.mnuDatei.Size = New System.Drawing.Size(46, 20)
        Me.mnuDatei.Text = "&Datei"
        '
        'mnuOpen
        '
        Me.mnuOpen.Image = CType(resources.GetObject("mnuOpen.Image"), System.Drawing.Image)
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(200, 22)
        Me.mnuOpen.Text = "Einstellungen &Öffnen"
        '
        'mnuSpeichern
        '
        Me.mnuSpeichern.Image = CType(resources.GetObject("mnuSpeichern.Image"), System.Drawing.Image)
        Me.mnuSpeichern.Name = "mnuSpeichern"
        Me.mnuSpeichern.Size = New System.Drawing.Size(200, 22)
        Me.mnuSpeichern.Text = "Einstellungen &Speichern"
        '
        'mnuTrennlinie
        '
        Me.mnuTrennlinie.Name = "mnuTrennlinie"
        Me.mnuTrennlinie.Size = New System.Drawing.Size(197, 6)
        '
        'mnuSchliessen
        '
        Me.mnuSchliessen.Name = "mnuSchliessen"
        Me.mnuSchliessen.Size = New System.Drawing.Size(200, 22)
        Me.mnuSchliessen.Text = " Sch&liessen"
        '
        'mnuInput
        '
        Me.mnuInput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUSBverbinden, Me.mnuWifiTCPClient, Me.mnuInitialisieren, Me.mnuTrennlinieEG, Me.mnuInputKonfig, Me.mnuVirtualInterface, Me.ToolStripSeparator4, Me.mnuSerialPort, Me.ToolStripSeparator7, Me.mnuWiFi, Me.mnuWiFiSettings, Me.mnuWifiDisableUSB, Me.mnuTrennlinieBT, Me.mnuOnScreenKeyboard})
        Me.mnuInput.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuInput.Name = "mnuInput"
        Me.mnuInput.Size = New System.Drawing.Size(94, 20)
        Me.mnuInput.Text = "&Eingabegeräte"
        '
        'mnuUSBverbinden
        '
        Me.mnuUSBverbinden.Name = "mnuUSBverbinden"
        Me.mnuUSBverbinden.Size = New System.Drawing.Size(181, 22)
        Me.mnuUSBverbinden.Text = "USB &Verbinden"
        '
        'mnuWifiTCPClient
        '
        Me.mnuWifiTCPClient.Name = "mnuWifiTCPClient"
        Me.mnuWifiTCPClient.Size = New System.Drawing.Size(181, 22)
        Me.mnuWifiTCPClient.Text = "T&CP/IP Client"
        '
        'mnuInitialisieren
        '
        Me.mnuInitialisieren.Image = CType(resources.GetObject("mnuInitialisieren.Image"), System.Drawing.Image)
        Me.mnuInitialisieren.Name = "mnuInitialisieren"
        Me.mnuInitialisieren.Size = New System.Drawing.Size(181, 22)
        Me.mnuInitialisieren.Text = "&Initialisieren"
        '
        'mnuTrennlinieEG
        '
        Me.mnuTrennlinieEG.Name = "mnuTrennlinieEG"
        Me.mnuTrennlinieEG.Size = New System.Drawing.Size(178, 6)
        '
        'mnuInputKonfig
        '
        Me.mnuInputKonfig.Image = CType(resources.GetObject("mnuInputKonfig.Image"), System.Drawing.Image)
        Me.mnuInputKonfig.Name = "mnuInputKonfig"
        Me.mnuInputKonfig.Size = New System.Drawing.Size(181, 22)
        Me.mnuInputKonfig.Text = " Konfiguration"
        '
        'mnuVirtualInterface
        '
        Me.mnuVirtualInterface.Image = CType(resources.GetObject("mnuVirtualInterface.Image"), System.Drawing.Image)
        Me.mnuVirtualInterface.Name = "mnuVirtualInterface"
        Me.mnuVirtualInterface.Size = New System.Drawing.Size(181, 22)
        Me.mnuVirtualInterface.Text = "Virtuelles Interface"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(178, 6)
        '
        'mnuSerialPort
        '
        Me.mnuSerialPort.Image = My.Resources.Resources.IOIOI
        Me.mnuSerialPort.Name = "mnuSerialPort"
        Me.mnuSerialPort.Size = New System.Drawing.Size(181, 22)
        Me.mnuSerialPort.Text = "COM Port"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(178, 6)
        '
        'mnuWiFi
        '
        Me.mnuWiFi.Image = CType(resources.GetObject("mnuWiFi.Image"), System.Drawing.Image)
        Me.mnuWiFi.Name = "mnuWiFi"
        Me.mnuWiFi.Size = New System.Drawing.Size(181, 22)
        Me.mnuWiFi.Text = "WiFi"
        Me.mnuWiFi.Visible = False
        '
        'mnuWiFiSettings
        '
        Me.mnuWiFiSettings.Name = "mnuWiFiSettings"
        Me.mnuWiFiSettings.Size = New System.Drawing.Size(181, 22)
        Me.mnuWiFiSettings.Text = "WiFi Settings"
        Me.mnuWiFiSettings.Visible = False
        '
        'mnuWifiDisableUSB
        '
        Me.mnuWifiDisableUSB.Name = "mnuWifiDisableUSB"
        Me.mnuWifiDisableUSB.Size = New System.Drawing.Size(181, 22)
        Me.mnuWifiDisableUSB.Text = "USB Ausschalten"
        '
        'mnuTrennlinieBT
        '
        Me.mnuTrennlinieBT.Name = "mnuTrennlinieBT"
        Me.mnuTrennlinieBT.Size = New System.Drawing.Size(178, 6)
        Me.mnuTrennlinieBT.Visible = False
        '
        'mnuOnScreenKeyboard
        '
        Me.mnuOnScreenKeyboard.Name = "mnuOnScreenKeyboard"
        Me.mnuOnScreenKeyboard.Size = New System.Drawing.Size(181, 22)
        Me.mnuOnScreenKeyboard.Text = "On Screen Ke&yboard"
        '
        'mnuProzessor
        '
        Me.mnuProzessor.Name = "mnuProzessor"
        Me.mnuProzessor.Size = New System.Drawing.Size(69, 20)
        Me.mnuProzessor.Text = "&Prozessor"
        '
        'mnuOutput
        '
        Me.mnuOutput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKeyboard, Me.mnuClipboard, Me.mnuFileOutput, Me.mnuExcel, Me.mnuSpeech, Me.mnuAutoCapture})
        Me.mnuOutput.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuOutput.Name = "mnuOutput"
        Me.mnuOutput.Size = New System.Drawing.Size(98, 20)
        Me.mnuOutput.Text = "&Ausgabegeräte"
        '
        'mnuKeyboard
        '
        Me.mnuKeyboard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKeyKanal1, Me.mnuKeyKanal2, Me.mnuKeyKanal3, Me.mnuKeyKanal4, Me.mnuKeyKanal5, Me.mnuKeyKanal6, Me.mnuTrennlinieKB, Me.mnuKeyboardKonfig})
        Me.mnuKeyboard.Name = "mnuKeyboard"
        Me.mnuKeyboard.Size = New System.Drawing.Size(172, 22)
        Me.mnuKeyboard.Text = "&Keyboardemulator"
        '
        'mnuKeyKanal1
        '
        Me.mnuKeyKanal1.Name = "mnuKeyKanal1"
        Me.mnuKeyKanal1.Size = New System.Drawing.Size(147, 22)
        Me.mnuKeyKanal1.Text = "Kanal &1"
        '
        'mnuKeyKanal2
        '
        Me.mnuKeyKanal2.Name = "mnuKeyKanal2"
        Me.mnuKeyKanal2.Size = New System.Drawing.Size(147, 22)
        Me.mnuKeyKanal2.Text = "Kanal &2"
        '
        'mnuKeyKanal3
        '
        Me.mnuKeyKanal3.Name = "mnuKeyKanal3"
        Me.mnuKeyKanal3.Size = New System.Drawing.Size(147, 22)
        Me.mnuKeyKanal3.Text = "Kanal &3"
        '
        'mnuKeyKanal4
        '
        Me.mnuKeyKanal4.Name = "mnuKeyKanal4"
        Me.mnuKeyKanal4.Size = New System.Drawing.Size(147, 22)
        Me.mnuKeyKanal4.Text = "Kanal &4"
        '
        'mnuKeyKanal5
        '
        Me.mnuKeyKanal5.Name = "mnuKeyKanal5"
        Me.mnuKeyKanal5.Size = New System.Drawing.Size(147, 22)
        Me.mnuKeyKanal5.Text = "Kanal &5"
        '
        'mnuKeyKanal6
        '
        Me.mnuKeyKanal6.Name = "mnuKeyKanal6"
        Me.mnuKeyKanal6.Size = New System.Drawing.Size(147, 22)
        Me.mnuKeyKanal6.Text = "Kanal &6"
        '
        'mnuTrennlinieKB
        '
        Me.mnuTrennlinieKB.Name = "mnuTrennlinieKB"
        Me.mnuTrennlinieKB.Size = New System.Drawing.Size(144, 6)
        '
        'mnuKeyboardKonfig
        '
        Me.mnuKeyboardKonfig.Image = CType(resources.GetObject("mnuKeyboardKonfig.Image"), System.Drawing.Image)
        Me.mnuKeyboardKonfig.Name = "mnuKeyboardKonfig"
        Me.mnuKeyboardKonfig.Size = New System.Drawing.Size(147, 22)
        Me.mnuKeyboardKonfig.Text = "&Konfiguration"
        '
        'mnuClipboard
        '
        Me.mnuClipboard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClbKanal1, Me.mnuClbKanal2, Me.mnuClbKanal3, Me.mnuClbKanal4, Me.mnuClbKanal5, Me.mnuClbKanal6})
        Me.mnuClipboard.Image = CType(resources.GetObject("mnuClipboard.Image"), System.Drawing.Image)
        Me.mnuClipboard.Name = "mnuClipboard"
        Me.mnuClipboard.Size = New System.Drawing.Size(172, 22)
        Me.mnuClipboard.Text = "&Zwischenablage"
        '
        'mnuClbKanal1
        '
        Me.mnuClbKanal1.Name = "mnuClbKanal1"
        Me.mnuClbKanal1.Size = New System.Drawing.Size(112, 22)
        Me.mnuClbKanal1.Text = "Kanal &1"
        '
        'mnuClbKanal2
        '
        Me.mnuClbKanal2.Name = "mnuClbKanal2"
        Me.mnuClbKanal2.Size = New System.Drawing.Size(112, 22)
        Me.mnuClbKanal2.Text = "Kanal &2"
        '
        'mnuClbKanal3
        '
        Me.mnuClbKanal3.Name = "mnuClbKanal3"
        Me.mnuClbKanal3.Size = New System.Drawing.Size(112, 22)
        Me.mnuClbKanal3.Text = "Kanal &3"
        '
        'mnuClbKanal4
        '
        Me.mnuClbKanal4.Name = "mnuClbKanal4"
        Me.mnuClbKanal4.Size = New System.Drawing.Size(112, 22)
        Me.mnuClbKanal4.Text = "Kanal &4"
        '
        'mnuClbKanal5
        '
        Me.mnuClbKanal5.Name = "mnuClbKanal5"
        Me.mnuClbKanal5.Size = New System.Drawing.Size(112, 22)
        Me.mnuClbKanal5.Text = "Kanal &5"
        '
        'mnuClbKanal6
        '
        Me.mnuClbKanal6.Name = "mnuClbKanal6"
        Me.mnuClbKanal6.Size = New System.Drawing.Size(112, 22)
        Me.mnuClbKanal6.Text = "Kanal &6"
        '
        'mnuFileOutput
        '
        Me.mnuFileOutput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileKanal1, Me.mnuFileKanal2, Me.mnuFileKanal3, Me.mnuFileKanal4, Me.mnuFileKanal5, Me.mnuFileKanal6, Me.mnuTrennlinieFileOutput, Me.mnuFileKonfig})
        Me.mnuFileOutput.Name = "mnuFileOutput"
        Me.mnuFileOutput.Size = New System.Drawing.Size(172, 22)
        Me.mnuFileOutput.Text = "Da&tei"
        '
        'mnuFileKanal1
        '
        Me.mnuFileKanal1.Name = "mnuFileKanal1"
        Me.mnuFileKanal1.Size = New System.Drawing.Size(147, 22)
        Me.mnuFileKanal1.Text = "Kanal &1"
        '
        'mnuFileKanal2
        '
        Me.mnuFileKanal2.Name = "mnuFileKanal2"
        Me.mnuFileKanal2.Size = New System.Drawing.Size(147, 22)
        Me.mnuFileKanal2.Text = "Kanal &2"
        '
        'mnuFileKanal3
        '
        Me.mnuFileKanal3.Name = "mnuFileKanal3"
        Me.mnuFileKanal3.Size = New System.Drawing.Size(147, 22)
        Me.mnuFileKanal3.Text = "Kanal &3"
        '
        'mnuFileKanal4
        '
        Me.mnuFileKanal4.Name = "mnuFileKanal4"
        Me.mnuFileKanal4.Size = New System.Drawing.Size(147, 22)
        Me.mnuFileKanal4.Text = "Kanal &4"
        '
        'mnuFileKanal5
        '
        Me.mnuFileKanal5.Name = "mnuFileKanal5"
        Me.mnuFileKanal5.Size = New System.Drawing.Size(147, 22)
        Me.mnuFileKanal5.Text = "Kanal &5"
        '
        'mnuFileKanal6
        '
        Me.mnuFileKanal6.Name = "mnuFileKanal6"
        Me.mnuFileKanal6.Size = New System.Drawing.Size(147, 22)
        Me.mnuFileKanal6.Text = "Kanal &6"
        '
        'mnuTrennlinieFileOutput
        '
        Me.mnuTrennlinieFileOutput.Name = "mnuTrennlinieFileOutput"
        Me.mnuTrennlinieFileOutput.Size = New System.Drawing.Size(144, 6)
        '
        'mnuFileKonfig
        '
        Me.mnuFileKonfig.Image = CType(resources.GetObject("mnuFileKonfig.Image"), System.Drawing.Image)
        Me.mnuFileKonfig.Name = "mnuFileKonfig"
        Me.mnuFileKonfig.Size = New System.Drawing.Size(147, 22)
        Me.mnuFileKonfig.Text = "&Konfiguration"
        '
        'mnuExcel
        '
        Me.mnuExcel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExcelStart, Me.mnuTrennlinieExcel, Me.mnuExcelKonfig})
        Me.mnuExcel.Image = CType(resources.GetObject("mnuExcel.Image"), System.Drawing.Image)
        Me.mnuExcel.Name = "mnuExcel"
        Me.mnuExcel.Size = New System.Drawing.Size(172, 22)
        Me.mnuExcel.Text = "E&xcel"
        '
        'mnuExcelStart
        '
        Me.mnuExcelStart.Image = CType(resources.GetObject("mnuExcelStart.Image"), System.Drawing.Image)
        Me.mnuExcelStart.Name = "mnuExcelStart"
        Me.mnuExcelStart.Size = New System.Drawing.Size(150, 22)
        Me.mnuExcelStart.Text = " E&xel Starten"
        '
        'mnuTrennlinieExcel
        '
        Me.mnuTrennlinieExcel.Name = "mnuTrennlinieExcel"
        Me.mnuTrennlinieExcel.Size = New System.Drawing.Size(147, 6)
        '
        'mnuExcelKonfig
        '
        Me.mnuExcelKonfig.Image = CType(resources.GetObject("mnuExcelKonfig.Image"), System.Drawing.Image)
        Me.mnuExcelKonfig.Name = "mnuExcelKonfig"
        Me.mnuExcelKonfig.Size = New System.Drawing.Size(150, 22)
        Me.mnuExcelKonfig.Text = " &Konfiguration"
        '
        'mnuSpeech
        '
        Me.mnuSpeech.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSpeechKanal1, Me.mnuSpeechKanal2, Me.mnuSpeechKanal3, Me.mnuSpeechKanal4, Me.mnuSpeechKanal5, Me.mnuSpeechKanal6})
        Me.mnuSpeech.Image = CType(resources.GetObject("mnuSpeech.Image"), System.Drawing.Image)
        Me.mnuSpeech.Name = "mnuSpeech"
        Me.mnuSpeech.Size = New System.Drawing.Size(172, 22)
        Me.mnuSpeech.Text = "&Sprachausgabe"
        '
        'mnuSpeechKanal1
        '
        Me.mnuSpeechKanal1.Name = "mnuSpeechKanal1"
        Me.mnuSpeechKanal1.Size = New System.Drawing.Size(112, 22)
        Me.mnuSpeechKanal1.Text = "Kanal &1"
        '
        'mnuSpeechKanal2
        '
        Me.mnuSpeechKanal2.Name = "mnuSpeechKanal2"
        Me.mnuSpeechKanal2.Size = New System.Drawing.Size(112, 22)
        Me.mnuSpeechKanal2.Text = "Kanal &2"
        '
        'mnuSpeechKanal3
        '
        Me.mnuSpeechKanal3.Name = "mnuSpeechKanal3"
        Me.mnuSpeechKanal3.Size = New System.Drawing.Size(112, 22)
        Me.mnuSpeechKanal3.Text = "Kanal &3"
        '
        'mnuSpeechKanal4
        '
        Me.mnuSpeechKanal4.Name = "mnuSpeechKanal4"
        Me.mnuSpeechKanal4.Size = New System.Drawing.Size(112, 22)
        Me.mnuSpeechKanal4.Text = "Kanal &4"
        '
        'mnuSpeechKanal5
        '
        Me.mnuSpeechKanal5.Name = "mnuSpeechKanal5"
        Me.mnuSpeechKanal5.Size = New System.Drawing.Size(112, 22)
        Me.mnuSpeechKanal5.Text = "Kanal &5"
        '
        'mnuSpeechKanal6
        '
        Me.mnuSpeechKanal6.Name = "mnuSpeechKanal6"
        Me.mnuSpeechKanal6.Size = New System.Drawing.Size(112, 22)
        Me.mnuSpeechKanal6.Text = "Kanal &6"
        '
        'mnuAutoCapture
        '
        Me.mnuAutoCapture.Image = CType(resources.GetObject("mnuAutoCapture.Image"), System.Drawing.Image)
        Me.mnuAutoCapture.Name = "mnuAutoCapture"
        Me.mnuAutoCapture.Size = New System.Drawing.Size(172, 22)
        Me.mnuAutoCapture.Text = ".cs&v - Datei"
        '
        'mnuAnzeige
        '
        Me.mnuAnzeige.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKanal1, Me.mnuKanal2, Me.mnuKanal3, Me.mnuKanal4, Me.mnuKanal5, Me.mnuKanal6, Me.mnuTrennlinieDK, Me.mnuOberschlitten, Me.ToolStripSeparator5, Me.mnuVirtualDisplay, Me.ToolStripSeparator2, Me.mnuDisplayKonfig, Me.mnuTrennlinieDB, Me.mnuDisplayBedienfeld})
        Me.mnuAnzeige.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuAnzeige.Name = "mnuAnzeige"
        Me.mnuAnzeige.Size = New System.Drawing.Size(57, 20)
        Me.mnuAnzeige.Text = "Displa&y"
        '
        'mnuKanal1
        '
        Me.mnuKanal1.Name = "mnuKanal1"
        Me.mnuKanal1.Size = New System.Drawing.Size(150, 22)
        Me.mnuKanal1.Text = "Kanal &1"
        '
        'mnuKanal2
        '
        Me.mnuKanal2.Name = "mnuKanal2"
        Me.mnuKanal2.Size = New System.Drawing.Size(150, 22)
        Me.mnuKanal2.Text = "Kanal &2"
        '
        'mnuKanal3
        '
        Me.mnuKanal3.Name = "mnuKanal3"
        Me.mnuKanal3.Size = New System.Drawing.Size(150, 22)
        Me.mnuKanal3.Text = "Kanal &3"
        '
        'mnuKanal4
        '
        Me.mnuKanal4.Name = "mnuKanal4"
        Me.mnuKanal4.Size = New System.Drawing.Size(150, 22)
        Me.mnuKanal4.Text = "Kanal &4"
        '
        'mnuKanal5
        '
        Me.mnuKanal5.Name = "mnuKanal5"
        Me.mnuKanal5.Size = New System.Drawing.Size(150, 22)
        Me.mnuKanal5.Text = "Kanal &5"
        '
        'mnuKanal6
        '
        Me.mnuKanal6.Name = "mnuKanal6"
        Me.mnuKanal6.Size = New System.Drawing.Size(150, 22)
        Me.mnuKanal6.Text = "Kanal &6"
        '
        'mnuTrennlinieDK
        '
        Me.mnuTrennlinieDK.Name = "mnuTrennlinieDK"
        Me.mnuTrennlinieDK.Size = New System.Drawing.Size(147, 6)
        '
        'mnuOberschlitten
        '
        Me.mnuOberschlitten.Name = "mnuOberschlitten"
        Me.mnuOberschlitten.Size = New System.Drawing.Size(150, 22)
        Me.mnuOberschlitten.Text = "Oberschlitten"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(147, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'mnuVirtualDisplay
        '
        Me.mnuVirtualDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVD1, Me.mnuVD2, Me.mnuVD3, Me.mnuVD4, Me.mnuVD5, Me.mnuVD6, Me.ToolStripSeparator6, Me.mnuVDKonfig})
        Me.mnuVirtualDisplay.Name = "mnuVirtualDisplay"
        Me.mnuVirtualDisplay.Size = New System.Drawing.Size(150, 22)
        Me.mnuVirtualDisplay.Text = "&Virtual Display"
        Me.mnuVirtualDisplay.Visible = False
        '
        'mnuVD1
        '
        Me.mnuVD1.Name = "mnuVD1"
        Me.mnuVD1.Size = New System.Drawing.Size(165, 22)
        Me.mnuVD1.Text = "VD &1"
        '
        'mnuVD2
        '
        Me.mnuVD2.Name = "mnuVD2"
        Me.mnuVD2.Size = New System.Drawing.Size(165, 22)
        Me.mnuVD2.Text = "VD &2"
        '
        'mnuVD3
        '
        Me.mnuVD3.Name = "mnuVD3"
        Me.mnuVD3.Size = New System.Drawing.Size(165, 22)
        Me.mnuVD3.Text = "VD &3"
        '
        'mnuVD4
        '
        Me.mnuVD4.Name = "mnuVD4"
        Me.mnuVD4.Size = New System.Drawing.Size(165, 22)
        Me.mnuVD4.Text = "VD &4"
        '
        'mnuVD5
        '
        Me.mnuVD5.Name = "mnuVD5"
        Me.mnuVD5.Size = New System.Drawing.Size(165, 22)
        Me.mnuVD5.Text = "VD &5"
        '
        'mnuVD6
        '
        Me.mnuVD6.Name = "mnuVD6"
        Me.mnuVD6.Size = New System.Drawing.Size(165, 22)
        Me.mnuVD6.Text = "VD &6"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(162, 6)
        '
        'mnuVDKonfig
        '
        Me.mnuVDKonfig.Image = My.Resources.Resources.DisplayKonfig
        Me.mnuVDKonfig.Name = "mnuVDKonfig"
        Me.mnuVDKonfig.Size = New System.Drawing.Size(165, 22)
        Me.mnuVDKonfig.Text = "VD Konfiguration"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(147, 6)
        '
        'mnuDisplayKonfig
        '
        Me.mnuDisplayKonfig.Image = CType(resources.GetObject("mnuDisplayKonfig.Image"), System.Drawing.Image)
        Me.mnuDisplayKonfig.Name = "mnuDisplayKonfig"
        Me.mnuDisplayKonfig.Size = New System.Drawing.Size(150, 22)
        Me.mnuDisplayKonfig.Text = " &Konfiguration"
        '
        'mnuTrennlinieDB
        '
        Me.mnuTrennlinieDB.Name = "mnuTrennlinieDB"
        Me.mnuTrennlinieDB.Size = New System.Drawing.Size(147, 6)
        '
        'mnuDisplayBedienfeld
        '
        Me.mnuDisplayBedienfeld.Image = CType(resources.GetObject("mnuDisplayBedienfeld.Image"), System.Drawing.Image)
        Me.mnuDisplayBedienfeld.Name = "mnuDisplayBedienfeld"
        Me.mnuDisplayBedienfeld.Size = New System.Drawing.Size(150, 22)
        Me.mnuDisplayBedienfeld.Text = "&Bedienfeld"
        '
        'mnuDrehzahlmesser
        '
        Me.mnuDrehzahlmesser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSensor1, Me.mnuSensor2, Me.mnuTrennlinieDZ, Me.mnuDrehzahlKonfig})
        Me.mnuDrehzahlmesser.Name = "mnuDrehzahlmesser"
        Me.mnuDrehzahlmesser.Size = New System.Drawing.Size(102, 20)
        Me.mnuDrehzahlmesser.Text = "Dreh&zahlmesser"
        '
        'mnuSensor1
        '
        Me.mnuSensor1.Name = "mnuSensor1"
        Me.mnuSensor1.Size = New System.Drawing.Size(147, 22)
        Me.mnuSensor1.Text = "Sensor &1"
        '
        'mnuSensor2
        '
        Me.mnuSensor2.Name = "mnuSensor2"
        Me.mnuSensor2.Size = New System.Drawing.Size(147, 22)
        Me.mnuSensor2.Text = "Sensor &2"
        '
        'mnuTrennlinieDZ
        '
        Me.mnuTrennlinieDZ.Name = "mnuTrennlinieDZ"
        Me.mnuTrennlinieDZ.Size = New System.Drawing.Size(144, 6)
        '
        'mnuDrehzahlKonfig
        '
        Me.mnuDrehzahlKonfig.Image = CType(resources.GetObject("mnuDrehzahlKonfig.Image"), System.Drawing.Image)
        Me.mnuDrehzahlKonfig.Name = "mnuDrehzahlKonfig"
        Me.mnuDrehzahlKonfig.Size = New System.Drawing.Size(147, 22)
        Me.mnuDrehzahlKonfig.Text = "&Konfiguration"
        '
        'mnuCNC
        '
        Me.mnuCNC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReferenz, Me.mnuMach3, Me.mnuCSVImport, Me.mnuExcellon, Me.mnuLinearesMuster, Me.mnuKreismuster, Me.mnuTrennlinieCK, Me.mnuKegelberechnung, Me.mnuMidpointFinder, Me.mnuCircleCenterFinder, Me.mnuMeasurAngle, Me.mnuMeasurLength, Me.mnuTrennliniePG, Me.mnuPantograph})
        Me.mnuCNC.Name = "mnuCNC"
        Me.mnuCNC.Size = New System.Drawing.Size(44, 20)
        Me.mnuCNC.Text = "&CNC"
        '
        'mnuReferenz
        '
        Me.mnuReferenz.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZeroOnCaptureK1, Me.mnuZeroOnCaptureK2, Me.mnuZeroOnCaptureK3, Me.mnuZeroOnCaptureK4, Me.mnuZeroOnCaptureK5, Me.mnuZeroOnCaptureK6})
        Me.mnuReferenz.Image = CType(resources.GetObject("mnuReferenz.Image"), System.Drawing.Image)
        Me.mnuReferenz.Name = "mnuReferenz"
        Me.mnuReferenz.Size = New System.Drawing.Size(191, 22)
        Me.mnuReferenz.Text = "Referen&zschalter"
        '
        'mnuZeroOnCaptureK1
        '
        Me.mnuZeroOnCaptureK1.Name = "mnuZeroOnCaptureK1"
        Me.mnuZeroOnCaptureK1.Size = New System.Drawing.Size(150, 22)
        Me.mnuZeroOnCaptureK1.Text = "Kanal &1 Nullen"
        '
        'mnuZeroOnCaptureK2
        '
        Me.mnuZeroOnCaptureK2.Name = "mnuZeroOnCaptureK2"
        Me.mnuZeroOnCaptureK2.Size = New System.Drawing.Size(150, 22)
        Me.mnuZeroOnCaptureK2.Text = "Kanal &2 Nullen"
        '
        'mnuZeroOnCaptureK3
        '
        Me.mnuZeroOnCaptureK3.Name = "mnuZeroOnCaptureK3"
        Me.mnuZeroOnCaptureK3.Size = New System.Drawing.Size(150, 22)
        Me.mnuZeroOnCaptureK3.Text = "Kanal &3 Nullen"
        '
        'mnuZeroOnCaptureK4
        '
        Me.mnuZeroOnCaptureK4.Name = "mnuZeroOnCaptureK4"
        Me.mnuZeroOnCaptureK4.Size = New System.Drawing.Size(150, 22)
        Me.mnuZeroOnCaptureK4.Text = "Kanal &4 Nullen"
        '
        'mnuZeroOnCaptureK5
        '
        Me.mnuZeroOnCaptureK5.Name = "mnuZeroOnCaptureK5"
        Me.mnuZeroOnCaptureK5.Size = New System.Drawing.Size(150, 22)
        Me.mnuZeroOnCaptureK5.Text = "Kanal &5 Nullen"
        '
        'mnuZeroOnCaptureK6
        '
        Me.mnuZeroOnCaptureK6.Name = "mnuZeroOnCaptureK6"
        Me.mnuZeroOnCaptureK6.Size = New System.Drawing.Size(150, 22)
        Me.mnuZeroOnCaptureK6.Text = "Kanal &6 Nullen"
        '
        'mnuMach3
        '
        Me.mnuMach3.Name = "mnuMach3"
        Me.mnuMach3.Size = New System.Drawing.Size(191, 22)
        Me.mnuMach3.Text = "Mach&3 TCP Modbus"
        '
        'mnuCSVImport
        '
        Me.mnuCSVImport.Image = CType(resources.GetObject("mnuCSVImport.Image"), System.Drawing.Image)
        Me.mnuCSVImport.Name = "mnuCSVImport"
        Me.mnuCSVImport.Size = New System.Drawing.Size(191, 22)
        Me.mnuCSVImport.Text = "Import CSV Datei"
        '
        'mnuExcellon
        '
        Me.mnuExcellon.Image = CType(resources.GetObject("mnuExcellon.Image"), System.Drawing.Image)
        Me.mnuExcellon.Name = "mnuExcellon"
        Me.mnuExcellon.Size = New System.Drawing.Size(191, 22)
        Me.mnuExcellon.Text = "E&xcellon Import"
        '
        'mnuLinearesMuster
        '
        Me.mnuLinearesMuster.Image = CType(resources.GetObject("mnuLinearesMuster.Image"), System.Drawing.Image)
        Me.mnuLinearesMuster.Name = "mnuLinearesMuster"
        Me.mnuLinearesMuster.Size = New System.Drawing.Size(191, 22)
        Me.mnuLinearesMuster.Text = "Lineares Muster"
        '
        'mnuKreismuster
        '
        Me.mnuKreismuster.Image = CType(resources.GetObject("mnuKreismuster.Image"), System.Drawing.Image)
        Me.mnuKreismuster.Name = "mnuKreismuster"
        Me.mnuKreismuster.Size = New System.Drawing.Size(191, 22)
        Me.mnuKreismuster.Text = "Kreismuster"
        '
        'mnuTrennlinieCK
        '
        Me.mnuTrennlinieCK.Name = "mnuTrennlinieCK"
        Me.mnuTrennlinieCK.Size = New System.Drawing.Size(188, 6)
        '
        'mnuKegelberechnung
        '
        Me.mnuKegelberechnung.Image = CType(resources.GetObject("mnuKegelberechnung.Image"), System.Drawing.Image)
        Me.mnuKegelberechnung.Name = "mnuKegelberechnung"
        Me.mnuKegelberechnung.Size = New System.Drawing.Size(191, 22)
        Me.mnuKegelberechnung.Text = "Kegelberechnung"
        '
        'mnuMidpointFinder
        '
        Me.mnuMidpointFinder.Image = CType(resources.GetObject("mnuMidpointFinder.Image"), System.Drawing.Image)
        Me.mnuMidpointFinder.Name = "mnuMidpointFinder"
        Me.mnuMidpointFinder.Size = New System.Drawing.Size(191, 22)
        Me.mnuMidpointFinder.Text = "Werkstückmittelpunkt"
        '
        'mnuCircleCenterFinder
        '
        Me.mnuCircleCenterFinder.Image = CType(resources.GetObject("mnuCircleCenterFinder.Image"), System.Drawing.Image)
        Me.mnuCircleCenterFinder.Name = "mnuCircleCenterFinder"
        Me.mnuCircleCenterFinder.Size = New System.Drawing.Size(191, 22)
        Me.mnuCircleCenterFinder.Text = "Kreismittelpunkt"
        '
        'mnuMeasurAngle
        '
        Me.mnuMeasurAngle.Image = My.Resources.Resources.MSA16x16
        Me.mnuMeasurAngle.Name = "mnuMeasurAngle"
        Me.mnuMeasurAngle.Size = New System.Drawing.Size(191, 22)
        Me.mnuMeasurAngle.Text = "Winkelmesser"
        '
        'mnuMeasurLength
        '
        Me.mnuMeasurLength.Image = My.Resources.Resources.MSL16x16
        Me.mnuMeasurLength.Name = "mnuMeasurLength"
        Me.mnuMeasurLength.Size = New System.Drawing.Size(191, 22)
        Me.mnuMeasurLength.Text = "Längenmesser"
        '
        'mnuTrennliniePG
        '
        Me.mnuTrennliniePG.Name = "mnuTrennliniePG"
        Me.mnuTrennliniePG.Size = New System.Drawing.Size(188, 6)
        '
        'mnuPantograph
        '
        Me.mnuPantograph.Image = My.Resources.Resources.PGR16x16
        Me.mnuPantograph.Name = "mnuPantograph"
        Me.mnuPantograph.Size = New System.Drawing.Size(191, 22)
        Me.mnuPantograph.Text = "Pantograph"
        '
        'mnuIO
        '
        Me.mnuIO.Name = "mnuIO"
        Me.mnuIO.Size = New System.Drawing.Size(36, 20)
        Me.mnuIO.Text = "I/O"
        '
        'mnuCamera
        '
        Me.mnuCamera.Name = "mnuCamera"
        Me.mnuCamera.Size = New System.Drawing.Size(60, 20)
        Me.mnuCamera.Text = "Camera"
        '
        'mnuHilfe
        '
        Me.mnuHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackground, Me.mnuTrennlinieHelp1, Me.mnuShortCuts, Me.mnuEnableShortCuts, Me.ToolStripSeparator1, Me.mnuSpeechRecognition, Me.ToolStripSeparator3, Me.mnuEmulator, Me.mnuTrennlinieEmulator, Me.mnuHilfe1, Me.mnuTrennlinieHelp2, Me.mnuInfo})
        Me.mnuHilfe.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuHilfe.Name = "mnuHilfe"
        Me.mnuHilfe.Size = New System.Drawing.Size(24, 20)
        Me.mnuHilfe.Text = "&?"
        '
        'mnuBackground
        '
        Me.mnuBackground.Name = "mnuBackground"
        Me.mnuBackground.Size = New System.Drawing.Size(196, 22)
        Me.mnuBackground.Text = "Im Hintergrund Starten"
        Me.mnuBackground.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuTrennlinieHelp1
        '
        Me.mnuTrennlinieHelp1.Name = "mnuTrennlinieHelp1"
        Me.mnuTrennlinieHelp1.Size = New System.Drawing.Size(193, 6)
        '
        'mnuShortCuts
        '
        Me.mnuShortCuts.Name = "mnuShortCuts"
        Me.mnuShortCuts.Size = New System.Drawing.Size(196, 22)
        Me.mnuShortCuts.Text = "Short Cuts"
        Me.mnuShortCuts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuEnableShortCuts
        '
        Me.mnuEnableShortCuts.Name = "mnuEnableShortCuts"
        Me.mnuEnableShortCuts.Size = New System.Drawing.Size(196, 22)
        Me.mnuEnableShortCuts.Text = "Short Cuts Aktivieren"
        Me.mnuEnableShortCuts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(193, 6)
        '
        'mnuSpeechRecognition
        '
        Me.mnuSpeechRecognition.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuSpeechRecognition.Name = "mnuSpeechRecognition"
        Me.mnuSpeechRecognition.Size = New System.Drawing.Size(196, 22)
        Me.mnuSpeechRecognition.Text = "Spracherkennung"
        Me.mnuSpeechRecognition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(193, 6)
        '
        'mnuEmulator
        '
        Me.mnuEmulator.Name = "mnuEmulator"
        Me.mnuEmulator.Size = New System.Drawing.Size(196, 22)
        Me.mnuEmulator.Text = "Emulator"
        Me.mnuEmulator.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuTrennlinieEmulator
        '
        Me.mnuTrennlinieEmulator.Name = "mnuTrennlinieEmulator"
        Me.mnuTrennlinieEmulator.Size = New System.Drawing.Size(193, 6)
        '
        'mnuHilfe1
        '
        Me.mnuHilfe1.Name = "mnuHilfe1"
        Me.mnuHilfe1.Size = New System.Drawing.Size(196, 22)
        Me.mnuHilfe1.Text = "Hilfe"
        Me.mnuHilfe1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuTrennlinieHelp2
        '
        Me.mnuTrennlinieHelp2.Name = "mnuTrennlinieHelp2"
        Me.mnuTrennlinieHelp2.Size = New System.Drawing.Size(193, 6)
        '
        'mnuInfo
        '
        Me.mnuInfo.Name = "mnuInfo"
        Me.mnuInfo.Size = New System.Drawing.Size(196, 22)
        Me.mnuInfo.Text = "Info"
        Me.mnuInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslblUSB, Me.tsslblUSBRed, Me.tsslblUSBGreen, Me.tsslblWifi, Me.tsslblWifiStatus, Me.tsslblSpeechRecognition, Me.tsslblSpeechRecognitionStatus, Me.tsslblSpeechRecognitionLanguage, Me.lblZwischen, Me.lblInputPorts, Me.lblK1, Me.lblK1Icon, Me.lblProgressbar1, Me.lblK2, Me.lblK2Icon, Me.lblProgressbar2, Me.lblK3, Me.lblK3Icon, Me.lblProgressbar3, Me.lblK4, Me.lblK4Icon, Me.lblProgressbar4, Me.lblK5, Me.lblK5Icon, Me.lblProgressbar5, Me.lblK6, Me.lblK6Icon, Me.lblProgressbar6})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 406)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(658, 24)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsslblUSB
        '
        Me.tsslblUSB.BackColor = System.Drawing.SystemColors.Control
        Me.tsslblUSB.Name = "tsslblUSB"
        Me.tsslblUSB.Size = New System.Drawing.Size(31, 19)
        Me.tsslblUSB.Text = "USB:"
        '
        'tsslblUSBRed
        '
        Me.tsslblUSBRed.BackColor = System.Drawing.SystemColors.Control
        Me.tsslblUSBRed.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tsslblUSBRed.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsslblUSBRed.Image = CType(resources.GetObject("tsslblUSBRed.Image"), System.Drawing.Image)
        Me.tsslblUSBRed.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsslblUSBRed.Name = "tsslblUSBRed"
        Me.tsslblUSBRed.Size = New System.Drawing.Size(16, 19)
        Me.tsslblUSBRed.Text = "Green"
        '
        'tsslblUSBGreen
        '
        Me.tsslblUSBGreen.BackColor = System.Drawing.SystemColors.Control
        Me.tsslblUSBGreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsslblUSBGreen.Image = CType(resources.GetObject("tsslblUSBGreen.Image"), System.Drawing.Image)
        Me.tsslblUSBGreen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsslblUSBGreen.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.tsslblUSBGreen.Name = "tsslblUSBGreen"
        Me.tsslblUSBGreen.Size = New System.Drawing.Size(16, 19)
        Me.tsslblUSBGreen.Text = "Red"
        '
        'tsslblWifi
        '
        Me.tsslblWifi.BackColor = System.Drawing.SystemColors.Control
        Me.tsslblWifi.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.tsslblWifi.Name = "tsslblWifi"
        Me.tsslblWifi.Size = New System.Drawing.Size(33, 19)
        Me.tsslblWifi.Text = "WiFi:"
        '
        'tsslblWifiStatus
        '
        Me.tsslblWifiStatus.AutoSize = False
        Me.tsslblWifiStatus.BackColor = System.Drawing.SystemColors.Control
        Me.tsslblWifiStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsslblWifiStatus.Enabled = False
        Me.tsslblWifiStatus.Image = CType(resources.GetObject("tsslblWifiStatus.Image"), System.Drawing.Image)
        Me.tsslblWifiStatus.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsslblWifiStatus.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.tsslblWifiStatus.Name = "tsslblWifiStatus"
        Me.tsslblWifiStatus.Size = New System.Drawing.Size(16, 19)
        Me.tsslblWifiStatus.Text = "Red"
        '
        'tsslblSpeechRecognition
        '
        Me.tsslblSpeechRecognition.BackColor = System.Drawing.SystemColors.Control
        Me.tsslblSpeechRecognition.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.tsslblSpeechRecognition.Name = "tsslblSpeechRecognition"
        Me.tsslblSpeechRecognition.Size = New System.Drawing.Size(23, 19)
        Me.tsslblSpeechRecognition.Text = "SR:"
        '
        'tsslblSpeechRecognitionStatus
        '
        Me.tsslblSpeechRecognitionStatus.AutoSize = False
        Me.tsslblSpeechRecognitionStatus.BackColor = System.Drawing.SystemColors.Control
        Me.tsslblSpeechRecognitionStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsslblSpeechRecognitionStatus.Image = CType(resources.GetObject("tsslblSpeechRecognitionStatus.Image"), System.Drawing.Image)
        Me.tsslblSpeechRecognitionStatus.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsslblSpeechRecognitionStatus.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.tsslblSpeechRecognitionStatus.Name = "tsslblSpeechRecognitionStatus"
        Me.tsslblSpeechRecognitionStatus.Size = New System.Drawing.Size(16, 19)
        Me.tsslblSpeechRecognitionStatus.Text = "Red"
        '
        'tsslblSpeechRecognitionLanguage
        '
        Me.tsslblSpeechRecognitionLanguage.BackColor = System.Drawing.SystemColors.Control
        Me.tsslblSpeechRecognitionLanguage.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.tsslblSpeechRecognitionLanguage.Name = "tsslblSpeechRecognitionLanguage"
        Me.tsslblSpeechRecognitionLanguage.Size = New System.Drawing.Size(47, 19)
        Me.tsslblSpeechRecognitionLanguage.Text = "(en-US)"
        '
        'lblZwischen
        '
        Me.lblZwischen.BackColor = System.Drawing.SystemColors.Control
        Me.lblZwischen.Name = "lblZwischen"
        Me.lblZwischen.Size = New System.Drawing.Size(60, 19)
        Me.lblZwischen.Spring = True
        '
        'lblInputPorts
        '
        Me.lblInputPorts.BackColor = System.Drawing.SystemColors.Control
        Me.lblInputPorts.Margin = New System.Windows.Forms.Padding(0, 3, 5, 2)
        Me.lblInputPorts.Name = "lblInputPorts"
        Me.lblInputPorts.Size = New System.Drawing.Size(68, 19)
        Me.lblInputPorts.Text = "Input Ports:"
        '
        'lblK1
        '
        Me.lblK1.BackColor = System.Drawing.SystemColors.Control
        Me.lblK1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.lblK1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK1.Name = "lblK1"
        Me.lblK1.Size = New System.Drawing.Size(20, 19)
        Me.lblK1.Text = "P1"
        Me.lblK1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblK1Icon
        '
        Me.lblK1Icon.BackColor = System.Drawing.SystemColors.Control
        Me.lblK1Icon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lblK1Icon.Image = CType(resources.GetObject("lblK1Icon.Image"), System.Drawing.Image)
        Me.lblK1Icon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK1Icon.Name = "lblK1Icon"
        Me.lblK1Icon.Size = New System.Drawing.Size(16, 19)
        Me.lblK1Icon.Text = "K1"
        '
        'lblProgressbar1
        '
        Me.lblProgressbar1.AutoSize = False
        Me.lblProgressbar1.BackColor = System.Drawing.SystemColors.Control
        Me.lblProgressbar1.Margin = New System.Windows.Forms.Padding(2, 3, 0, 3)
        Me.lblProgressbar1.Name = "lblProgressbar1"
        Me.lblProgressbar1.Size = New System.Drawing.Size(3, 18)
        '
        'lblK2
        '
        Me.lblK2.BackColor = System.Drawing.SystemColors.Control
        Me.lblK2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.lblK2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblK2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK2.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.lblK2.Name = "lblK2"
        Me.lblK2.Size = New System.Drawing.Size(24, 19)
        Me.lblK2.Text = "P2"
        Me.lblK2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblK2Icon
        '
        Me.lblK2Icon.BackColor = System.Drawing.SystemColors.Control
        Me.lblK2Icon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lblK2Icon.Image = CType(resources.GetObject("lblK2Icon.Image"), System.Drawing.Image)
        Me.lblK2Icon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK2Icon.Name = "lblK2Icon"
        Me.lblK2Icon.Size = New System.Drawing.Size(16, 19)
        Me.lblK2Icon.Text = "K1"
        '
        'lblProgressbar2
        '
        Me.lblProgressbar2.AutoSize = False
        Me.lblProgressbar2.BackColor = System.Drawing.SystemColors.Control
        Me.lblProgressbar2.Margin = New System.Windows.Forms.Padding(2, 3, 0, 3)
        Me.lblProgressbar2.Name = "lblProgressbar2"
        Me.lblProgressbar2.Size = New System.Drawing.Size(3, 18)
        '
        'lblK3
        '
        Me.lblK3.BackColor = System.Drawing.SystemColors.Control
        Me.lblK3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.lblK3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblK3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK3.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.lblK3.Name = "lblK3"
        Me.lblK3.Size = New System.Drawing.Size(24, 19)
        Me.lblK3.Text = "P3"
        Me.lblK3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblK3Icon
        '
        Me.lblK3Icon.BackColor = System.Drawing.SystemColors.Control
        Me.lblK3Icon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lblK3Icon.Image = CType(resources.GetObject("lblK3Icon.Image"), System.Drawing.Image)
        Me.lblK3Icon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK3Icon.Name = "lblK3Icon"
        Me.lblK3Icon.Size = New System.Drawing.Size(16, 19)
        Me.lblK3Icon.Text = "K1"
        '
        'lblK4
        '
        Me.lblK4.BackColor = System.Drawing.SystemColors.Control
        Me.lblK4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.lblK4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblK4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK4.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.lblK4.Name = "lblK4"
        Me.lblK4.Size = New System.Drawing.Size(24, 19)
        Me.lblK4.Text = "P4"
        Me.lblK4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblK4Icon
        '
        Me.lblK4Icon.BackColor = System.Drawing.SystemColors.Control
        Me.lblK4Icon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lblK4Icon.Image = CType(resources.GetObject("lblK4Icon.Image"), System.Drawing.Image)
        Me.lblK4Icon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK4Icon.Name = "lblK4Icon"
        Me.lblK4Icon.Size = New System.Drawing.Size(16, 19)
        Me.lblK4Icon.Text = "K1"
        '
        'lblProgressbar4
        '
        Me.lblProgressbar4.AutoSize = False
        Me.lblProgressbar4.BackColor = System.Drawing.SystemColors.Control
        Me.lblProgressbar4.Margin = New System.Windows.Forms.Padding(2, 3, 0, 3)
        Me.lblProgressbar4.Name = "lblProgressbar4"
        Me.lblProgressbar4.Size = New System.Drawing.Size(3, 18)
        '
        'lblK5
        '
        Me.lblK5.BackColor = System.Drawing.SystemColors.Control
        Me.lblK5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.lblK5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblK5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK5.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.lblK5.Name = "lblK5"
        Me.lblK5.Size = New System.Drawing.Size(24, 19)
        Me.lblK5.Text = "P5"
        Me.lblK5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblK5Icon
        '
        Me.lblK5Icon.BackColor = System.Drawing.SystemColors.Control
        Me.lblK5Icon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lblK5Icon.Image = CType(resources.GetObject("lblK5Icon.Image"), System.Drawing.Image)
        Me.lblK5Icon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK5Icon.Name = "lblK5Icon"
        Me.lblK5Icon.Size = New System.Drawing.Size(16, 19)
        Me.lblK5Icon.Text = "K1"
        '
        'lblProgressbar5
        '
        Me.lblProgressbar5.AutoSize = False
        Me.lblProgressbar5.BackColor = System.Drawing.SystemColors.Control
        Me.lblProgressbar5.Margin = New System.Windows.Forms.Padding(2, 3, 0, 3)
        Me.lblProgressbar5.Name = "lblProgressbar5"
        Me.lblProgressbar5.Size = New System.Drawing.Size(3, 18)
        '
        'lblK6
        '
        Me.lblK6.BackColor = System.Drawing.SystemColors.Control
        Me.lblK6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.lblK6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblK6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK6.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.lblK6.Name = "lblK6"
        Me.lblK6.Size = New System.Drawing.Size(24, 19)
        Me.lblK6.Text = "P6"
        Me.lblK6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblK6Icon
        '
        Me.lblK6Icon.BackColor = System.Drawing.SystemColors.Control
        Me.lblK6Icon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lblK6Icon.Image = CType(resources.GetObject("lblK6Icon.Image"), System.Drawing.Image)
        Me.lblK6Icon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblK6Icon.Name = "lblK6Icon"
        Me.lblK6Icon.Size = New System.Drawing.Size(16, 19)
        Me.lblK6Icon.Text = "K1"
        '
        'lblProgressbar6
        '
        Me.lblProgressbar6.AutoSize = False
        Me.lblProgressbar6.BackColor = System.Drawing.SystemColors.Control
        Me.lblProgressbar6.Margin = New System.Windows.Forms.Padding(2, 3, 0, 3)
        Me.lblProgressbar6.Name = "lblProgressbar6"
        Me.lblProgressbar6.Size = New System.Drawing.Size(3, 18)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "GalnoRix"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenTSMItem, Me.InitilizeTSMItem, Me.CloseTSMItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(118, 70)
        '
        'OpenTSMItem
        '
        Me.OpenTSMItem.Name = "OpenTSMItem"
        Me.OpenTSMItem.Size = New System.Drawing.Size(117, 22)
        Me.OpenTSMItem.Text = "Open"
        '
        'InitilizeTSMItem
        '
        Me.InitilizeTSMItem.Name = "InitilizeTSMItem"
        Me.InitilizeTSMItem.Size = New System.Drawing.Size(117, 22)
        Me.InitilizeTSMItem.Text = "Initialize"
        '
        'CloseTSMItem
        '
        Me.CloseTSMItem.Name = "CloseTSMItem"
        Me.CloseTSMItem.Size = New System.Drawing.Size(117, 22)
        Me.CloseTSMItem.Text = "Close"
        '
        'MDIMain
        '
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(658, 430)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(24, 50)
        Me.Name = "MDIMain"
        Me.Opacity = 0
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "GalnoRix Interface"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
