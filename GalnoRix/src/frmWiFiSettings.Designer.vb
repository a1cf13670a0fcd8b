Partial Class frmWiFiSettings
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.fraStatus = New System.Windows.Forms.GroupBox()
        Me.lblCurrentStatus = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.cmdInitModule = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.tbpAP = New System.Windows.Forms.TabPage()
        Me.fraConnectedStations = New System.Windows.Forms.GroupBox()
        Me.dgvConnectedStations = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdShowConnectedStations = New System.Windows.Forms.Button()
        Me.fraModuleFirmwareAP = New System.Windows.Forms.GroupBox()
        Me.txtInfoAP = New System.Windows.Forms.TextBox()
        Me.cmdInfoTCPClientAP = New System.Windows.Forms.Button()
        Me.cmdInfoStation = New System.Windows.Forms.Button()
        Me.cmdInfoFirmwareAP = New System.Windows.Forms.Button()
        Me.lblTCPConnectedStatusAP = New System.Windows.Forms.Label()
        Me.lblTCPConnectedAP = New System.Windows.Forms.Label()
        Me.lblConnectionStatusAP = New System.Windows.Forms.Label()
        Me.lblConnectedAP = New System.Windows.Forms.Label()
        Me.lblCurrentModeAP = New System.Windows.Forms.Label()
        Me.lblModeAP = New System.Windows.Forms.Label()
        Me.lblWifiModuleStatusAP = New System.Windows.Forms.Label()
        Me.lblModuleReadyAP = New System.Windows.Forms.Label()
        Me.chkSSID = New System.Windows.Forms.CheckBox()
        Me.cmbChannel = New System.Windows.Forms.ComboBox()
        Me.lblChannel = New System.Windows.Forms.Label()
        Me.txtEndIP = New System.Windows.Forms.TextBox()
        Me.txtStartIP = New System.Windows.Forms.TextBox()
        Me.txtMaskAP = New System.Windows.Forms.TextBox()
        Me.txtPortAP = New System.Windows.Forms.TextBox()
        Me.txtMACAP = New System.Windows.Forms.TextBox()
        Me.txtPswdAP = New System.Windows.Forms.TextBox()
        Me.txtSSIDAP = New System.Windows.Forms.TextBox()
        Me.txtIPAP = New System.Windows.Forms.TextBox()
        Me.lblEndIP = New System.Windows.Forms.Label()
        Me.cmdGetFromFlashAP = New System.Windows.Forms.Button()
        Me.cmdGetFromModuleAP = New System.Windows.Forms.Button()
        Me.lblStartIP = New System.Windows.Forms.Label()
        Me.lblMaskAP = New System.Windows.Forms.Label()
        Me.cmdSetAP = New System.Windows.Forms.Button()
        Me.lblPortAP = New System.Windows.Forms.Label()
        Me.lblMACAP = New System.Windows.Forms.Label()
        Me.lblSSIDAP = New System.Windows.Forms.Label()
        Me.lblPasswordAP = New System.Windows.Forms.Label()
        Me.lblIPAP = New System.Windows.Forms.Label()
        Me.lblDHCPServer = New System.Windows.Forms.Label()
        Me.cmbDHCPServer = New System.Windows.Forms.ComboBox()
        Me.tbpStation = New System.Windows.Forms.TabPage()
        Me.fraAvailableWifiAP = New System.Windows.Forms.GroupBox()
        Me.dgvAvailableAP = New System.Windows.Forms.DataGridView()
        Me.clmSSID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmBSSID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmEncryption = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdInsertSSID = New System.Windows.Forms.Button()
        Me.cmdSearchNetworks = New System.Windows.Forms.Button()
        Me.fraModulFirmware = New System.Windows.Forms.GroupBox()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.cmdInfoTCPClient = New System.Windows.Forms.Button()
        Me.cmdInfoAP = New System.Windows.Forms.Button()
        Me.cmdInfoFirmware = New System.Windows.Forms.Button()
        Me.lblTCPConnectedStatus = New System.Windows.Forms.Label()
        Me.lblTCPConnected = New System.Windows.Forms.Label()
        Me.lblConnectionStatus = New System.Windows.Forms.Label()
        Me.lblConnected = New System.Windows.Forms.Label()
        Me.lblCurrentMode = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.lblWifiModuleStatus = New System.Windows.Forms.Label()
        Me.lblModuleReady = New System.Windows.Forms.Label()
        Me.cmbInitTime = New System.Windows.Forms.ComboBox()
        Me.lblConnectingTime = New System.Windows.Forms.Label()
        Me.cmdGetfromFlash = New System.Windows.Forms.Button()
        Me.txtAPMAC = New System.Windows.Forms.TextBox()
        Me.txtMask = New System.Windows.Forms.TextBox()
        Me.txtGateway = New System.Windows.Forms.TextBox()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.txtMAC = New System.Windows.Forms.TextBox()
        Me.txtPswd = New System.Windows.Forms.TextBox()
        Me.txtSSID = New System.Windows.Forms.TextBox()
        Me.txtIP = New System.Windows.Forms.TextBox()
        Me.lblAPMAC = New System.Windows.Forms.Label()
        Me.cmdGetfromModule = New System.Windows.Forms.Button()
        Me.lblMask = New System.Windows.Forms.Label()
        Me.lblGateway = New System.Windows.Forms.Label()
        Me.cmdStationSet = New System.Windows.Forms.Button()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lblMAC = New System.Windows.Forms.Label()
        Me.lblSSID = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblIP = New System.Windows.Forms.Label()
        Me.lblDHCP = New System.Windows.Forms.Label()
        Me.cmbDHCP = New System.Windows.Forms.ComboBox()
        Me.tabWifiMode = New System.Windows.Forms.TabControl()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.fraStatus.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.tbpAP.SuspendLayout()
        Me.fraConnectedStations.SuspendLayout()
        CType(Me.dgvConnectedStations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraModuleFirmwareAP.SuspendLayout()
        Me.tbpStation.SuspendLayout()
        Me.fraAvailableWifiAP.SuspendLayout()
        CType(Me.dgvAvailableAP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraModulFirmware.SuspendLayout()
        Me.tabWifiMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Enabled = True
        '
        'fraStatus
        '
        Me.fraStatus.Controls.Add(Me.lblCurrentStatus)
        Me.fraStatus.Location = New System.Drawing.Point(6, 362)
        Me.fraStatus.Name = "fraStatus"
        Me.fraStatus.Size = New System.Drawing.Size(300, 42)
        Me.fraStatus.TabIndex = 89
        Me.fraStatus.TabStop = False
        Me.fraStatus.Text = "Status"
        '
        'lblCurrentStatus
        '
        Me.lblCurrentStatus.Location = New System.Drawing.Point(6, 20)
        Me.lblCurrentStatus.Name = "lblCurrentStatus"
        Me.lblCurrentStatus.Size = New System.Drawing.Size(288, 13)
        Me.lblCurrentStatus.TabIndex = 67
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.GreenYellow
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"1 s", "2 s", "3 s", "4 s", "5 s", "6 s", "7 s", "8 s", "9 s", "10 s", "11 s", "12 s", "13 s", "14 s", "15 s", "16 s", "17 s", "18 s ", "19 s ", "20 s"})
        Me.ComboBox1.Location = New System.Drawing.Point(114, 241)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox1.TabIndex = 92
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 244)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 18)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Initialisierungszeit"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(110, 300)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(101, 28)
        Me.Button3.TabIndex = 90
        Me.Button3.Text = "Read Flash"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox1.Location = New System.Drawing.Point(114, 215)
        Me.TextBox1.MaxLength = 17
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(97, 20)
        Me.TextBox1.TabIndex = 19
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 218)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 18)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "AP MAC Adresse"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(6, 300)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(101, 28)
        Me.Button4.TabIndex = 17
        Me.Button4.Text = "Read Module"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 18)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Mask"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 18)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Gateway"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(114, 85)
        Me.TextBox2.MaxLength = 15
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(97, 20)
        Me.TextBox2.TabIndex = 14
        Me.TextBox2.Text = "0.0.0.0"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(114, 59)
        Me.TextBox3.MaxLength = 15
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(97, 20)
        Me.TextBox3.TabIndex = 13
        Me.TextBox3.Text = "0.0.0.0"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(6, 268)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(206, 28)
        Me.Button5.TabIndex = 12
        Me.Button5.Text = "Station Setzen"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 18)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Port"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(114, 111)
        Me.TextBox4.MaxLength = 5
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(97, 20)
        Me.TextBox4.TabIndex = 10
        Me.TextBox4.Text = "0"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(114, 137)
        Me.TextBox5.MaxLength = 17
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(97, 20)
        Me.TextBox5.TabIndex = 9
        Me.TextBox5.Text = "00:00:00:00:00:00"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 18)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "MAC Adresse"
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox6.Location = New System.Drawing.Point(114, 189)
        Me.TextBox6.MaxLength = 50
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(97, 20)
        Me.TextBox6.TabIndex = 7
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox7.Location = New System.Drawing.Point(114, 163)
        Me.TextBox7.MaxLength = 50
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(97, 20)
        Me.TextBox7.TabIndex = 6
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 166)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 18)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Wifi SSID"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 18)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Wifi Passwort"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(114, 33)
        Me.TextBox8.MaxLength = 15
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(97, 20)
        Me.TextBox8.TabIndex = 3
        Me.TextBox8.Text = "0.0.0.0"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 18)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "IP Adresse"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(108, 18)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "DHCP / Statische IP"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Static IP", "DHCP"})
        Me.ComboBox2.Location = New System.Drawing.Point(114, 6)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox2.TabIndex = 0
        '
        'cmdInitModule
        '
        Me.cmdInitModule.Location = New System.Drawing.Point(312, 367)
        Me.cmdInitModule.Name = "cmdInitModule"
        Me.cmdInitModule.Size = New System.Drawing.Size(110, 38)
        Me.cmdInitModule.TabIndex = 90
        Me.cmdInitModule.Text = "Modul Initialisieren"
        Me.cmdInitModule.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Location = New System.Drawing.Point(217, 182)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 145)
        Me.GroupBox1.TabIndex = 94
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gefundene AP"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.GreenYellow
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 66
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.Size = New System.Drawing.Size(294, 90)
        Me.DataGridView1.TabIndex = 28
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn3.HeaderText = "SSID"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 97
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle6.Format = "N4"
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn4.HeaderText = "BSSID"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 97
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "N4"
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn5.HeaderText = "Verschlüsselung"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn5.Width = 97
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(4, 111)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(144, 28)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "Netzwerk Einfügen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(152, 111)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(144, 28)
        Me.Button2.TabIndex = 27
        Me.Button2.Text = "Netzwerke Suchen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox9)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.Button7)
        Me.GroupBox2.Controls.Add(Me.Button8)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Location = New System.Drawing.Point(217, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 177)
        Me.GroupBox2.TabIndex = 93
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Wifi Modul"
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.TextBox9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox9.Location = New System.Drawing.Point(6, 40)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox9.Size = New System.Drawing.Size(288, 77)
        Me.TextBox9.TabIndex = 90
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(154, 150)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(20, 20)
        Me.Button6.TabIndex = 25
        Me.Button6.Text = "i"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(154, 124)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(20, 20)
        Me.Button7.TabIndex = 24
        Me.Button7.Text = "i"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(154, 15)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(20, 20)
        Me.Button8.TabIndex = 23
        Me.Button8.Text = "i"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Image = My.Resources.Resources.Cancel16x16x256
        Me.Label11.Location = New System.Drawing.Point(120, 146)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 28)
        Me.Label11.TabIndex = 91
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 155)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 13)
        Me.Label12.TabIndex = 90
        Me.Label12.Text = "TCP Client Verbunden"
        '
        'Label13
        '
        Me.Label13.Image = My.Resources.Resources.Cancel16x16x256
        Me.Label13.Location = New System.Drawing.Point(120, 120)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 28)
        Me.Label13.TabIndex = 89
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 129)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 13)
        Me.Label14.TabIndex = 88
        Me.Label14.Text = "Mit AP Verbunden"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(220, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 13)
        Me.Label15.TabIndex = 70
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(177, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 13)
        Me.Label16.TabIndex = 69
        Me.Label16.Text = "Modus: "
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 13)
        Me.Label17.TabIndex = 67
        Me.Label17.Text = "WiFi Modul Bereit"
        '
        'Label18
        '
        Me.Label18.Image = My.Resources.Resources.Cancel16x16x256
        Me.Label18.Location = New System.Drawing.Point(120, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 28)
        Me.Label18.TabIndex = 66
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.Color.GreenYellow
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"1 s", "2 s", "3 s", "4 s", "5 s", "6 s", "7 s", "8 s", "9 s", "10 s", "11 s", "12 s", "13 s", "14 s", "15 s", "16 s", "17 s", "18 s ", "19 s ", "20 s"})
        Me.ComboBox3.Location = New System.Drawing.Point(114, 241)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox3.TabIndex = 19
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(6, 244)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(92, 18)
        Me.Label19.TabIndex = 91
        Me.Label19.Text = "Initialisierungszeit"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(110, 300)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(102, 28)
        Me.Button9.TabIndex = 22
        Me.Button9.Text = "Flash Auslesen"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox10.Location = New System.Drawing.Point(114, 215)
        Me.TextBox10.MaxLength = 17
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(97, 20)
        Me.TextBox10.TabIndex = 18
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(6, 218)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(92, 18)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "AP MAC Adresse"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(6, 300)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(101, 28)
        Me.Button10.TabIndex = 21
        Me.Button10.Text = "Modul Auslesen"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(6, 89)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 18)
        Me.Label21.TabIndex = 16
        Me.Label21.Text = "Subnetzmaske"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(92, 18)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Gateway"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(114, 85)
        Me.TextBox11.MaxLength = 15
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(97, 20)
        Me.TextBox11.TabIndex = 13
        Me.TextBox11.Text = "0.0.0.0"
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(114, 59)
        Me.TextBox12.MaxLength = 15
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(97, 20)
        Me.TextBox12.TabIndex = 12
        Me.TextBox12.Text = "0.0.0.0"
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(6, 268)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(206, 28)
        Me.Button11.TabIndex = 20
        Me.Button11.Text = "Station Setzen"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 115)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(92, 18)
        Me.Label23.TabIndex = 11
        Me.Label23.Text = "Port"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(114, 111)
        Me.TextBox13.MaxLength = 5
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(97, 20)
        Me.TextBox13.TabIndex = 14
        Me.TextBox13.Text = "0"
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(114, 137)
        Me.TextBox14.MaxLength = 17
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(97, 20)
        Me.TextBox14.TabIndex = 15
        Me.TextBox14.Text = "00:00:00:00:00:00"
        Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(6, 141)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(92, 18)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "MAC Adresse"
        '
        'TextBox15
        '
        Me.TextBox15.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox15.Location = New System.Drawing.Point(114, 189)
        Me.TextBox15.MaxLength = 50
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(97, 20)
        Me.TextBox15.TabIndex = 17
        Me.TextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox16
        '
        Me.TextBox16.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox16.Location = New System.Drawing.Point(114, 163)
        Me.TextBox16.MaxLength = 50
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(97, 20)
        Me.TextBox16.TabIndex = 16
        Me.TextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(6, 166)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(92, 18)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "Wifi SSID"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(6, 192)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(92, 18)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Wifi Passwort"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(114, 33)
        Me.TextBox17.MaxLength = 15
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(97, 20)
        Me.TextBox17.TabIndex = 11
        Me.TextBox17.Text = "0.0.0.0"
        Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(6, 37)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(92, 18)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "IP Adresse"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(6, 10)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(108, 18)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "DHCP / Statische IP"
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"Static IP", "DHCP"})
        Me.ComboBox4.Location = New System.Drawing.Point(114, 6)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox4.TabIndex = 10
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView2)
        Me.GroupBox3.Controls.Add(Me.Button12)
        Me.GroupBox3.Controls.Add(Me.Button13)
        Me.GroupBox3.Location = New System.Drawing.Point(217, 182)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(300, 145)
        Me.GroupBox3.TabIndex = 94
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Gefundene AP"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridView2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView2.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.GreenYellow
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowHeadersWidth = 66
        Me.DataGridView2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridView2.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridView2.Size = New System.Drawing.Size(294, 90)
        Me.DataGridView2.TabIndex = 28
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn6.HeaderText = "SSID"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 97
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle13.Format = "N4"
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn7.HeaderText = "BSSID"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 97
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.Format = "N4"
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn8.HeaderText = "Verschlüsselung"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 97
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(4, 111)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(144, 28)
        Me.Button12.TabIndex = 26
        Me.Button12.Text = "Netzwerk Einfügen"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(152, 111)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(144, 28)
        Me.Button13.TabIndex = 27
        Me.Button13.Text = "Netzwerke Suchen"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox18)
        Me.GroupBox4.Controls.Add(Me.Button14)
        Me.GroupBox4.Controls.Add(Me.Button15)
        Me.GroupBox4.Controls.Add(Me.Button16)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.Label36)
        Me.GroupBox4.Location = New System.Drawing.Point(217, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(300, 177)
        Me.GroupBox4.TabIndex = 93
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Wifi Modul"
        '
        'TextBox18
        '
        Me.TextBox18.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.TextBox18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox18.Location = New System.Drawing.Point(6, 40)
        Me.TextBox18.Multiline = True
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.ReadOnly = True
        Me.TextBox18.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox18.Size = New System.Drawing.Size(288, 77)
        Me.TextBox18.TabIndex = 90
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(154, 150)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(20, 20)
        Me.Button14.TabIndex = 25
        Me.Button14.Text = "i"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(154, 124)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(20, 20)
        Me.Button15.TabIndex = 24
        Me.Button15.Text = "i"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(154, 15)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(20, 20)
        Me.Button16.TabIndex = 23
        Me.Button16.Text = "i"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.Image = My.Resources.Resources.Cancel16x16x256
        Me.Label29.Location = New System.Drawing.Point(120, 146)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(32, 28)
        Me.Label29.TabIndex = 91
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(6, 155)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 13)
        Me.Label30.TabIndex = 90
        Me.Label30.Text = "TCP Client Verbunden"
        '
        'Label31
        '
        Me.Label31.Image = My.Resources.Resources.Cancel16x16x256
        Me.Label31.Location = New System.Drawing.Point(120, 120)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(32, 28)
        Me.Label31.TabIndex = 89
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(6, 129)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 13)
        Me.Label32.TabIndex = 88
        Me.Label32.Text = "Mit AP Verbunden"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(220, 18)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(75, 13)
        Me.Label33.TabIndex = 70
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(177, 18)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(45, 13)
        Me.Label34.TabIndex = 69
        Me.Label34.Text = "Modus: "
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 20)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(90, 13)
        Me.Label35.TabIndex = 67
        Me.Label35.Text = "WiFi Modul Bereit"
        '
        'Label36
        '
        Me.Label36.Image = My.Resources.Resources.Cancel16x16x256
        Me.Label36.Location = New System.Drawing.Point(120, 11)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(32, 28)
        Me.Label36.TabIndex = 66
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.Color.GreenYellow
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"1 s", "2 s", "3 s", "4 s", "5 s", "6 s", "7 s", "8 s", "9 s", "10 s", "11 s", "12 s", "13 s", "14 s", "15 s", "16 s", "17 s", "18 s ", "19 s ", "20 s"})
        Me.ComboBox5.Location = New System.Drawing.Point(114, 241)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox5.TabIndex = 19
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(6, 244)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(92, 18)
        Me.Label37.TabIndex = 91
        Me.Label37.Text = "Initialisierungszeit"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(110, 300)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(102, 28)
        Me.Button17.TabIndex = 22
        Me.Button17.Text = "Flash Auslesen"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'TextBox19
        '
        Me.TextBox19.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox19.Location = New System.Drawing.Point(114, 215)
        Me.TextBox19.MaxLength = 17
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(97, 20)
        Me.TextBox19.TabIndex = 18
        Me.TextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(6, 218)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(92, 18)
        Me.Label38.TabIndex = 18
        Me.Label38.Text = "AP MAC Adresse"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(6, 300)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(101, 28)
        Me.Button18.TabIndex = 21
        Me.Button18.Text = "Modul Auslesen"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(6, 89)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(92, 18)
        Me.Label39.TabIndex = 16
        Me.Label39.Text = "Subnetzmaske"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(6, 63)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(92, 18)
        Me.Label40.TabIndex = 15
        Me.Label40.Text = "Gateway"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(114, 85)
        Me.TextBox20.MaxLength = 15
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(97, 20)
        Me.TextBox20.TabIndex = 13
        Me.TextBox20.Text = "0.0.0.0"
        Me.TextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(114, 59)
        Me.TextBox21.MaxLength = 15
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(97, 20)
        Me.TextBox21.TabIndex = 12
        Me.TextBox21.Text = "0.0.0.0"
        Me.TextBox21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(6, 268)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(206, 28)
        Me.Button19.TabIndex = 20
        Me.Button19.Text = "Station Setzen"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(6, 115)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(92, 18)
        Me.Label41.TabIndex = 11
        Me.Label41.Text = "Port"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(114, 111)
        Me.TextBox22.MaxLength = 5
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(97, 20)
        Me.TextBox22.TabIndex = 14
        Me.TextBox22.Text = "0"
        Me.TextBox22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(114, 137)
        Me.TextBox23.MaxLength = 17
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(97, 20)
        Me.TextBox23.TabIndex = 15
        Me.TextBox23.Text = "00:00:00:00:00:00"
        Me.TextBox23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(6, 141)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(92, 18)
        Me.Label42.TabIndex = 8
        Me.Label42.Text = "MAC Adresse"
        '
        'TextBox24
        '
        Me.TextBox24.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox24.Location = New System.Drawing.Point(114, 189)
        Me.TextBox24.MaxLength = 50
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(97, 20)
        Me.TextBox24.TabIndex = 17
        Me.TextBox24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox25
        '
        Me.TextBox25.BackColor = System.Drawing.Color.GreenYellow
        Me.TextBox25.Location = New System.Drawing.Point(114, 163)
        Me.TextBox25.MaxLength = 50
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(97, 20)
        Me.TextBox25.TabIndex = 16
        Me.TextBox25.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(6, 166)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(92, 18)
        Me.Label43.TabIndex = 5
        Me.Label43.Text = "Wifi SSID"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(6, 192)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(92, 18)
        Me.Label44.TabIndex = 4
        Me.Label44.Text = "Wifi Passwort"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(114, 33)
        Me.TextBox26.MaxLength = 15
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(97, 20)
        Me.TextBox26.TabIndex = 11
        Me.TextBox26.Text = "0.0.0.0"
        Me.TextBox26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(6, 37)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(92, 18)
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "IP Adresse"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(6, 10)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(108, 18)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "DHCP / Statische IP"
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"Static IP", "DHCP"})
        Me.ComboBox6.Location = New System.Drawing.Point(114, 6)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox6.TabIndex = 10
        '
        'tbpAP
        '
        Me.tbpAP.Controls.Add(Me.fraConnectedStations)
        Me.tbpAP.Controls.Add(Me.fraModuleFirmwareAP)
        Me.tbpAP.Controls.Add(Me.chkSSID)
        Me.tbpAP.Controls.Add(Me.cmbChannel)
        Me.tbpAP.Controls.Add(Me.lblChannel)
        Me.tbpAP.Controls.Add(Me.txtEndIP)
        Me.tbpAP.Controls.Add(Me.txtStartIP)
        Me.tbpAP.Controls.Add(Me.txtMaskAP)
        Me.tbpAP.Controls.Add(Me.txtPortAP)
        Me.tbpAP.Controls.Add(Me.txtMACAP)
        Me.tbpAP.Controls.Add(Me.txtPswdAP)
        Me.tbpAP.Controls.Add(Me.txtSSIDAP)
        Me.tbpAP.Controls.Add(Me.txtIPAP)
        Me.tbpAP.Controls.Add(Me.lblEndIP)
        Me.tbpAP.Controls.Add(Me.cmdGetFromFlashAP)
        Me.tbpAP.Controls.Add(Me.cmdGetFromModuleAP)
        Me.tbpAP.Controls.Add(Me.lblStartIP)
        Me.tbpAP.Controls.Add(Me.lblMaskAP)
        Me.tbpAP.Controls.Add(Me.cmdSetAP)
        Me.tbpAP.Controls.Add(Me.lblPortAP)
        Me.tbpAP.Controls.Add(Me.lblMACAP)
        Me.tbpAP.Controls.Add(Me.lblSSIDAP)
        Me.tbpAP.Controls.Add(Me.lblPasswordAP)
        Me.tbpAP.Controls.Add(Me.lblIPAP)
        Me.tbpAP.Controls.Add(Me.lblDHCPServer)
        Me.tbpAP.Controls.Add(Me.cmbDHCPServer)
        Me.tbpAP.Location = New System.Drawing.Point(4, 22)
        Me.tbpAP.Name = "tbpAP"
        Me.tbpAP.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpAP.Size = New System.Drawing.Size(522, 333)
        Me.tbpAP.TabIndex = 1
        Me.tbpAP.Text = "Access Point"
        Me.tbpAP.UseVisualStyleBackColor = True
        '
        'fraConnectedStations
        '
        Me.fraConnectedStations.Controls.Add(Me.dgvConnectedStations)
        Me.fraConnectedStations.Controls.Add(Me.cmdShowConnectedStations)
        Me.fraConnectedStations.Location = New System.Drawing.Point(217, 182)
        Me.fraConnectedStations.Name = "fraConnectedStations"
        Me.fraConnectedStations.Size = New System.Drawing.Size(300, 145)
        Me.fraConnectedStations.TabIndex = 120
        Me.fraConnectedStations.TabStop = False
        Me.fraConnectedStations.Text = "Verbundene Stationen"
        '
        'dgvConnectedStations
        '
        Me.dgvConnectedStations.AllowUserToAddRows = False
        Me.dgvConnectedStations.AllowUserToDeleteRows = False
        Me.dgvConnectedStations.AllowUserToResizeColumns = False
        Me.dgvConnectedStations.AllowUserToResizeRows = False
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvConnectedStations.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvConnectedStations.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvConnectedStations.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvConnectedStations.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvConnectedStations.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConnectedStations.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvConnectedStations.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvConnectedStations.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvConnectedStations.Location = New System.Drawing.Point(3, 16)
        Me.dgvConnectedStations.MultiSelect = False
        Me.dgvConnectedStations.Name = "dgvConnectedStations"
        Me.dgvConnectedStations.ReadOnly = True
        Me.dgvConnectedStations.RowHeadersVisible = False
        Me.dgvConnectedStations.RowHeadersWidth = 66
        Me.dgvConnectedStations.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvConnectedStations.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvConnectedStations.Size = New System.Drawing.Size(294, 90)
        Me.dgvConnectedStations.TabIndex = 28
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn1.HeaderText = "IP"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 144
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle20.Format = "N4"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn2.HeaderText = "MAC"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 147
        '
        'cmdShowConnectedStations
        '
        Me.cmdShowConnectedStations.Location = New System.Drawing.Point(4, 111)
        Me.cmdShowConnectedStations.Name = "cmdShowConnectedStations"
        Me.cmdShowConnectedStations.Size = New System.Drawing.Size(292, 28)
        Me.cmdShowConnectedStations.TabIndex = 87
        Me.cmdShowConnectedStations.Text = "Verbundene Stationen Anzeigen"
        Me.cmdShowConnectedStations.UseVisualStyleBackColor = True
        '
        'fraModuleFirmwareAP
        '
        Me.fraModuleFirmwareAP.Controls.Add(Me.txtInfoAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.cmdInfoTCPClientAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.cmdInfoStation)
        Me.fraModuleFirmwareAP.Controls.Add(Me.cmdInfoFirmwareAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.lblTCPConnectedStatusAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.lblTCPConnectedAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.lblConnectionStatusAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.lblConnectedAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.lblCurrentModeAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.lblModeAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.lblWifiModuleStatusAP)
        Me.fraModuleFirmwareAP.Controls.Add(Me.lblModuleReadyAP)
        Me.fraModuleFirmwareAP.Location = New System.Drawing.Point(217, 3)
        Me.fraModuleFirmwareAP.Name = "fraModuleFirmwareAP"
        Me.fraModuleFirmwareAP.Size = New System.Drawing.Size(300, 177)
        Me.fraModuleFirmwareAP.TabIndex = 119
        Me.fraModuleFirmwareAP.TabStop = False
        Me.fraModuleFirmwareAP.Text = "Wifi Modul"
        '
        'txtInfoAP
        '
        Me.txtInfoAP.BackColor = System.Drawing.SystemColors.Window
        Me.txtInfoAP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInfoAP.Location = New System.Drawing.Point(6, 40)
        Me.txtInfoAP.Multiline = True
        Me.txtInfoAP.Name = "txtInfoAP"
        Me.txtInfoAP.ReadOnly = True
        Me.txtInfoAP.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoAP.Size = New System.Drawing.Size(288, 77)
        Me.txtInfoAP.TabIndex = 90
        '
        'cmdInfoTCPClientAP
        '
        Me.cmdInfoTCPClientAP.Location = New System.Drawing.Point(154, 150)
        Me.cmdInfoTCPClientAP.Name = "cmdInfoTCPClientAP"
        Me.cmdInfoTCPClientAP.Size = New System.Drawing.Size(20, 20)
        Me.cmdInfoTCPClientAP.TabIndex = 86
        Me.cmdInfoTCPClientAP.Text = "i"
        Me.cmdInfoTCPClientAP.UseVisualStyleBackColor = True
        '
        'cmdInfoStation
        '
        Me.cmdInfoStation.Location = New System.Drawing.Point(154, 124)
        Me.cmdInfoStation.Name = "cmdInfoStation"
        Me.cmdInfoStation.Size = New System.Drawing.Size(20, 20)
        Me.cmdInfoStation.TabIndex = 85
        Me.cmdInfoStation.Text = "i"
        Me.cmdInfoStation.UseVisualStyleBackColor = True
        '
        'cmdInfoFirmwareAP
        '
        Me.cmdInfoFirmwareAP.Location = New System.Drawing.Point(154, 15)
        Me.cmdInfoFirmwareAP.Name = "cmdInfoFirmwareAP"
        Me.cmdInfoFirmwareAP.Size = New System.Drawing.Size(20, 20)
        Me.cmdInfoFirmwareAP.TabIndex = 84
        Me.cmdInfoFirmwareAP.Text = "i"
        Me.cmdInfoFirmwareAP.UseVisualStyleBackColor = True
        '
        'lblTCPConnectedStatusAP
        '
        Me.lblTCPConnectedStatusAP.Image = My.Resources.Resources.Cancel16x16x256
        Me.lblTCPConnectedStatusAP.Location = New System.Drawing.Point(120, 146)
        Me.lblTCPConnectedStatusAP.Name = "lblTCPConnectedStatusAP"
        Me.lblTCPConnectedStatusAP.Size = New System.Drawing.Size(32, 28)
        Me.lblTCPConnectedStatusAP.TabIndex = 91
        Me.lblTCPConnectedStatusAP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTCPConnectedAP
        '
        Me.lblTCPConnectedAP.Location = New System.Drawing.Point(6, 155)
        Me.lblTCPConnectedAP.Name = "lblTCPConnectedAP"
        Me.lblTCPConnectedAP.Size = New System.Drawing.Size(120, 13)
        Me.lblTCPConnectedAP.TabIndex = 90
        Me.lblTCPConnectedAP.Text = "TCP Client Verbunden"
        '
        'lblConnectionStatusAP
        '
        Me.lblConnectionStatusAP.Image = My.Resources.Resources.Cancel16x16x256
        Me.lblConnectionStatusAP.Location = New System.Drawing.Point(120, 120)
        Me.lblConnectionStatusAP.Name = "lblConnectionStatusAP"
        Me.lblConnectionStatusAP.Size = New System.Drawing.Size(32, 28)
        Me.lblConnectionStatusAP.TabIndex = 89
        Me.lblConnectionStatusAP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblConnectedAP
        '
        Me.lblConnectedAP.Location = New System.Drawing.Point(6, 129)
        Me.lblConnectedAP.Name = "lblConnectedAP"
        Me.lblConnectedAP.Size = New System.Drawing.Size(100, 13)
        Me.lblConnectedAP.TabIndex = 88
        Me.lblConnectedAP.Text = "Station Verbunden"
        '
        'lblCurrentModeAP
        '
        Me.lblCurrentModeAP.Location = New System.Drawing.Point(220, 18)
        Me.lblCurrentModeAP.Name = "lblCurrentModeAP"
        Me.lblCurrentModeAP.Size = New System.Drawing.Size(75, 13)
        Me.lblCurrentModeAP.TabIndex = 70
        '
        'lblModeAP
        '
        Me.lblModeAP.AutoSize = True
        Me.lblModeAP.Location = New System.Drawing.Point(177, 18)
        Me.lblModeAP.Name = "lblModeAP"
        Me.lblModeAP.Size = New System.Drawing.Size(45, 13)
        Me.lblModeAP.TabIndex = 69
        Me.lblModeAP.Text = "Modus: "
        '
        'lblWifiModuleStatusAP
        '
        Me.lblWifiModuleStatusAP.AutoSize = True
        Me.lblWifiModuleStatusAP.Location = New System.Drawing.Point(6, 20)
        Me.lblWifiModuleStatusAP.Name = "lblWifiModuleStatusAP"
        Me.lblWifiModuleStatusAP.Size = New System.Drawing.Size(90, 13)
        Me.lblWifiModuleStatusAP.TabIndex = 67
        Me.lblWifiModuleStatusAP.Text = "WiFi Modul Bereit"
        '
        'lblModuleReadyAP
        '
        Me.lblModuleReadyAP.Image = My.Resources.Resources.Cancel16x16x256
        Me.lblModuleReadyAP.Location = New System.Drawing.Point(120, 11)
        Me.lblModuleReadyAP.Name = "lblModuleReadyAP"
        Me.lblModuleReadyAP.Size = New System.Drawing.Size(32, 28)
        Me.lblModuleReadyAP.TabIndex = 66
        Me.lblModuleReadyAP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSSID
        '
        Me.chkSSID.AutoSize = True
        Me.chkSSID.Location = New System.Drawing.Point(93, 167)
        Me.chkSSID.Name = "chkSSID"
        Me.chkSSID.Size = New System.Drawing.Size(15, 14)
        Me.chkSSID.TabIndex = 76
        Me.chkSSID.UseVisualStyleBackColor = True
        '
        'cmbChannel
        '
        Me.cmbChannel.BackColor = System.Drawing.SystemColors.Window
        Me.cmbChannel.FormattingEnabled = True
        Me.cmbChannel.Items.AddRange(New Object() {"1 ", "2 ", "3 ", "4 ", "5 ", "6 ", "7", "8", "9 ", "10", "11", "12", "13"})
        Me.cmbChannel.Location = New System.Drawing.Point(114, 214)
        Me.cmbChannel.Name = "cmbChannel"
        Me.cmbChannel.Size = New System.Drawing.Size(97, 21)
        Me.cmbChannel.TabIndex = 79
        '
        'lblChannel
        '
        Me.lblChannel.Location = New System.Drawing.Point(6, 218)
        Me.lblChannel.Name = "lblChannel"
        Me.lblChannel.Size = New System.Drawing.Size(92, 18)
        Me.lblChannel.TabIndex = 118
        Me.lblChannel.Text = "Kanal"
        '
        'txtEndIP
        '
        Me.txtEndIP.Location = New System.Drawing.Point(114, 111)
        Me.txtEndIP.MaxLength = 15
        Me.txtEndIP.Name = "txtEndIP"
        Me.txtEndIP.Size = New System.Drawing.Size(97, 20)
        Me.txtEndIP.TabIndex = 74
        Me.txtEndIP.Text = "0.0.0.0"
        Me.txtEndIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStartIP
        '
        Me.txtStartIP.Location = New System.Drawing.Point(114, 85)
        Me.txtStartIP.MaxLength = 15
        Me.txtStartIP.Name = "txtStartIP"
        Me.txtStartIP.Size = New System.Drawing.Size(97, 20)
        Me.txtStartIP.TabIndex = 73
        Me.txtStartIP.Text = "0.0.0.0"
        Me.txtStartIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMaskAP
        '
        Me.txtMaskAP.Location = New System.Drawing.Point(114, 33)
        Me.txtMaskAP.MaxLength = 15
        Me.txtMaskAP.Name = "txtMaskAP"
        Me.txtMaskAP.Size = New System.Drawing.Size(97, 20)
        Me.txtMaskAP.TabIndex = 71
        Me.txtMaskAP.Text = "0.0.0.0"
        Me.txtMaskAP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPortAP
        '
        Me.txtPortAP.Location = New System.Drawing.Point(114, 241)
        Me.txtPortAP.MaxLength = 5
        Me.txtPortAP.Name = "txtPortAP"
        Me.txtPortAP.Size = New System.Drawing.Size(97, 20)
        Me.txtPortAP.TabIndex = 80
        Me.txtPortAP.Text = "0"
        Me.txtPortAP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMACAP
        '
        Me.txtMACAP.Location = New System.Drawing.Point(114, 137)
        Me.txtMACAP.MaxLength = 17
        Me.txtMACAP.Name = "txtMACAP"
        Me.txtMACAP.Size = New System.Drawing.Size(97, 20)
        Me.txtMACAP.TabIndex = 75
        Me.txtMACAP.Text = "00:00:00:00:00:00"
        Me.txtMACAP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPswdAP
        '
        Me.txtPswdAP.BackColor = System.Drawing.SystemColors.Window
        Me.txtPswdAP.Location = New System.Drawing.Point(114, 189)
        Me.txtPswdAP.MaxLength = 50
        Me.txtPswdAP.Name = "txtPswdAP"
        Me.txtPswdAP.Size = New System.Drawing.Size(97, 20)
        Me.txtPswdAP.TabIndex = 78
        Me.txtPswdAP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSSIDAP
        '
        Me.txtSSIDAP.BackColor = System.Drawing.SystemColors.Window
        Me.txtSSIDAP.Location = New System.Drawing.Point(114, 163)
        Me.txtSSIDAP.MaxLength = 50
        Me.txtSSIDAP.Name = "txtSSIDAP"
        Me.txtSSIDAP.Size = New System.Drawing.Size(97, 20)
        Me.txtSSIDAP.TabIndex = 77
        Me.txtSSIDAP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIPAP
        '
        Me.txtIPAP.Location = New System.Drawing.Point(114, 7)
        Me.txtIPAP.MaxLength = 15
        Me.txtIPAP.Name = "txtIPAP"
        Me.txtIPAP.Size = New System.Drawing.Size(97, 20)
        Me.txtIPAP.TabIndex = 70
        Me.txtIPAP.Text = "0.0.0.0"
        Me.txtIPAP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEndIP
        '
        Me.lblEndIP.Location = New System.Drawing.Point(6, 115)
        Me.lblEndIP.Name = "lblEndIP"
        Me.lblEndIP.Size = New System.Drawing.Size(92, 18)
        Me.lblEndIP.TabIndex = 116
        Me.lblEndIP.Text = "End IP Adresse"
        '
        'cmdGetFromFlashAP
        '
        Me.cmdGetFromFlashAP.Location = New System.Drawing.Point(110, 300)
        Me.cmdGetFromFlashAP.Name = "cmdGetFromFlashAP"
        Me.cmdGetFromFlashAP.Size = New System.Drawing.Size(102, 28)
        Me.cmdGetFromFlashAP.TabIndex = 83
        Me.cmdGetFromFlashAP.Text = "Flash Auslesen"
        Me.cmdGetFromFlashAP.UseVisualStyleBackColor = True
        '
        'cmdGetFromModuleAP
        '
        Me.cmdGetFromModuleAP.Location = New System.Drawing.Point(6, 300)
        Me.cmdGetFromModuleAP.Name = "cmdGetFromModuleAP"
        Me.cmdGetFromModuleAP.Size = New System.Drawing.Size(101, 28)
        Me.cmdGetFromModuleAP.TabIndex = 82
        Me.cmdGetFromModuleAP.Text = "Modul Auslesen"
        Me.cmdGetFromModuleAP.UseVisualStyleBackColor = True
        '
        'lblStartIP
        '
        Me.lblStartIP.Location = New System.Drawing.Point(6, 89)
        Me.lblStartIP.Name = "lblStartIP"
        Me.lblStartIP.Size = New System.Drawing.Size(92, 18)
        Me.lblStartIP.TabIndex = 109
        Me.lblStartIP.Text = "Start IP Adresse"
        '
        'lblMaskAP
        '
        Me.lblMaskAP.Location = New System.Drawing.Point(6, 37)
        Me.lblMaskAP.Name = "lblMaskAP"
        Me.lblMaskAP.Size = New System.Drawing.Size(92, 18)
        Me.lblMaskAP.TabIndex = 108
        Me.lblMaskAP.Text = "Subnetzmaske"
        '
        'cmdSetAP
        '
        Me.cmdSetAP.Location = New System.Drawing.Point(6, 268)
        Me.cmdSetAP.Name = "cmdSetAP"
        Me.cmdSetAP.Size = New System.Drawing.Size(206, 28)
        Me.cmdSetAP.TabIndex = 81
        Me.cmdSetAP.Text = "AP Setzen"
        Me.cmdSetAP.UseVisualStyleBackColor = True
        '
        'lblPortAP
        '
        Me.lblPortAP.Location = New System.Drawing.Point(6, 244)
        Me.lblPortAP.Name = "lblPortAP"
        Me.lblPortAP.Size = New System.Drawing.Size(92, 18)
        Me.lblPortAP.TabIndex = 104
        Me.lblPortAP.Text = "Port"
        '
        'lblMACAP
        '
        Me.lblMACAP.Location = New System.Drawing.Point(6, 141)
        Me.lblMACAP.Name = "lblMACAP"
        Me.lblMACAP.Size = New System.Drawing.Size(92, 18)
        Me.lblMACAP.TabIndex = 101
        Me.lblMACAP.Text = "MAC Adresse"
        '
        'lblSSIDAP
        '
        Me.lblSSIDAP.Location = New System.Drawing.Point(6, 166)
        Me.lblSSIDAP.Name = "lblSSIDAP"
        Me.lblSSIDAP.Size = New System.Drawing.Size(92, 18)
        Me.lblSSIDAP.TabIndex = 98
        Me.lblSSIDAP.Text = "Wifi SSID"
        '
        'lblPasswordAP
        '
        Me.lblPasswordAP.Location = New System.Drawing.Point(6, 192)
        Me.lblPasswordAP.Name = "lblPasswordAP"
        Me.lblPasswordAP.Size = New System.Drawing.Size(92, 18)
        Me.lblPasswordAP.TabIndex = 97
        Me.lblPasswordAP.Text = "Wifi Passwort"
        '
        'lblIPAP
        '
        Me.lblIPAP.Location = New System.Drawing.Point(6, 11)
        Me.lblIPAP.Name = "lblIPAP"
        Me.lblIPAP.Size = New System.Drawing.Size(92, 18)
        Me.lblIPAP.TabIndex = 95
        Me.lblIPAP.Text = "IP Adresse"
        '
        'lblDHCPServer
        '
        Me.lblDHCPServer.Location = New System.Drawing.Point(6, 63)
        Me.lblDHCPServer.Name = "lblDHCPServer"
        Me.lblDHCPServer.Size = New System.Drawing.Size(108, 18)
        Me.lblDHCPServer.TabIndex = 94
        Me.lblDHCPServer.Text = "DHCP Server"
        '
        'cmbDHCPServer
        '
        Me.cmbDHCPServer.AutoCompleteCustomSource.AddRange(New String() {"Aktiviert", "Deaktiviert"})
        Me.cmbDHCPServer.FormattingEnabled = True
        Me.cmbDHCPServer.Items.AddRange(New Object() {"Aktivieren", "Deaktivieren"})
        Me.cmbDHCPServer.Location = New System.Drawing.Point(114, 58)
        Me.cmbDHCPServer.Name = "cmbDHCPServer"
        Me.cmbDHCPServer.Size = New System.Drawing.Size(97, 21)
        Me.cmbDHCPServer.TabIndex = 72
        '
        'tbpStation
        '
        Me.tbpStation.Controls.Add(Me.fraAvailableWifiAP)
        Me.tbpStation.Controls.Add(Me.fraModulFirmware)
        Me.tbpStation.Controls.Add(Me.cmbInitTime)
        Me.tbpStation.Controls.Add(Me.lblConnectingTime)
        Me.tbpStation.Controls.Add(Me.cmdGetfromFlash)
        Me.tbpStation.Controls.Add(Me.txtAPMAC)
        Me.tbpStation.Controls.Add(Me.txtMask)
        Me.tbpStation.Controls.Add(Me.txtGateway)
        Me.tbpStation.Controls.Add(Me.txtPort)
        Me.tbpStation.Controls.Add(Me.txtMAC)
        Me.tbpStation.Controls.Add(Me.txtPswd)
        Me.tbpStation.Controls.Add(Me.txtSSID)
        Me.tbpStation.Controls.Add(Me.txtIP)
        Me.tbpStation.Controls.Add(Me.lblAPMAC)
        Me.tbpStation.Controls.Add(Me.cmdGetfromModule)
        Me.tbpStation.Controls.Add(Me.lblMask)
        Me.tbpStation.Controls.Add(Me.lblGateway)
        Me.tbpStation.Controls.Add(Me.cmdStationSet)
        Me.tbpStation.Controls.Add(Me.lblPort)
        Me.tbpStation.Controls.Add(Me.lblMAC)
        Me.tbpStation.Controls.Add(Me.lblSSID)
        Me.tbpStation.Controls.Add(Me.lblPassword)
        Me.tbpStation.Controls.Add(Me.lblIP)
        Me.tbpStation.Controls.Add(Me.lblDHCP)
        Me.tbpStation.Controls.Add(Me.cmbDHCP)
        Me.tbpStation.Location = New System.Drawing.Point(4, 22)
        Me.tbpStation.Name = "tbpStation"
        Me.tbpStation.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpStation.Size = New System.Drawing.Size(522, 333)
        Me.tbpStation.TabIndex = 0
        Me.tbpStation.Text = "Station"
        Me.tbpStation.UseVisualStyleBackColor = True
        '
        'fraAvailableWifiAP
        '
        Me.fraAvailableWifiAP.Controls.Add(Me.dgvAvailableAP)
        Me.fraAvailableWifiAP.Controls.Add(Me.cmdInsertSSID)
        Me.fraAvailableWifiAP.Controls.Add(Me.cmdSearchNetworks)
        Me.fraAvailableWifiAP.Location = New System.Drawing.Point(217, 182)
        Me.fraAvailableWifiAP.Name = "fraAvailableWifiAP"
        Me.fraAvailableWifiAP.Size = New System.Drawing.Size(300, 145)
        Me.fraAvailableWifiAP.TabIndex = 94
        Me.fraAvailableWifiAP.TabStop = False
        Me.fraAvailableWifiAP.Text = "Gefundene AP"
        '
        'dgvAvailableAP
        '
        Me.dgvAvailableAP.AllowUserToAddRows = False
        Me.dgvAvailableAP.AllowUserToDeleteRows = False
        Me.dgvAvailableAP.AllowUserToResizeColumns = False
        Me.dgvAvailableAP.AllowUserToResizeRows = False
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvAvailableAP.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvAvailableAP.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvAvailableAP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAvailableAP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dgvAvailableAP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAvailableAP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmSSID, Me.clmBSSID, Me.clmEncryption})
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.GreenYellow
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAvailableAP.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgvAvailableAP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvAvailableAP.Location = New System.Drawing.Point(3, 16)
        Me.dgvAvailableAP.MultiSelect = False
        Me.dgvAvailableAP.Name = "dgvAvailableAP"
        Me.dgvAvailableAP.ReadOnly = True
        Me.dgvAvailableAP.RowHeadersVisible = False
        Me.dgvAvailableAP.RowHeadersWidth = 66
        Me.dgvAvailableAP.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgvAvailableAP.RowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvAvailableAP.Size = New System.Drawing.Size(294, 90)
        Me.dgvAvailableAP.TabIndex = 28
        '
        'clmSSID
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.clmSSID.DefaultCellStyle = DataGridViewCellStyle25
        Me.clmSSID.HeaderText = "SSID"
        Me.clmSSID.Name = "clmSSID"
        Me.clmSSID.ReadOnly = True
        Me.clmSSID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmSSID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmSSID.Width = 97
        '
        'clmBSSID
        '
        DataGridViewCellStyle26.Format = "N4"
        Me.clmBSSID.DefaultCellStyle = DataGridViewCellStyle26
        Me.clmBSSID.HeaderText = "BSSID"
        Me.clmBSSID.Name = "clmBSSID"
        Me.clmBSSID.ReadOnly = True
        Me.clmBSSID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmBSSID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmBSSID.Width = 97
        '
        'clmEncryption
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.Format = "N4"
        Me.clmEncryption.DefaultCellStyle = DataGridViewCellStyle27
        Me.clmEncryption.HeaderText = "Verschlüsselung"
        Me.clmEncryption.Name = "clmEncryption"
        Me.clmEncryption.ReadOnly = True
        Me.clmEncryption.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmEncryption.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmEncryption.Width = 97
        '
        'cmdInsertSSID
        '
        Me.cmdInsertSSID.Location = New System.Drawing.Point(4, 111)
        Me.cmdInsertSSID.Name = "cmdInsertSSID"
        Me.cmdInsertSSID.Size = New System.Drawing.Size(144, 28)
        Me.cmdInsertSSID.TabIndex = 26
        Me.cmdInsertSSID.Text = "Netzwerk Einfügen"
        Me.cmdInsertSSID.UseVisualStyleBackColor = True
        '
        'cmdSearchNetworks
        '
        Me.cmdSearchNetworks.Location = New System.Drawing.Point(152, 111)
        Me.cmdSearchNetworks.Name = "cmdSearchNetworks"
        Me.cmdSearchNetworks.Size = New System.Drawing.Size(144, 28)
        Me.cmdSearchNetworks.TabIndex = 27
        Me.cmdSearchNetworks.Text = "Netzwerke Suchen"
        Me.cmdSearchNetworks.UseVisualStyleBackColor = True
        '
        'fraModulFirmware
        '
        Me.fraModulFirmware.Controls.Add(Me.txtInfo)
        Me.fraModulFirmware.Controls.Add(Me.cmdInfoTCPClient)
        Me.fraModulFirmware.Controls.Add(Me.cmdInfoAP)
        Me.fraModulFirmware.Controls.Add(Me.cmdInfoFirmware)
        Me.fraModulFirmware.Controls.Add(Me.lblTCPConnectedStatus)
        Me.fraModulFirmware.Controls.Add(Me.lblTCPConnected)
        Me.fraModulFirmware.Controls.Add(Me.lblConnectionStatus)
        Me.fraModulFirmware.Controls.Add(Me.lblConnected)
        Me.fraModulFirmware.Controls.Add(Me.lblCurrentMode)
        Me.fraModulFirmware.Controls.Add(Me.lblMode)
        Me.fraModulFirmware.Controls.Add(Me.lblWifiModuleStatus)
        Me.fraModulFirmware.Controls.Add(Me.lblModuleReady)
        Me.fraModulFirmware.Location = New System.Drawing.Point(217, 3)
        Me.fraModulFirmware.Name = "fraModulFirmware"
        Me.fraModulFirmware.Size = New System.Drawing.Size(300, 177)
        Me.fraModulFirmware.TabIndex = 93
        Me.fraModulFirmware.TabStop = False
        Me.fraModulFirmware.Text = "Wifi Modul"
        '
        'txtInfo
        '
        Me.txtInfo.BackColor = System.Drawing.SystemColors.Window
        Me.txtInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInfo.Location = New System.Drawing.Point(6, 40)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfo.Size = New System.Drawing.Size(288, 77)
        Me.txtInfo.TabIndex = 90
        '
        'cmdInfoTCPClient
        '
        Me.cmdInfoTCPClient.Location = New System.Drawing.Point(154, 150)
        Me.cmdInfoTCPClient.Name = "cmdInfoTCPClient"
        Me.cmdInfoTCPClient.Size = New System.Drawing.Size(20, 20)
        Me.cmdInfoTCPClient.TabIndex = 25
        Me.cmdInfoTCPClient.Text = "i"
        Me.cmdInfoTCPClient.UseVisualStyleBackColor = True
        '
        'cmdInfoAP
        '
        Me.cmdInfoAP.Location = New System.Drawing.Point(154, 124)
        Me.cmdInfoAP.Name = "cmdInfoAP"
        Me.cmdInfoAP.Size = New System.Drawing.Size(20, 20)
        Me.cmdInfoAP.TabIndex = 24
        Me.cmdInfoAP.Text = "i"
        Me.cmdInfoAP.UseVisualStyleBackColor = True
        '
        'cmdInfoFirmware
        '
        Me.cmdInfoFirmware.Location = New System.Drawing.Point(154, 15)
        Me.cmdInfoFirmware.Name = "cmdInfoFirmware"
        Me.cmdInfoFirmware.Size = New System.Drawing.Size(20, 20)
        Me.cmdInfoFirmware.TabIndex = 23
        Me.cmdInfoFirmware.Text = "i"
        Me.cmdInfoFirmware.UseVisualStyleBackColor = True
        '
        'lblTCPConnectedStatus
        '
        Me.lblTCPConnectedStatus.Image = My.Resources.Resources.Cancel16x16x256
        Me.lblTCPConnectedStatus.Location = New System.Drawing.Point(120, 146)
        Me.lblTCPConnectedStatus.Name = "lblTCPConnectedStatus"
        Me.lblTCPConnectedStatus.Size = New System.Drawing.Size(32, 28)
        Me.lblTCPConnectedStatus.TabIndex = 91
        Me.lblTCPConnectedStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTCPConnected
        '
        Me.lblTCPConnected.Location = New System.Drawing.Point(6, 155)
        Me.lblTCPConnected.Name = "lblTCPConnected"
        Me.lblTCPConnected.Size = New System.Drawing.Size(120, 13)
        Me.lblTCPConnected.TabIndex = 90
        Me.lblTCPConnected.Text = "TCP Client Verbunden"
        '
        'lblConnectionStatus
        '
        Me.lblConnectionStatus.Image = My.Resources.Resources.Cancel16x16x256
        Me.lblConnectionStatus.Location = New System.Drawing.Point(120, 120)
        Me.lblConnectionStatus.Name = "lblConnectionStatus"
        Me.lblConnectionStatus.Size = New System.Drawing.Size(32, 28)
        Me.lblConnectionStatus.TabIndex = 89
        Me.lblConnectionStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblConnected
        '
        Me.lblConnected.Location = New System.Drawing.Point(6, 129)
        Me.lblConnected.Name = "lblConnected"
        Me.lblConnected.Size = New System.Drawing.Size(110, 13)
        Me.lblConnected.TabIndex = 88
        Me.lblConnected.Text = "Mit AP Verbunden"
        '
        'lblCurrentMode
        '
        Me.lblCurrentMode.Location = New System.Drawing.Point(220, 18)
        Me.lblCurrentMode.Name = "lblCurrentMode"
        Me.lblCurrentMode.Size = New System.Drawing.Size(75, 13)
        Me.lblCurrentMode.TabIndex = 70
        '
        'lblMode
        '
        Me.lblMode.AutoSize = True
        Me.lblMode.Location = New System.Drawing.Point(177, 18)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(45, 13)
        Me.lblMode.TabIndex = 69
        Me.lblMode.Text = "Modus: "
        '
        'lblWifiModuleStatus
        '
        Me.lblWifiModuleStatus.AutoSize = True
        Me.lblWifiModuleStatus.Location = New System.Drawing.Point(6, 20)
        Me.lblWifiModuleStatus.Name = "lblWifiModuleStatus"
        Me.lblWifiModuleStatus.Size = New System.Drawing.Size(90, 13)
        Me.lblWifiModuleStatus.TabIndex = 67
        Me.lblWifiModuleStatus.Text = "WiFi Modul Bereit"
        '
        'lblModuleReady
        '
        Me.lblModuleReady.Image = My.Resources.Resources.Cancel16x16x256
        Me.lblModuleReady.Location = New System.Drawing.Point(120, 11)
        Me.lblModuleReady.Name = "lblModuleReady"
        Me.lblModuleReady.Size = New System.Drawing.Size(32, 28)
        Me.lblModuleReady.TabIndex = 66
        Me.lblModuleReady.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbInitTime
        '
        Me.cmbInitTime.BackColor = System.Drawing.Color.GreenYellow
        Me.cmbInitTime.FormattingEnabled = True
        Me.cmbInitTime.Items.AddRange(New Object() {"1 s", "2 s", "3 s", "4 s", "5 s", "6 s", "7 s", "8 s", "9 s", "10 s", "11 s", "12 s", "13 s", "14 s", "15 s", "16 s", "17 s", "18 s ", "19 s ", "20 s"})
        Me.cmbInitTime.Location = New System.Drawing.Point(114, 241)
        Me.cmbInitTime.Name = "cmbInitTime"
        Me.cmbInitTime.Size = New System.Drawing.Size(97, 21)
        Me.cmbInitTime.TabIndex = 19
        '
        'lblConnectingTime
        '
        Me.lblConnectingTime.Location = New System.Drawing.Point(6, 244)
        Me.lblConnectingTime.Name = "lblConnectingTime"
        Me.lblConnectingTime.Size = New System.Drawing.Size(92, 18)
        Me.lblConnectingTime.TabIndex = 91
        Me.lblConnectingTime.Text = "Initialisierungszeit"
        '
        'cmdGetfromFlash
        '
        Me.cmdGetfromFlash.Location = New System.Drawing.Point(110, 300)
        Me.cmdGetfromFlash.Name = "cmdGetfromFlash"
        Me.cmdGetfromFlash.Size = New System.Drawing.Size(102, 28)
        Me.cmdGetfromFlash.TabIndex = 22
        Me.cmdGetfromFlash.Text = "Flash Auslesen"
        Me.cmdGetfromFlash.UseVisualStyleBackColor = True
        '
        'txtAPMAC
        '
        Me.txtAPMAC.BackColor = System.Drawing.Color.GreenYellow
        Me.txtAPMAC.Location = New System.Drawing.Point(114, 215)
        Me.txtAPMAC.MaxLength = 17
        Me.txtAPMAC.Name = "txtAPMAC"
        Me.txtAPMAC.Size = New System.Drawing.Size(97, 20)
        Me.txtAPMAC.TabIndex = 18
        Me.txtAPMAC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMask
        '
        Me.txtMask.Location = New System.Drawing.Point(114, 85)
        Me.txtMask.MaxLength = 15
        Me.txtMask.Name = "txtMask"
        Me.txtMask.Size = New System.Drawing.Size(97, 20)
        Me.txtMask.TabIndex = 13
        Me.txtMask.Text = "0.0.0.0"
        Me.txtMask.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGateway
        '
        Me.txtGateway.Location = New System.Drawing.Point(114, 59)
        Me.txtGateway.MaxLength = 15
        Me.txtGateway.Name = "txtGateway"
        Me.txtGateway.Size = New System.Drawing.Size(97, 20)
        Me.txtGateway.TabIndex = 12
        Me.txtGateway.Text = "0.0.0.0"
        Me.txtGateway.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(114, 111)
        Me.txtPort.MaxLength = 5
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(97, 20)
        Me.txtPort.TabIndex = 14
        Me.txtPort.Text = "0"
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMAC
        '
        Me.txtMAC.Location = New System.Drawing.Point(114, 137)
        Me.txtMAC.MaxLength = 17
        Me.txtMAC.Name = "txtMAC"
        Me.txtMAC.Size = New System.Drawing.Size(97, 20)
        Me.txtMAC.TabIndex = 15
        Me.txtMAC.Text = "00:00:00:00:00:00"
        Me.txtMAC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPswd
        '
        Me.txtPswd.BackColor = System.Drawing.Color.GreenYellow
        Me.txtPswd.Location = New System.Drawing.Point(114, 189)
        Me.txtPswd.MaxLength = 50
        Me.txtPswd.Name = "txtPswd"
        Me.txtPswd.Size = New System.Drawing.Size(97, 20)
        Me.txtPswd.TabIndex = 17
        Me.txtPswd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSSID
        '
        Me.txtSSID.BackColor = System.Drawing.Color.GreenYellow
        Me.txtSSID.Location = New System.Drawing.Point(114, 163)
        Me.txtSSID.MaxLength = 50
        Me.txtSSID.Name = "txtSSID"
        Me.txtSSID.Size = New System.Drawing.Size(97, 20)
        Me.txtSSID.TabIndex = 16
        Me.txtSSID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIP
        '
        Me.txtIP.Location = New System.Drawing.Point(114, 33)
        Me.txtIP.MaxLength = 15
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(97, 20)
        Me.txtIP.TabIndex = 11
        Me.txtIP.Text = "0.0.0.0"
        Me.txtIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblAPMAC
        '
        Me.lblAPMAC.Location = New System.Drawing.Point(6, 218)
        Me.lblAPMAC.Name = "lblAPMAC"
        Me.lblAPMAC.Size = New System.Drawing.Size(92, 18)
        Me.lblAPMAC.TabIndex = 18
        Me.lblAPMAC.Text = "AP MAC Adresse"
        '
        'cmdGetfromModule
        '
        Me.cmdGetfromModule.Location = New System.Drawing.Point(6, 300)
        Me.cmdGetfromModule.Name = "cmdGetfromModule"
        Me.cmdGetfromModule.Size = New System.Drawing.Size(101, 28)
        Me.cmdGetfromModule.TabIndex = 21
        Me.cmdGetfromModule.Text = "Modul Auslesen"
        Me.cmdGetfromModule.UseVisualStyleBackColor = True
        '
        'lblMask
        '
        Me.lblMask.Location = New System.Drawing.Point(6, 89)
        Me.lblMask.Name = "lblMask"
        Me.lblMask.Size = New System.Drawing.Size(92, 18)
        Me.lblMask.TabIndex = 16
        Me.lblMask.Text = "Subnetzmaske"
        '
        'lblGateway
        '
        Me.lblGateway.Location = New System.Drawing.Point(6, 63)
        Me.lblGateway.Name = "lblGateway"
        Me.lblGateway.Size = New System.Drawing.Size(92, 18)
        Me.lblGateway.TabIndex = 15
        Me.lblGateway.Text = "Gateway"
        '
        'cmdStationSet
        '
        Me.cmdStationSet.Location = New System.Drawing.Point(6, 268)
        Me.cmdStationSet.Name = "cmdStationSet"
        Me.cmdStationSet.Size = New System.Drawing.Size(206, 28)
        Me.cmdStationSet.TabIndex = 20
        Me.cmdStationSet.Text = "Station Setzen"
        Me.cmdStationSet.UseVisualStyleBackColor = True
        '
        'lblPort
        '
        Me.lblPort.Location = New System.Drawing.Point(6, 115)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(92, 18)
        Me.lblPort.TabIndex = 11
        Me.lblPort.Text = "Port"
        '
        'lblMAC
        '
        Me.lblMAC.Location = New System.Drawing.Point(6, 141)
        Me.lblMAC.Name = "lblMAC"
        Me.lblMAC.Size = New System.Drawing.Size(92, 18)
        Me.lblMAC.TabIndex = 8
        Me.lblMAC.Text = "MAC Adresse"
        '
        'lblSSID
        '
        Me.lblSSID.Location = New System.Drawing.Point(6, 166)
        Me.lblSSID.Name = "lblSSID"
        Me.lblSSID.Size = New System.Drawing.Size(92, 18)
        Me.lblSSID.TabIndex = 5
        Me.lblSSID.Text = "Wifi SSID"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(6, 192)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(92, 18)
        Me.lblPassword.TabIndex = 4
        Me.lblPassword.Text = "Wifi Passwort"
        '
        'lblIP
        '
        Me.lblIP.Location = New System.Drawing.Point(6, 37)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(92, 18)
        Me.lblIP.TabIndex = 2
        Me.lblIP.Text = "IP Adresse"
        '
        'lblDHCP
        '
        Me.lblDHCP.Location = New System.Drawing.Point(6, 10)
        Me.lblDHCP.Name = "lblDHCP"
        Me.lblDHCP.Size = New System.Drawing.Size(108, 18)
        Me.lblDHCP.TabIndex = 1
        Me.lblDHCP.Text = "DHCP / Statische IP"
        '
        'cmbDHCP
        '
        Me.cmbDHCP.FormattingEnabled = True
        Me.cmbDHCP.Items.AddRange(New Object() {"Static IP", "DHCP"})
        Me.cmbDHCP.Location = New System.Drawing.Point(114, 6)
        Me.cmbDHCP.Name = "cmbDHCP"
        Me.cmbDHCP.Size = New System.Drawing.Size(97, 21)
        Me.cmbDHCP.TabIndex = 10
        '
        'tabWifiMode
        '
        Me.tabWifiMode.Controls.Add(Me.tbpStation)
        Me.tabWifiMode.Controls.Add(Me.tbpAP)
        Me.tabWifiMode.Location = New System.Drawing.Point(3, 3)
        Me.tabWifiMode.Name = "tabWifiMode"
        Me.tabWifiMode.SelectedIndex = 0
        Me.tabWifiMode.Size = New System.Drawing.Size(530, 359)
        Me.tabWifiMode.TabIndex = 83
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(426, 367)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(106, 38)
        Me.cmdOK.TabIndex = 91
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmWiFiSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 410)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdInitModule)
        Me.Controls.Add(Me.fraStatus)
        Me.Controls.Add(Me.tabWifiMode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmWiFiSettings"
        Me.Text = "WiFi Einstellungen"
        Me.fraStatus.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tbpAP.ResumeLayout(False)
        Me.tbpAP.PerformLayout()
        Me.fraConnectedStations.ResumeLayout(False)
        CType(Me.dgvConnectedStations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraModuleFirmwareAP.ResumeLayout(False)
        Me.fraModuleFirmwareAP.PerformLayout()
        Me.tbpStation.ResumeLayout(False)
        Me.tbpStation.PerformLayout()
        Me.fraAvailableWifiAP.ResumeLayout(False)
        CType(Me.dgvAvailableAP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraModulFirmware.ResumeLayout(False)
        Me.fraModulFirmware.PerformLayout()
        Me.tabWifiMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
