Partial Class frmSystemstatus
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdKanal3capt = New System.Windows.Forms.Button
		Me.cmdKanal3zero = New System.Windows.Forms.Button
		Me.cmdInitialize = New System.Windows.Forms.Button
		Me.Frameusb = New System.Windows.Forms.GroupBox
		Me.lblWifistatus = New System.Windows.Forms.Label
		Me.lblWifi = New System.Windows.Forms.Label
		Me.lblFirmwareVersion = New System.Windows.Forms.Label
		Me.lblUsbstatus = New System.Windows.Forms.Label
		Me.lblUSB = New System.Windows.Forms.Label
		Me.FrameKanal6 = New System.Windows.Forms.GroupBox
		Me.ckbEnableP6 = New System.Windows.Forms.CheckBox
		Me.ckbKanal6Deg = New System.Windows.Forms.CheckBox
		Me.K6BIN6 = New System.Windows.Forms.Label
		Me.cmdKanal6zero = New System.Windows.Forms.Button
		Me.cmdKanal6capt = New System.Windows.Forms.Button
		Me.lblKanal6 = New System.Windows.Forms.Label
		Me.lblTypkanal6 = New System.Windows.Forms.Label
		Me.ckbKanal6us = New System.Windows.Forms.CheckBox
		Me.Text6 = New System.Windows.Forms.TextBox
		Me.ckbKanal6tz = New System.Windows.Forms.CheckBox
		Me.optKanal6inch = New System.Windows.Forms.RadioButton
		Me.optKanal6mm = New System.Windows.Forms.RadioButton
		Me.ckbKanal6units = New System.Windows.Forms.CheckBox
		Me.FrameKanal5 = New System.Windows.Forms.GroupBox
		Me.ckbEnableP5 = New System.Windows.Forms.CheckBox
		Me.ckbKanal5Deg = New System.Windows.Forms.CheckBox
		Me.K5BIN6 = New System.Windows.Forms.Label
		Me.cmdKanal5zero = New System.Windows.Forms.Button
		Me.cmdKanal5capt = New System.Windows.Forms.Button
		Me.lblKanal5 = New System.Windows.Forms.Label
		Me.lblTypkanal5 = New System.Windows.Forms.Label
		Me.ckbKanal5us = New System.Windows.Forms.CheckBox
		Me.Text5 = New System.Windows.Forms.TextBox
		Me.ckbKanal5tz = New System.Windows.Forms.CheckBox
		Me.optKanal5inch = New System.Windows.Forms.RadioButton
		Me.optKanal5mm = New System.Windows.Forms.RadioButton
		Me.ckbKanal5units = New System.Windows.Forms.CheckBox
		Me.FrameKanal4 = New System.Windows.Forms.GroupBox
		Me.ckbEnableP4 = New System.Windows.Forms.CheckBox
		Me.ckbKanal4Deg = New System.Windows.Forms.CheckBox
		Me.K4BIN6 = New System.Windows.Forms.Label
		Me.cmdKanal4capt = New System.Windows.Forms.Button
		Me.ckbKanal4units = New System.Windows.Forms.CheckBox
		Me.lblKanal4 = New System.Windows.Forms.Label
		Me.cmdKanal4zero = New System.Windows.Forms.Button
		Me.optKanal4inch = New System.Windows.Forms.RadioButton
		Me.lblTypkanal4 = New System.Windows.Forms.Label
		Me.Text4 = New System.Windows.Forms.TextBox
		Me.optKanal4mm = New System.Windows.Forms.RadioButton
		Me.ckbKanal4us = New System.Windows.Forms.CheckBox
		Me.ckbKanal4tz = New System.Windows.Forms.CheckBox
		Me.FrameKanal3 = New System.Windows.Forms.GroupBox
		Me.ckbEnableP3 = New System.Windows.Forms.CheckBox
		Me.ckbKanal3Deg = New System.Windows.Forms.CheckBox
		Me.K3BIN6 = New System.Windows.Forms.Label
		Me.optKanal3inch = New System.Windows.Forms.RadioButton
		Me.optKanal3mm = New System.Windows.Forms.RadioButton
		Me.ckbKanal3us = New System.Windows.Forms.CheckBox
		Me.ckbKanal3tz = New System.Windows.Forms.CheckBox
		Me.ckbKanal3units = New System.Windows.Forms.CheckBox
		Me.Text3 = New System.Windows.Forms.TextBox
		Me.lblKanal3 = New System.Windows.Forms.Label
		Me.lblTypkanal3 = New System.Windows.Forms.Label
		Me.FrameKanal2 = New System.Windows.Forms.GroupBox
		Me.ckbEnableP2 = New System.Windows.Forms.CheckBox
		Me.ckbKanal2Deg = New System.Windows.Forms.CheckBox
		Me.K2BIN6 = New System.Windows.Forms.Label
		Me.cmdKanal2capt = New System.Windows.Forms.Button
		Me.optKanal2mm = New System.Windows.Forms.RadioButton
		Me.cmdKanal2zero = New System.Windows.Forms.Button
		Me.optKanal2inch = New System.Windows.Forms.RadioButton
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.ckbKanal2units = New System.Windows.Forms.CheckBox
		Me.ckbKanal2tz = New System.Windows.Forms.CheckBox
		Me.ckbKanal2us = New System.Windows.Forms.CheckBox
		Me.lblKanal2 = New System.Windows.Forms.Label
		Me.lblTypkanal2 = New System.Windows.Forms.Label
		Me.FrameKanal1 = New System.Windows.Forms.GroupBox
		Me.ckbEnableP1 = New System.Windows.Forms.CheckBox
		Me.ckbKanal1Deg = New System.Windows.Forms.CheckBox
		Me.K1BIN6 = New System.Windows.Forms.Label
		Me.cmdKanal1capt = New System.Windows.Forms.Button
		Me.cmdKanal1zero = New System.Windows.Forms.Button
		Me.optKanal1inch = New System.Windows.Forms.RadioButton
		Me.optKanal1mm = New System.Windows.Forms.RadioButton
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.ckbKanal1units = New System.Windows.Forms.CheckBox
		Me.ckbKanal1tz = New System.Windows.Forms.CheckBox
		Me.ckbKanal1us = New System.Windows.Forms.CheckBox
		Me.lblTypkanal1 = New System.Windows.Forms.Label
		Me.lblKanal1 = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdQuadrature = New System.Windows.Forms.Button
		Me.cmdBIN6 = New System.Windows.Forms.Button
		Me.cmd21BIT = New System.Windows.Forms.Button
		Me.cmdMitutoyo = New System.Windows.Forms.Button
		Me.cmdRotary = New System.Windows.Forms.Button
		Me.cmdAnalog = New System.Windows.Forms.Button
		Me.cmdNetwork = New System.Windows.Forms.Button
		Me.Frameusb.SuspendLayout()
		Me.FrameKanal6.SuspendLayout()
		Me.FrameKanal5.SuspendLayout()
		Me.FrameKanal4.SuspendLayout()
		Me.FrameKanal3.SuspendLayout()
		Me.FrameKanal2.SuspendLayout()
		Me.FrameKanal1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdKanal3capt
		'
		Me.cmdKanal3capt.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal3capt.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal3capt.Enabled = False
		Me.cmdKanal3capt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal3capt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal3capt.Location = New System.Drawing.Point(532, 12)
		Me.cmdKanal3capt.Name = "cmdKanal3capt"
		Me.cmdKanal3capt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal3capt.Size = New System.Drawing.Size(73, 22)
		Me.cmdKanal3capt.TabIndex = 85
		Me.cmdKanal3capt.Text = "Erfassen"
		Me.cmdKanal3capt.UseVisualStyleBackColor = True
		'
		'cmdKanal3zero
		'
		Me.cmdKanal3zero.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal3zero.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal3zero.Enabled = False
		Me.cmdKanal3zero.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal3zero.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal3zero.Location = New System.Drawing.Point(485, 12)
		Me.cmdKanal3zero.Name = "cmdKanal3zero"
		Me.cmdKanal3zero.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal3zero.Size = New System.Drawing.Size(41, 22)
		Me.cmdKanal3zero.TabIndex = 84
		Me.cmdKanal3zero.Text = "Null"
		Me.cmdKanal3zero.UseVisualStyleBackColor = True
		'
		'cmdInitialize
		'
		Me.cmdInitialize.BackColor = System.Drawing.SystemColors.Control
		Me.cmdInitialize.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdInitialize.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdInitialize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdInitialize.Location = New System.Drawing.Point(456, 307)
		Me.cmdInitialize.Name = "cmdInitialize"
		Me.cmdInitialize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdInitialize.Size = New System.Drawing.Size(81, 25)
		Me.cmdInitialize.TabIndex = 69
		Me.cmdInitialize.Text = "Initialisieren"
		Me.cmdInitialize.UseVisualStyleBackColor = True
		'
		'Frameusb
		'
		Me.Frameusb.BackColor = System.Drawing.SystemColors.Control
		Me.Frameusb.Controls.Add(Me.lblWifistatus)
		Me.Frameusb.Controls.Add(Me.lblWifi)
		Me.Frameusb.Controls.Add(Me.lblFirmwareVersion)
		Me.Frameusb.Controls.Add(Me.lblUsbstatus)
		Me.Frameusb.Controls.Add(Me.lblUSB)
		Me.Frameusb.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frameusb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frameusb.Location = New System.Drawing.Point(9, 3)
		Me.Frameusb.Name = "Frameusb"
		Me.Frameusb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frameusb.Size = New System.Drawing.Size(613, 40)
		Me.Frameusb.TabIndex = 65
		Me.Frameusb.TabStop = False
		'
		'lblWifistatus
		'
		Me.lblWifistatus.BackColor = System.Drawing.SystemColors.Control
		Me.lblWifistatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblWifistatus.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblWifistatus.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblWifistatus.Location = New System.Drawing.Point(206, 16)
		Me.lblWifistatus.Name = "lblWifistatus"
		Me.lblWifistatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblWifistatus.Size = New System.Drawing.Size(113, 14)
		Me.lblWifistatus.TabIndex = 70
		'
		'lblWifi
		'
		Me.lblWifi.BackColor = System.Drawing.SystemColors.Control
		Me.lblWifi.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblWifi.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblWifi.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblWifi.Location = New System.Drawing.Point(166, 16)
		Me.lblWifi.Name = "lblWifi"
		Me.lblWifi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblWifi.Size = New System.Drawing.Size(33, 14)
		Me.lblWifi.TabIndex = 69
		Me.lblWifi.Text = "Wifi:"
		'
		'lblFirmwareVersion
		'
		Me.lblFirmwareVersion.BackColor = System.Drawing.SystemColors.Control
		Me.lblFirmwareVersion.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFirmwareVersion.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFirmwareVersion.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFirmwareVersion.Location = New System.Drawing.Point(484, 16)
		Me.lblFirmwareVersion.Name = "lblFirmwareVersion"
		Me.lblFirmwareVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFirmwareVersion.Size = New System.Drawing.Size(123, 14)
		Me.lblFirmwareVersion.TabIndex = 68
		'
		'lblUsbstatus
		'
		Me.lblUsbstatus.BackColor = System.Drawing.SystemColors.Control
		Me.lblUsbstatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUsbstatus.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUsbstatus.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUsbstatus.Location = New System.Drawing.Point(47, 16)
		Me.lblUsbstatus.Name = "lblUsbstatus"
		Me.lblUsbstatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUsbstatus.Size = New System.Drawing.Size(113, 14)
		Me.lblUsbstatus.TabIndex = 67
		'
		'lblUSB
		'
		Me.lblUSB.BackColor = System.Drawing.SystemColors.Control
		Me.lblUSB.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUSB.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUSB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUSB.Location = New System.Drawing.Point(7, 16)
		Me.lblUSB.Name = "lblUSB"
		Me.lblUSB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUSB.Size = New System.Drawing.Size(33, 14)
		Me.lblUSB.TabIndex = 66
		Me.lblUSB.Text = "USB:"
		'
		'FrameKanal6
		'
		Me.FrameKanal6.BackColor = System.Drawing.SystemColors.Control
		Me.FrameKanal6.Controls.Add(Me.ckbEnableP6)
		Me.FrameKanal6.Controls.Add(Me.ckbKanal6Deg)
		Me.FrameKanal6.Controls.Add(Me.K6BIN6)
		Me.FrameKanal6.Controls.Add(Me.cmdKanal6zero)
		Me.FrameKanal6.Controls.Add(Me.cmdKanal6capt)
		Me.FrameKanal6.Controls.Add(Me.lblKanal6)
		Me.FrameKanal6.Controls.Add(Me.lblTypkanal6)
		Me.FrameKanal6.Controls.Add(Me.ckbKanal6us)
		Me.FrameKanal6.Controls.Add(Me.Text6)
		Me.FrameKanal6.Controls.Add(Me.ckbKanal6tz)
		Me.FrameKanal6.Controls.Add(Me.optKanal6inch)
		Me.FrameKanal6.Controls.Add(Me.optKanal6mm)
		Me.FrameKanal6.Controls.Add(Me.ckbKanal6units)
		Me.FrameKanal6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameKanal6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameKanal6.Location = New System.Drawing.Point(9, 261)
		Me.FrameKanal6.Name = "FrameKanal6"
		Me.FrameKanal6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameKanal6.Size = New System.Drawing.Size(613, 40)
		Me.FrameKanal6.TabIndex = 55
		Me.FrameKanal6.TabStop = False
		'
		'ckbEnableP6
		'
		Me.ckbEnableP6.Location = New System.Drawing.Point(10, 16)
		Me.ckbEnableP6.Name = "ckbEnableP6"
		Me.ckbEnableP6.Size = New System.Drawing.Size(13, 13)
		Me.ckbEnableP6.TabIndex = 95
		Me.ckbEnableP6.UseVisualStyleBackColor = True
		Me.ckbEnableP6.Visible = False
		'
		'ckbKanal6Deg
		'
		Me.ckbKanal6Deg.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal6Deg.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal6Deg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal6Deg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal6Deg.Location = New System.Drawing.Point(274, 16)
		Me.ckbKanal6Deg.Name = "ckbKanal6Deg"
		Me.ckbKanal6Deg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal6Deg.Size = New System.Drawing.Size(29, 17)
		Me.ckbKanal6Deg.TabIndex = 94
		Me.ckbKanal6Deg.Text = "°"
		Me.ckbKanal6Deg.UseVisualStyleBackColor = True
		'
		'K6BIN6
		'
		Me.K6BIN6.BackColor = System.Drawing.Color.Red
		Me.K6BIN6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.K6BIN6.Location = New System.Drawing.Point(93, 20)
		Me.K6BIN6.Name = "K6BIN6"
		Me.K6BIN6.Size = New System.Drawing.Size(7, 7)
		Me.K6BIN6.TabIndex = 93
		Me.K6BIN6.Visible = False
		'
		'cmdKanal6zero
		'
		Me.cmdKanal6zero.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal6zero.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal6zero.Enabled = False
		Me.cmdKanal6zero.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal6zero.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal6zero.Location = New System.Drawing.Point(485, 12)
		Me.cmdKanal6zero.Name = "cmdKanal6zero"
		Me.cmdKanal6zero.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal6zero.Size = New System.Drawing.Size(41, 22)
		Me.cmdKanal6zero.TabIndex = 91
		Me.cmdKanal6zero.Text = "Null"
		Me.cmdKanal6zero.UseVisualStyleBackColor = True
		'
		'cmdKanal6capt
		'
		Me.cmdKanal6capt.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal6capt.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal6capt.Enabled = False
		Me.cmdKanal6capt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal6capt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal6capt.Location = New System.Drawing.Point(532, 12)
		Me.cmdKanal6capt.Name = "cmdKanal6capt"
		Me.cmdKanal6capt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal6capt.Size = New System.Drawing.Size(73, 22)
		Me.cmdKanal6capt.TabIndex = 92
		Me.cmdKanal6capt.Text = "Erfassen"
		Me.cmdKanal6capt.UseVisualStyleBackColor = True
		'
		'lblKanal6
		'
		Me.lblKanal6.AutoSize = True
		Me.lblKanal6.BackColor = System.Drawing.SystemColors.Control
		Me.lblKanal6.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKanal6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblKanal6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKanal6.Location = New System.Drawing.Point(7, 16)
		Me.lblKanal6.Name = "lblKanal6"
		Me.lblKanal6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKanal6.Size = New System.Drawing.Size(43, 14)
		Me.lblKanal6.TabIndex = 64
		Me.lblKanal6.Text = "Kanal6:"
		Me.lblKanal6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblKanal6.UseMnemonic = False
		'
		'lblTypkanal6
		'
		Me.lblTypkanal6.AutoSize = True
		Me.lblTypkanal6.BackColor = System.Drawing.SystemColors.Control
		Me.lblTypkanal6.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTypkanal6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTypkanal6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTypkanal6.Location = New System.Drawing.Point(47, 16)
		Me.lblTypkanal6.Name = "lblTypkanal6"
		Me.lblTypkanal6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTypkanal6.Size = New System.Drawing.Size(0, 14)
		Me.lblTypkanal6.TabIndex = 63
		'
		'ckbKanal6us
		'
		Me.ckbKanal6us.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal6us.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal6us.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal6us.Enabled = False
		Me.ckbKanal6us.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal6us.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal6us.Location = New System.Drawing.Point(409, 12)
		Me.ckbKanal6us.Name = "ckbKanal6us"
		Me.ckbKanal6us.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal6us.Size = New System.Drawing.Size(70, 22)
		Me.ckbKanal6us.TabIndex = 62
		Me.ckbKanal6us.Text = "ohne EH"
		Me.ckbKanal6us.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal6us.UseVisualStyleBackColor = True
		'
		'Text6
		'
		Me.Text6.AcceptsReturn = True
		Me.Text6.BackColor = System.Drawing.SystemColors.Window
		Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text6.Location = New System.Drawing.Point(104, 13)
		Me.Text6.MaxLength = 0
		Me.Text6.Name = "Text6"
		Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text6.Size = New System.Drawing.Size(87, 20)
		Me.Text6.TabIndex = 56
		'
		'ckbKanal6tz
		'
		Me.ckbKanal6tz.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal6tz.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal6tz.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal6tz.Enabled = False
		Me.ckbKanal6tz.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal6tz.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal6tz.Location = New System.Drawing.Point(378, 12)
		Me.ckbKanal6tz.Name = "ckbKanal6tz"
		Me.ckbKanal6tz.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal6tz.Size = New System.Drawing.Size(25, 22)
		Me.ckbKanal6tz.TabIndex = 61
		Me.ckbKanal6tz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal6tz.UseVisualStyleBackColor = True
		'
		'optKanal6inch
		'
		Me.optKanal6inch.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal6inch.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal6inch.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal6inch.Enabled = False
		Me.optKanal6inch.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal6inch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal6inch.Location = New System.Drawing.Point(233, 12)
		Me.optKanal6inch.Name = "optKanal6inch"
		Me.optKanal6inch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal6inch.Size = New System.Drawing.Size(35, 22)
		Me.optKanal6inch.TabIndex = 58
		Me.optKanal6inch.TabStop = True
		Me.optKanal6inch.Text = "inch"
		Me.optKanal6inch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal6inch.UseVisualStyleBackColor = True
		'
		'optKanal6mm
		'
		Me.optKanal6mm.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal6mm.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal6mm.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal6mm.Enabled = False
		Me.optKanal6mm.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal6mm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal6mm.Location = New System.Drawing.Point(197, 12)
		Me.optKanal6mm.Name = "optKanal6mm"
		Me.optKanal6mm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal6mm.Size = New System.Drawing.Size(35, 22)
		Me.optKanal6mm.TabIndex = 59
		Me.optKanal6mm.Text = "mm"
		Me.optKanal6mm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal6mm.UseVisualStyleBackColor = True
		'
		'ckbKanal6units
		'
		Me.ckbKanal6units.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal6units.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal6units.Enabled = False
		Me.ckbKanal6units.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal6units.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal6units.Location = New System.Drawing.Point(315, 16)
		Me.ckbKanal6units.Name = "ckbKanal6units"
		Me.ckbKanal6units.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal6units.Size = New System.Drawing.Size(62, 17)
		Me.ckbKanal6units.TabIndex = 60
		Me.ckbKanal6units.Text = "Approx"
		Me.ckbKanal6units.UseVisualStyleBackColor = True
		'
		'FrameKanal5
		'
		Me.FrameKanal5.BackColor = System.Drawing.SystemColors.Control
		Me.FrameKanal5.Controls.Add(Me.ckbEnableP5)
		Me.FrameKanal5.Controls.Add(Me.ckbKanal5Deg)
		Me.FrameKanal5.Controls.Add(Me.K5BIN6)
		Me.FrameKanal5.Controls.Add(Me.cmdKanal5zero)
		Me.FrameKanal5.Controls.Add(Me.cmdKanal5capt)
		Me.FrameKanal5.Controls.Add(Me.lblKanal5)
		Me.FrameKanal5.Controls.Add(Me.lblTypkanal5)
		Me.FrameKanal5.Controls.Add(Me.ckbKanal5us)
		Me.FrameKanal5.Controls.Add(Me.Text5)
		Me.FrameKanal5.Controls.Add(Me.ckbKanal5tz)
		Me.FrameKanal5.Controls.Add(Me.optKanal5inch)
		Me.FrameKanal5.Controls.Add(Me.optKanal5mm)
		Me.FrameKanal5.Controls.Add(Me.ckbKanal5units)
		Me.FrameKanal5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameKanal5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameKanal5.Location = New System.Drawing.Point(9, 218)
		Me.FrameKanal5.Name = "FrameKanal5"
		Me.FrameKanal5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameKanal5.Size = New System.Drawing.Size(613, 40)
		Me.FrameKanal5.TabIndex = 45
		Me.FrameKanal5.TabStop = False
		'
		'ckbEnableP5
		'
		Me.ckbEnableP5.Location = New System.Drawing.Point(10, 16)
		Me.ckbEnableP5.Name = "ckbEnableP5"
		Me.ckbEnableP5.Size = New System.Drawing.Size(13, 13)
		Me.ckbEnableP5.TabIndex = 93
		Me.ckbEnableP5.UseVisualStyleBackColor = True
		Me.ckbEnableP5.Visible = False
		'
		'ckbKanal5Deg
		'
		Me.ckbKanal5Deg.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal5Deg.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal5Deg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal5Deg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal5Deg.Location = New System.Drawing.Point(274, 16)
		Me.ckbKanal5Deg.Name = "ckbKanal5Deg"
		Me.ckbKanal5Deg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal5Deg.Size = New System.Drawing.Size(29, 17)
		Me.ckbKanal5Deg.TabIndex = 92
		Me.ckbKanal5Deg.Text = "°"
		Me.ckbKanal5Deg.UseVisualStyleBackColor = True
		'
		'K5BIN6
		'
		Me.K5BIN6.BackColor = System.Drawing.Color.Red
		Me.K5BIN6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.K5BIN6.Location = New System.Drawing.Point(93, 20)
		Me.K5BIN6.Name = "K5BIN6"
		Me.K5BIN6.Size = New System.Drawing.Size(7, 7)
		Me.K5BIN6.TabIndex = 91
		Me.K5BIN6.Visible = False
		'
		'cmdKanal5zero
		'
		Me.cmdKanal5zero.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal5zero.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal5zero.Enabled = False
		Me.cmdKanal5zero.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal5zero.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal5zero.Location = New System.Drawing.Point(485, 12)
		Me.cmdKanal5zero.Name = "cmdKanal5zero"
		Me.cmdKanal5zero.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal5zero.Size = New System.Drawing.Size(41, 22)
		Me.cmdKanal5zero.TabIndex = 89
		Me.cmdKanal5zero.Text = "Null"
		Me.cmdKanal5zero.UseVisualStyleBackColor = True
		'
		'cmdKanal5capt
		'
		Me.cmdKanal5capt.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal5capt.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal5capt.Enabled = False
		Me.cmdKanal5capt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal5capt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal5capt.Location = New System.Drawing.Point(532, 12)
		Me.cmdKanal5capt.Name = "cmdKanal5capt"
		Me.cmdKanal5capt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal5capt.Size = New System.Drawing.Size(73, 22)
		Me.cmdKanal5capt.TabIndex = 90
		Me.cmdKanal5capt.Text = "Erfassen"
		Me.cmdKanal5capt.UseVisualStyleBackColor = True
		'
		'lblKanal5
		'
		Me.lblKanal5.AutoSize = True
		Me.lblKanal5.BackColor = System.Drawing.SystemColors.Control
		Me.lblKanal5.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKanal5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblKanal5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKanal5.Location = New System.Drawing.Point(7, 16)
		Me.lblKanal5.Name = "lblKanal5"
		Me.lblKanal5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKanal5.Size = New System.Drawing.Size(43, 14)
		Me.lblKanal5.TabIndex = 54
		Me.lblKanal5.Text = "Kanal5:"
		Me.lblKanal5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblKanal5.UseMnemonic = False
		'
		'lblTypkanal5
		'
		Me.lblTypkanal5.AutoSize = True
		Me.lblTypkanal5.BackColor = System.Drawing.SystemColors.Control
		Me.lblTypkanal5.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTypkanal5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTypkanal5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTypkanal5.Location = New System.Drawing.Point(47, 16)
		Me.lblTypkanal5.Name = "lblTypkanal5"
		Me.lblTypkanal5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTypkanal5.Size = New System.Drawing.Size(0, 14)
		Me.lblTypkanal5.TabIndex = 53
		'
		'ckbKanal5us
		'
		Me.ckbKanal5us.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal5us.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal5us.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal5us.Enabled = False
		Me.ckbKanal5us.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal5us.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal5us.Location = New System.Drawing.Point(409, 12)
		Me.ckbKanal5us.Name = "ckbKanal5us"
		Me.ckbKanal5us.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal5us.Size = New System.Drawing.Size(70, 22)
		Me.ckbKanal5us.TabIndex = 52
		Me.ckbKanal5us.Text = "ohne EH"
		Me.ckbKanal5us.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal5us.UseVisualStyleBackColor = True
		'
		'Text5
		'
		Me.Text5.AcceptsReturn = True
		Me.Text5.BackColor = System.Drawing.SystemColors.Window
		Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text5.Location = New System.Drawing.Point(104, 13)
		Me.Text5.MaxLength = 0
		Me.Text5.Name = "Text5"
		Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text5.Size = New System.Drawing.Size(87, 20)
		Me.Text5.TabIndex = 46
		'
		'ckbKanal5tz
		'
		Me.ckbKanal5tz.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal5tz.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal5tz.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal5tz.Enabled = False
		Me.ckbKanal5tz.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal5tz.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal5tz.Location = New System.Drawing.Point(378, 12)
		Me.ckbKanal5tz.Name = "ckbKanal5tz"
		Me.ckbKanal5tz.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal5tz.Size = New System.Drawing.Size(25, 22)
		Me.ckbKanal5tz.TabIndex = 51
		Me.ckbKanal5tz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal5tz.UseVisualStyleBackColor = True
		'
		'optKanal5inch
		'
		Me.optKanal5inch.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal5inch.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal5inch.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal5inch.Enabled = False
		Me.optKanal5inch.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal5inch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal5inch.Location = New System.Drawing.Point(233, 12)
		Me.optKanal5inch.Name = "optKanal5inch"
		Me.optKanal5inch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal5inch.Size = New System.Drawing.Size(35, 22)
		Me.optKanal5inch.TabIndex = 48
		Me.optKanal5inch.TabStop = True
		Me.optKanal5inch.Text = "inch"
		Me.optKanal5inch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal5inch.UseVisualStyleBackColor = True
		'
		'optKanal5mm
		'
		Me.optKanal5mm.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal5mm.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal5mm.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal5mm.Enabled = False
		Me.optKanal5mm.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal5mm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal5mm.Location = New System.Drawing.Point(197, 12)
		Me.optKanal5mm.Name = "optKanal5mm"
		Me.optKanal5mm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal5mm.Size = New System.Drawing.Size(35, 22)
		Me.optKanal5mm.TabIndex = 49
		Me.optKanal5mm.Text = "mm"
		Me.optKanal5mm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal5mm.UseVisualStyleBackColor = True
		'
		'ckbKanal5units
		'
		Me.ckbKanal5units.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal5units.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal5units.Enabled = False
		Me.ckbKanal5units.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal5units.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal5units.Location = New System.Drawing.Point(315, 16)
		Me.ckbKanal5units.Name = "ckbKanal5units"
		Me.ckbKanal5units.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal5units.Size = New System.Drawing.Size(62, 17)
		Me.ckbKanal5units.TabIndex = 50
		Me.ckbKanal5units.Text = "Approx"
		Me.ckbKanal5units.UseVisualStyleBackColor = True
		'
		'FrameKanal4
		'
		Me.FrameKanal4.BackColor = System.Drawing.SystemColors.Control
		Me.FrameKanal4.Controls.Add(Me.ckbEnableP4)
		Me.FrameKanal4.Controls.Add(Me.ckbKanal4Deg)
		Me.FrameKanal4.Controls.Add(Me.K4BIN6)
		Me.FrameKanal4.Controls.Add(Me.cmdKanal4capt)
		Me.FrameKanal4.Controls.Add(Me.ckbKanal4units)
		Me.FrameKanal4.Controls.Add(Me.lblKanal4)
		Me.FrameKanal4.Controls.Add(Me.cmdKanal4zero)
		Me.FrameKanal4.Controls.Add(Me.optKanal4inch)
		Me.FrameKanal4.Controls.Add(Me.lblTypkanal4)
		Me.FrameKanal4.Controls.Add(Me.Text4)
		Me.FrameKanal4.Controls.Add(Me.optKanal4mm)
		Me.FrameKanal4.Controls.Add(Me.ckbKanal4us)
		Me.FrameKanal4.Controls.Add(Me.ckbKanal4tz)
		Me.FrameKanal4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameKanal4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameKanal4.Location = New System.Drawing.Point(9, 175)
		Me.FrameKanal4.Name = "FrameKanal4"
		Me.FrameKanal4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameKanal4.Size = New System.Drawing.Size(613, 40)
		Me.FrameKanal4.TabIndex = 35
		Me.FrameKanal4.TabStop = False
		'
		'ckbEnableP4
		'
		Me.ckbEnableP4.Location = New System.Drawing.Point(10, 16)
		Me.ckbEnableP4.Name = "ckbEnableP4"
		Me.ckbEnableP4.Size = New System.Drawing.Size(13, 13)
		Me.ckbEnableP4.TabIndex = 91
		Me.ckbEnableP4.UseVisualStyleBackColor = True
		Me.ckbEnableP4.Visible = False
		'
		'ckbKanal4Deg
		'
		Me.ckbKanal4Deg.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal4Deg.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal4Deg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal4Deg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal4Deg.Location = New System.Drawing.Point(274, 16)
		Me.ckbKanal4Deg.Name = "ckbKanal4Deg"
		Me.ckbKanal4Deg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal4Deg.Size = New System.Drawing.Size(29, 17)
		Me.ckbKanal4Deg.TabIndex = 90
		Me.ckbKanal4Deg.Text = "°"
		Me.ckbKanal4Deg.UseVisualStyleBackColor = True
		'
		'K4BIN6
		'
		Me.K4BIN6.BackColor = System.Drawing.Color.Red
		Me.K4BIN6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.K4BIN6.Location = New System.Drawing.Point(93, 20)
		Me.K4BIN6.Name = "K4BIN6"
		Me.K4BIN6.Size = New System.Drawing.Size(7, 7)
		Me.K4BIN6.TabIndex = 89
		Me.K4BIN6.Visible = False
		'
		'cmdKanal4capt
		'
		Me.cmdKanal4capt.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal4capt.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal4capt.Enabled = False
		Me.cmdKanal4capt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal4capt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal4capt.Location = New System.Drawing.Point(532, 12)
		Me.cmdKanal4capt.Name = "cmdKanal4capt"
		Me.cmdKanal4capt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal4capt.Size = New System.Drawing.Size(73, 22)
		Me.cmdKanal4capt.TabIndex = 87
		Me.cmdKanal4capt.Text = "Erfassen"
		Me.cmdKanal4capt.UseVisualStyleBackColor = True
		'
		'ckbKanal4units
		'
		Me.ckbKanal4units.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal4units.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal4units.Enabled = False
		Me.ckbKanal4units.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal4units.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal4units.Location = New System.Drawing.Point(315, 16)
		Me.ckbKanal4units.Name = "ckbKanal4units"
		Me.ckbKanal4units.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal4units.Size = New System.Drawing.Size(62, 17)
		Me.ckbKanal4units.TabIndex = 40
		Me.ckbKanal4units.Text = "Approx"
		Me.ckbKanal4units.UseVisualStyleBackColor = True
		'
		'lblKanal4
		'
		Me.lblKanal4.AutoSize = True
		Me.lblKanal4.BackColor = System.Drawing.SystemColors.Control
		Me.lblKanal4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKanal4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblKanal4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKanal4.Location = New System.Drawing.Point(7, 16)
		Me.lblKanal4.Name = "lblKanal4"
		Me.lblKanal4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKanal4.Size = New System.Drawing.Size(43, 14)
		Me.lblKanal4.TabIndex = 44
		Me.lblKanal4.Text = "Kanal4:"
		Me.lblKanal4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblKanal4.UseMnemonic = False
		'
		'cmdKanal4zero
		'
		Me.cmdKanal4zero.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal4zero.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal4zero.Enabled = False
		Me.cmdKanal4zero.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal4zero.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal4zero.Location = New System.Drawing.Point(485, 12)
		Me.cmdKanal4zero.Name = "cmdKanal4zero"
		Me.cmdKanal4zero.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal4zero.Size = New System.Drawing.Size(41, 22)
		Me.cmdKanal4zero.TabIndex = 88
		Me.cmdKanal4zero.Text = "Null"
		Me.cmdKanal4zero.UseVisualStyleBackColor = True
		'
		'optKanal4inch
		'
		Me.optKanal4inch.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal4inch.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal4inch.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal4inch.Enabled = False
		Me.optKanal4inch.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal4inch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal4inch.Location = New System.Drawing.Point(233, 12)
		Me.optKanal4inch.Name = "optKanal4inch"
		Me.optKanal4inch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal4inch.Size = New System.Drawing.Size(35, 22)
		Me.optKanal4inch.TabIndex = 38
		Me.optKanal4inch.TabStop = True
		Me.optKanal4inch.Text = "inch"
		Me.optKanal4inch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal4inch.UseVisualStyleBackColor = True
		'
		'lblTypkanal4
		'
		Me.lblTypkanal4.AutoSize = True
		Me.lblTypkanal4.BackColor = System.Drawing.SystemColors.Control
		Me.lblTypkanal4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTypkanal4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTypkanal4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTypkanal4.Location = New System.Drawing.Point(47, 16)
		Me.lblTypkanal4.Name = "lblTypkanal4"
		Me.lblTypkanal4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTypkanal4.Size = New System.Drawing.Size(0, 14)
		Me.lblTypkanal4.TabIndex = 43
		'
		'Text4
		'
		Me.Text4.AcceptsReturn = True
		Me.Text4.BackColor = System.Drawing.SystemColors.Window
		Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text4.Location = New System.Drawing.Point(104, 13)
		Me.Text4.MaxLength = 0
		Me.Text4.Name = "Text4"
		Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text4.Size = New System.Drawing.Size(87, 20)
		Me.Text4.TabIndex = 36
		'
		'optKanal4mm
		'
		Me.optKanal4mm.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal4mm.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal4mm.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal4mm.Enabled = False
		Me.optKanal4mm.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal4mm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal4mm.Location = New System.Drawing.Point(197, 12)
		Me.optKanal4mm.Name = "optKanal4mm"
		Me.optKanal4mm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal4mm.Size = New System.Drawing.Size(35, 22)
		Me.optKanal4mm.TabIndex = 39
		Me.optKanal4mm.Text = "mm"
		Me.optKanal4mm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal4mm.UseVisualStyleBackColor = True
		'
		'ckbKanal4us
		'
		Me.ckbKanal4us.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal4us.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal4us.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal4us.Enabled = False
		Me.ckbKanal4us.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal4us.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal4us.Location = New System.Drawing.Point(409, 12)
		Me.ckbKanal4us.Name = "ckbKanal4us"
		Me.ckbKanal4us.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal4us.Size = New System.Drawing.Size(70, 22)
		Me.ckbKanal4us.TabIndex = 42
		Me.ckbKanal4us.Text = "ohne EH"
		Me.ckbKanal4us.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal4us.UseVisualStyleBackColor = True
		'
		'ckbKanal4tz
		'
		Me.ckbKanal4tz.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal4tz.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal4tz.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal4tz.Enabled = False
		Me.ckbKanal4tz.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal4tz.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal4tz.Location = New System.Drawing.Point(378, 12)
		Me.ckbKanal4tz.Name = "ckbKanal4tz"
		Me.ckbKanal4tz.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal4tz.Size = New System.Drawing.Size(25, 22)
		Me.ckbKanal4tz.TabIndex = 41
		Me.ckbKanal4tz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal4tz.UseVisualStyleBackColor = True
		'
		'FrameKanal3
		'
		Me.FrameKanal3.BackColor = System.Drawing.SystemColors.Control
		Me.FrameKanal3.Controls.Add(Me.ckbEnableP3)
		Me.FrameKanal3.Controls.Add(Me.ckbKanal3Deg)
		Me.FrameKanal3.Controls.Add(Me.K3BIN6)
		Me.FrameKanal3.Controls.Add(Me.cmdKanal3capt)
		Me.FrameKanal3.Controls.Add(Me.optKanal3inch)
		Me.FrameKanal3.Controls.Add(Me.cmdKanal3zero)
		Me.FrameKanal3.Controls.Add(Me.optKanal3mm)
		Me.FrameKanal3.Controls.Add(Me.ckbKanal3us)
		Me.FrameKanal3.Controls.Add(Me.ckbKanal3tz)
		Me.FrameKanal3.Controls.Add(Me.ckbKanal3units)
		Me.FrameKanal3.Controls.Add(Me.Text3)
		Me.FrameKanal3.Controls.Add(Me.lblKanal3)
		Me.FrameKanal3.Controls.Add(Me.lblTypkanal3)
		Me.FrameKanal3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameKanal3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameKanal3.Location = New System.Drawing.Point(9, 132)
		Me.FrameKanal3.Name = "FrameKanal3"
		Me.FrameKanal3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameKanal3.Size = New System.Drawing.Size(613, 40)
		Me.FrameKanal3.TabIndex = 25
		Me.FrameKanal3.TabStop = False
		'
		'ckbEnableP3
		'
		Me.ckbEnableP3.Location = New System.Drawing.Point(10, 16)
		Me.ckbEnableP3.Name = "ckbEnableP3"
		Me.ckbEnableP3.Size = New System.Drawing.Size(13, 13)
		Me.ckbEnableP3.TabIndex = 88
		Me.ckbEnableP3.UseVisualStyleBackColor = True
		Me.ckbEnableP3.Visible = False
		'
		'ckbKanal3Deg
		'
		Me.ckbKanal3Deg.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal3Deg.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal3Deg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal3Deg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal3Deg.Location = New System.Drawing.Point(274, 16)
		Me.ckbKanal3Deg.Name = "ckbKanal3Deg"
		Me.ckbKanal3Deg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal3Deg.Size = New System.Drawing.Size(29, 17)
		Me.ckbKanal3Deg.TabIndex = 87
		Me.ckbKanal3Deg.Text = "°"
		Me.ckbKanal3Deg.UseVisualStyleBackColor = True
		'
		'K3BIN6
		'
		Me.K3BIN6.BackColor = System.Drawing.Color.Red
		Me.K3BIN6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.K3BIN6.Location = New System.Drawing.Point(93, 20)
		Me.K3BIN6.Name = "K3BIN6"
		Me.K3BIN6.Size = New System.Drawing.Size(7, 7)
		Me.K3BIN6.TabIndex = 86
		Me.K3BIN6.Visible = False
		'
		'optKanal3inch
		'
		Me.optKanal3inch.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal3inch.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal3inch.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal3inch.Enabled = False
		Me.optKanal3inch.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal3inch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal3inch.Location = New System.Drawing.Point(233, 12)
		Me.optKanal3inch.Name = "optKanal3inch"
		Me.optKanal3inch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal3inch.Size = New System.Drawing.Size(35, 22)
		Me.optKanal3inch.TabIndex = 28
		Me.optKanal3inch.TabStop = True
		Me.optKanal3inch.Text = "inch"
		Me.optKanal3inch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal3inch.UseVisualStyleBackColor = True
		'
		'optKanal3mm
		'
		Me.optKanal3mm.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal3mm.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal3mm.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal3mm.Enabled = False
		Me.optKanal3mm.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal3mm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal3mm.Location = New System.Drawing.Point(197, 12)
		Me.optKanal3mm.Name = "optKanal3mm"
		Me.optKanal3mm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal3mm.Size = New System.Drawing.Size(35, 22)
		Me.optKanal3mm.TabIndex = 29
		Me.optKanal3mm.Text = "mm"
		Me.optKanal3mm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal3mm.UseVisualStyleBackColor = True
		'
		'ckbKanal3us
		'
		Me.ckbKanal3us.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal3us.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal3us.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal3us.Enabled = False
		Me.ckbKanal3us.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal3us.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal3us.Location = New System.Drawing.Point(409, 12)
		Me.ckbKanal3us.Name = "ckbKanal3us"
		Me.ckbKanal3us.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal3us.Size = New System.Drawing.Size(70, 22)
		Me.ckbKanal3us.TabIndex = 32
		Me.ckbKanal3us.Text = "ohne EH"
		Me.ckbKanal3us.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal3us.UseVisualStyleBackColor = True
		'
		'ckbKanal3tz
		'
		Me.ckbKanal3tz.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal3tz.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal3tz.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal3tz.Enabled = False
		Me.ckbKanal3tz.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal3tz.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal3tz.Location = New System.Drawing.Point(378, 12)
		Me.ckbKanal3tz.Name = "ckbKanal3tz"
		Me.ckbKanal3tz.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal3tz.Size = New System.Drawing.Size(25, 22)
		Me.ckbKanal3tz.TabIndex = 31
		Me.ckbKanal3tz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal3tz.UseVisualStyleBackColor = True
		'
		'ckbKanal3units
		'
		Me.ckbKanal3units.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal3units.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal3units.Enabled = False
		Me.ckbKanal3units.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal3units.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal3units.Location = New System.Drawing.Point(315, 16)
		Me.ckbKanal3units.Name = "ckbKanal3units"
		Me.ckbKanal3units.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal3units.Size = New System.Drawing.Size(62, 17)
		Me.ckbKanal3units.TabIndex = 30
		Me.ckbKanal3units.Text = "Approx"
		Me.ckbKanal3units.UseVisualStyleBackColor = True
		'
		'Text3
		'
		Me.Text3.AcceptsReturn = True
		Me.Text3.BackColor = System.Drawing.SystemColors.Window
		Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text3.Location = New System.Drawing.Point(104, 13)
		Me.Text3.MaxLength = 0
		Me.Text3.Name = "Text3"
		Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text3.Size = New System.Drawing.Size(87, 20)
		Me.Text3.TabIndex = 26
		'
		'lblKanal3
		'
		Me.lblKanal3.AutoSize = True
		Me.lblKanal3.BackColor = System.Drawing.SystemColors.Control
		Me.lblKanal3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKanal3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblKanal3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKanal3.Location = New System.Drawing.Point(7, 16)
		Me.lblKanal3.Name = "lblKanal3"
		Me.lblKanal3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKanal3.Size = New System.Drawing.Size(43, 14)
		Me.lblKanal3.TabIndex = 34
		Me.lblKanal3.Text = "Kanal3:"
		Me.lblKanal3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblKanal3.UseMnemonic = False
		'
		'lblTypkanal3
		'
		Me.lblTypkanal3.AutoSize = True
		Me.lblTypkanal3.BackColor = System.Drawing.SystemColors.Control
		Me.lblTypkanal3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTypkanal3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTypkanal3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTypkanal3.Location = New System.Drawing.Point(47, 16)
		Me.lblTypkanal3.Name = "lblTypkanal3"
		Me.lblTypkanal3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTypkanal3.Size = New System.Drawing.Size(0, 14)
		Me.lblTypkanal3.TabIndex = 33
		'
		'FrameKanal2
		'
		Me.FrameKanal2.BackColor = System.Drawing.SystemColors.Control
		Me.FrameKanal2.Controls.Add(Me.ckbEnableP2)
		Me.FrameKanal2.Controls.Add(Me.ckbKanal2Deg)
		Me.FrameKanal2.Controls.Add(Me.K2BIN6)
		Me.FrameKanal2.Controls.Add(Me.cmdKanal2capt)
		Me.FrameKanal2.Controls.Add(Me.optKanal2mm)
		Me.FrameKanal2.Controls.Add(Me.cmdKanal2zero)
		Me.FrameKanal2.Controls.Add(Me.optKanal2inch)
		Me.FrameKanal2.Controls.Add(Me.Text2)
		Me.FrameKanal2.Controls.Add(Me.ckbKanal2units)
		Me.FrameKanal2.Controls.Add(Me.ckbKanal2tz)
		Me.FrameKanal2.Controls.Add(Me.ckbKanal2us)
		Me.FrameKanal2.Controls.Add(Me.lblKanal2)
		Me.FrameKanal2.Controls.Add(Me.lblTypkanal2)
		Me.FrameKanal2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameKanal2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameKanal2.Location = New System.Drawing.Point(9, 89)
		Me.FrameKanal2.Name = "FrameKanal2"
		Me.FrameKanal2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameKanal2.Size = New System.Drawing.Size(613, 40)
		Me.FrameKanal2.TabIndex = 15
		Me.FrameKanal2.TabStop = False
		'
		'ckbEnableP2
		'
		Me.ckbEnableP2.Location = New System.Drawing.Point(10, 16)
		Me.ckbEnableP2.Name = "ckbEnableP2"
		Me.ckbEnableP2.Size = New System.Drawing.Size(13, 13)
		Me.ckbEnableP2.TabIndex = 85
		Me.ckbEnableP2.UseVisualStyleBackColor = True
		Me.ckbEnableP2.Visible = False
		'
		'ckbKanal2Deg
		'
		Me.ckbKanal2Deg.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal2Deg.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal2Deg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal2Deg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal2Deg.Location = New System.Drawing.Point(274, 16)
		Me.ckbKanal2Deg.Name = "ckbKanal2Deg"
		Me.ckbKanal2Deg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal2Deg.Size = New System.Drawing.Size(29, 17)
		Me.ckbKanal2Deg.TabIndex = 84
		Me.ckbKanal2Deg.Text = "°"
		Me.ckbKanal2Deg.UseVisualStyleBackColor = True
		'
		'K2BIN6
		'
		Me.K2BIN6.BackColor = System.Drawing.Color.Red
		Me.K2BIN6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.K2BIN6.Location = New System.Drawing.Point(93, 20)
		Me.K2BIN6.Name = "K2BIN6"
		Me.K2BIN6.Size = New System.Drawing.Size(7, 7)
		Me.K2BIN6.TabIndex = 83
		Me.K2BIN6.Visible = False
		'
		'cmdKanal2capt
		'
		Me.cmdKanal2capt.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal2capt.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal2capt.Enabled = False
		Me.cmdKanal2capt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal2capt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal2capt.Location = New System.Drawing.Point(532, 12)
		Me.cmdKanal2capt.Name = "cmdKanal2capt"
		Me.cmdKanal2capt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal2capt.Size = New System.Drawing.Size(73, 22)
		Me.cmdKanal2capt.TabIndex = 81
		Me.cmdKanal2capt.Text = "Erfassen"
		Me.cmdKanal2capt.UseVisualStyleBackColor = True
		'
		'optKanal2mm
		'
		Me.optKanal2mm.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal2mm.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal2mm.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal2mm.Enabled = False
		Me.optKanal2mm.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal2mm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal2mm.Location = New System.Drawing.Point(197, 12)
		Me.optKanal2mm.Name = "optKanal2mm"
		Me.optKanal2mm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal2mm.Size = New System.Drawing.Size(35, 22)
		Me.optKanal2mm.TabIndex = 21
		Me.optKanal2mm.Text = "mm"
		Me.optKanal2mm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal2mm.UseVisualStyleBackColor = True
		'
		'cmdKanal2zero
		'
		Me.cmdKanal2zero.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal2zero.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal2zero.Enabled = False
		Me.cmdKanal2zero.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal2zero.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal2zero.Location = New System.Drawing.Point(485, 12)
		Me.cmdKanal2zero.Name = "cmdKanal2zero"
		Me.cmdKanal2zero.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal2zero.Size = New System.Drawing.Size(41, 22)
		Me.cmdKanal2zero.TabIndex = 82
		Me.cmdKanal2zero.Text = "Null"
		Me.cmdKanal2zero.UseVisualStyleBackColor = True
		'
		'optKanal2inch
		'
		Me.optKanal2inch.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal2inch.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal2inch.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal2inch.Enabled = False
		Me.optKanal2inch.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal2inch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal2inch.Location = New System.Drawing.Point(233, 12)
		Me.optKanal2inch.Name = "optKanal2inch"
		Me.optKanal2inch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal2inch.Size = New System.Drawing.Size(35, 22)
		Me.optKanal2inch.TabIndex = 20
		Me.optKanal2inch.TabStop = True
		Me.optKanal2inch.Text = "inch"
		Me.optKanal2inch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal2inch.UseVisualStyleBackColor = True
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.SystemColors.Window
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(104, 13)
		Me.Text2.MaxLength = 0
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(87, 20)
		Me.Text2.TabIndex = 22
		'
		'ckbKanal2units
		'
		Me.ckbKanal2units.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal2units.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal2units.Enabled = False
		Me.ckbKanal2units.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal2units.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal2units.Location = New System.Drawing.Point(315, 16)
		Me.ckbKanal2units.Name = "ckbKanal2units"
		Me.ckbKanal2units.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal2units.Size = New System.Drawing.Size(62, 17)
		Me.ckbKanal2units.TabIndex = 18
		Me.ckbKanal2units.Text = "Approx"
		Me.ckbKanal2units.UseVisualStyleBackColor = True
		'
		'ckbKanal2tz
		'
		Me.ckbKanal2tz.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal2tz.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal2tz.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal2tz.Enabled = False
		Me.ckbKanal2tz.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal2tz.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal2tz.Location = New System.Drawing.Point(378, 12)
		Me.ckbKanal2tz.Name = "ckbKanal2tz"
		Me.ckbKanal2tz.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal2tz.Size = New System.Drawing.Size(25, 22)
		Me.ckbKanal2tz.TabIndex = 17
		Me.ckbKanal2tz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal2tz.UseVisualStyleBackColor = True
		'
		'ckbKanal2us
		'
		Me.ckbKanal2us.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal2us.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal2us.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal2us.Enabled = False
		Me.ckbKanal2us.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal2us.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal2us.Location = New System.Drawing.Point(409, 12)
		Me.ckbKanal2us.Name = "ckbKanal2us"
		Me.ckbKanal2us.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal2us.Size = New System.Drawing.Size(70, 22)
		Me.ckbKanal2us.TabIndex = 16
		Me.ckbKanal2us.Text = "ohne EH"
		Me.ckbKanal2us.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal2us.UseVisualStyleBackColor = True
		'
		'lblKanal2
		'
		Me.lblKanal2.AutoSize = True
		Me.lblKanal2.BackColor = System.Drawing.SystemColors.Control
		Me.lblKanal2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKanal2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblKanal2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKanal2.Location = New System.Drawing.Point(7, 16)
		Me.lblKanal2.Name = "lblKanal2"
		Me.lblKanal2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKanal2.Size = New System.Drawing.Size(43, 14)
		Me.lblKanal2.TabIndex = 24
		Me.lblKanal2.Text = "Kanal2:"
		Me.lblKanal2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblKanal2.UseMnemonic = False
		'
		'lblTypkanal2
		'
		Me.lblTypkanal2.AutoSize = True
		Me.lblTypkanal2.BackColor = System.Drawing.SystemColors.Control
		Me.lblTypkanal2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTypkanal2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTypkanal2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTypkanal2.Location = New System.Drawing.Point(47, 16)
		Me.lblTypkanal2.Name = "lblTypkanal2"
		Me.lblTypkanal2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTypkanal2.Size = New System.Drawing.Size(0, 14)
		Me.lblTypkanal2.TabIndex = 23
		'
		'FrameKanal1
		'
		Me.FrameKanal1.BackColor = System.Drawing.SystemColors.Control
		Me.FrameKanal1.Controls.Add(Me.ckbEnableP1)
		Me.FrameKanal1.Controls.Add(Me.ckbKanal1Deg)
		Me.FrameKanal1.Controls.Add(Me.K1BIN6)
		Me.FrameKanal1.Controls.Add(Me.cmdKanal1capt)
		Me.FrameKanal1.Controls.Add(Me.cmdKanal1zero)
		Me.FrameKanal1.Controls.Add(Me.optKanal1inch)
		Me.FrameKanal1.Controls.Add(Me.optKanal1mm)
		Me.FrameKanal1.Controls.Add(Me.Text1)
		Me.FrameKanal1.Controls.Add(Me.ckbKanal1units)
		Me.FrameKanal1.Controls.Add(Me.ckbKanal1tz)
		Me.FrameKanal1.Controls.Add(Me.ckbKanal1us)
		Me.FrameKanal1.Controls.Add(Me.lblTypkanal1)
		Me.FrameKanal1.Controls.Add(Me.lblKanal1)
		Me.FrameKanal1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameKanal1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameKanal1.Location = New System.Drawing.Point(9, 46)
		Me.FrameKanal1.Name = "FrameKanal1"
		Me.FrameKanal1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameKanal1.Size = New System.Drawing.Size(613, 40)
		Me.FrameKanal1.TabIndex = 5
		Me.FrameKanal1.TabStop = False
		'
		'ckbEnableP1
		'
		Me.ckbEnableP1.Location = New System.Drawing.Point(10, 16)
		Me.ckbEnableP1.Name = "ckbEnableP1"
		Me.ckbEnableP1.Size = New System.Drawing.Size(13, 13)
		Me.ckbEnableP1.TabIndex = 81
		Me.ckbEnableP1.UseVisualStyleBackColor = True
		Me.ckbEnableP1.Visible = False
		'
		'ckbKanal1Deg
		'
		Me.ckbKanal1Deg.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal1Deg.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal1Deg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal1Deg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal1Deg.Location = New System.Drawing.Point(274, 16)
		Me.ckbKanal1Deg.Name = "ckbKanal1Deg"
		Me.ckbKanal1Deg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal1Deg.Size = New System.Drawing.Size(29, 17)
		Me.ckbKanal1Deg.TabIndex = 80
		Me.ckbKanal1Deg.Text = "°"
		Me.ckbKanal1Deg.UseVisualStyleBackColor = True
		'
		'K1BIN6
		'
		Me.K1BIN6.BackColor = System.Drawing.Color.Red
		Me.K1BIN6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.K1BIN6.Location = New System.Drawing.Point(93, 20)
		Me.K1BIN6.Name = "K1BIN6"
		Me.K1BIN6.Size = New System.Drawing.Size(7, 7)
		Me.K1BIN6.TabIndex = 71
		Me.K1BIN6.Visible = False
		'
		'cmdKanal1capt
		'
		Me.cmdKanal1capt.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal1capt.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal1capt.Enabled = False
		Me.cmdKanal1capt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal1capt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal1capt.Location = New System.Drawing.Point(532, 12)
		Me.cmdKanal1capt.Name = "cmdKanal1capt"
		Me.cmdKanal1capt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal1capt.Size = New System.Drawing.Size(73, 22)
		Me.cmdKanal1capt.TabIndex = 78
		Me.cmdKanal1capt.Text = "Erfassen"
		Me.cmdKanal1capt.UseVisualStyleBackColor = True
		'
		'cmdKanal1zero
		'
		Me.cmdKanal1zero.BackColor = System.Drawing.SystemColors.Control
		Me.cmdKanal1zero.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdKanal1zero.Enabled = False
		Me.cmdKanal1zero.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKanal1zero.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdKanal1zero.Location = New System.Drawing.Point(485, 12)
		Me.cmdKanal1zero.Name = "cmdKanal1zero"
		Me.cmdKanal1zero.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdKanal1zero.Size = New System.Drawing.Size(41, 22)
		Me.cmdKanal1zero.TabIndex = 79
		Me.cmdKanal1zero.Text = "Null"
		Me.cmdKanal1zero.UseVisualStyleBackColor = True
		'
		'optKanal1inch
		'
		Me.optKanal1inch.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal1inch.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal1inch.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal1inch.Enabled = False
		Me.optKanal1inch.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal1inch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal1inch.Location = New System.Drawing.Point(233, 12)
		Me.optKanal1inch.Name = "optKanal1inch"
		Me.optKanal1inch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal1inch.Size = New System.Drawing.Size(35, 22)
		Me.optKanal1inch.TabIndex = 11
		Me.optKanal1inch.Text = "inch"
		Me.optKanal1inch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal1inch.UseCompatibleTextRendering = True
		Me.optKanal1inch.UseVisualStyleBackColor = True
		'
		'optKanal1mm
		'
		Me.optKanal1mm.Appearance = System.Windows.Forms.Appearance.Button
		Me.optKanal1mm.BackColor = System.Drawing.SystemColors.Control
		Me.optKanal1mm.Cursor = System.Windows.Forms.Cursors.Default
		Me.optKanal1mm.Enabled = False
		Me.optKanal1mm.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optKanal1mm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optKanal1mm.Location = New System.Drawing.Point(197, 12)
		Me.optKanal1mm.Name = "optKanal1mm"
		Me.optKanal1mm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optKanal1mm.Size = New System.Drawing.Size(35, 22)
		Me.optKanal1mm.TabIndex = 10
		Me.optKanal1mm.Text = "mm"
		Me.optKanal1mm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optKanal1mm.UseCompatibleTextRendering = True
		Me.optKanal1mm.UseVisualStyleBackColor = True
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(104, 13)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(87, 20)
		Me.Text1.TabIndex = 12
		'
		'ckbKanal1units
		'
		Me.ckbKanal1units.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal1units.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal1units.Enabled = False
		Me.ckbKanal1units.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal1units.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal1units.Location = New System.Drawing.Point(315, 16)
		Me.ckbKanal1units.Name = "ckbKanal1units"
		Me.ckbKanal1units.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal1units.Size = New System.Drawing.Size(62, 17)
		Me.ckbKanal1units.TabIndex = 8
		Me.ckbKanal1units.Text = "Approx"
		Me.ckbKanal1units.UseVisualStyleBackColor = True
		'
		'ckbKanal1tz
		'
		Me.ckbKanal1tz.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal1tz.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal1tz.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal1tz.Enabled = False
		Me.ckbKanal1tz.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal1tz.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal1tz.Location = New System.Drawing.Point(378, 12)
		Me.ckbKanal1tz.Name = "ckbKanal1tz"
		Me.ckbKanal1tz.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal1tz.Size = New System.Drawing.Size(25, 22)
		Me.ckbKanal1tz.TabIndex = 7
		Me.ckbKanal1tz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal1tz.UseVisualStyleBackColor = True
		'
		'ckbKanal1us
		'
		Me.ckbKanal1us.Appearance = System.Windows.Forms.Appearance.Button
		Me.ckbKanal1us.BackColor = System.Drawing.SystemColors.Control
		Me.ckbKanal1us.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbKanal1us.Enabled = False
		Me.ckbKanal1us.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbKanal1us.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbKanal1us.Location = New System.Drawing.Point(409, 12)
		Me.ckbKanal1us.Name = "ckbKanal1us"
		Me.ckbKanal1us.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbKanal1us.Size = New System.Drawing.Size(70, 22)
		Me.ckbKanal1us.TabIndex = 6
		Me.ckbKanal1us.Text = "ohne EH"
		Me.ckbKanal1us.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ckbKanal1us.UseVisualStyleBackColor = True
		'
		'lblTypkanal1
		'
		Me.lblTypkanal1.AutoSize = True
		Me.lblTypkanal1.BackColor = System.Drawing.SystemColors.Control
		Me.lblTypkanal1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTypkanal1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTypkanal1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTypkanal1.Location = New System.Drawing.Point(47, 16)
		Me.lblTypkanal1.Name = "lblTypkanal1"
		Me.lblTypkanal1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTypkanal1.Size = New System.Drawing.Size(0, 14)
		Me.lblTypkanal1.TabIndex = 14
		'
		'lblKanal1
		'
		Me.lblKanal1.AutoSize = True
		Me.lblKanal1.BackColor = System.Drawing.SystemColors.Control
		Me.lblKanal1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKanal1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblKanal1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKanal1.Location = New System.Drawing.Point(7, 16)
		Me.lblKanal1.Name = "lblKanal1"
		Me.lblKanal1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKanal1.Size = New System.Drawing.Size(43, 14)
		Me.lblKanal1.TabIndex = 13
		Me.lblKanal1.Text = "Kanal1:"
		Me.lblKanal1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblKanal1.UseMnemonic = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(541, 336)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "Abbrechen"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'cmdOk
		'
		Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOk.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOk.Location = New System.Drawing.Point(541, 307)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOk.Size = New System.Drawing.Size(81, 25)
		Me.cmdOk.TabIndex = 0
		Me.cmdOk.Text = "Ok"
		Me.cmdOk.UseVisualStyleBackColor = True
		'
		'cmdQuadrature
		'
		Me.cmdQuadrature.BackColor = System.Drawing.SystemColors.Control
		Me.cmdQuadrature.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdQuadrature.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdQuadrature.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdQuadrature.Location = New System.Drawing.Point(132, 307)
		Me.cmdQuadrature.Name = "cmdQuadrature"
		Me.cmdQuadrature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdQuadrature.Size = New System.Drawing.Size(119, 25)
		Me.cmdQuadrature.TabIndex = 70
		Me.cmdQuadrature.Text = "Quadratur Encoder"
		Me.cmdQuadrature.UseVisualStyleBackColor = True
		'
		'cmdBIN6
		'
		Me.cmdBIN6.BackColor = System.Drawing.SystemColors.Control
		Me.cmdBIN6.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBIN6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBIN6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdBIN6.Location = New System.Drawing.Point(9, 307)
		Me.cmdBIN6.Name = "cmdBIN6"
		Me.cmdBIN6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBIN6.Size = New System.Drawing.Size(119, 25)
		Me.cmdBIN6.TabIndex = 71
		Me.cmdBIN6.Text = "BIN6 Encoder"
		Me.cmdBIN6.UseVisualStyleBackColor = True
		'
		'cmd21BIT
		'
		Me.cmd21BIT.BackColor = System.Drawing.SystemColors.Control
		Me.cmd21BIT.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmd21BIT.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd21BIT.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmd21BIT.Location = New System.Drawing.Point(9, 336)
		Me.cmd21BIT.Name = "cmd21BIT"
		Me.cmd21BIT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmd21BIT.Size = New System.Drawing.Size(119, 25)
		Me.cmd21BIT.TabIndex = 72
		Me.cmd21BIT.Text = "21BIT Encoder"
		Me.cmd21BIT.UseVisualStyleBackColor = True
		'
		'cmdMitutoyo
		'
		Me.cmdMitutoyo.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMitutoyo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMitutoyo.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdMitutoyo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMitutoyo.Location = New System.Drawing.Point(255, 336)
		Me.cmdMitutoyo.Name = "cmdMitutoyo"
		Me.cmdMitutoyo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMitutoyo.Size = New System.Drawing.Size(119, 25)
		Me.cmdMitutoyo.TabIndex = 73
		Me.cmdMitutoyo.Text = "Mitutoyo Digimatic"
		Me.cmdMitutoyo.UseVisualStyleBackColor = True
		Me.cmdMitutoyo.Visible = False
		'
		'cmdRotary
		'
		Me.cmdRotary.BackColor = System.Drawing.SystemColors.Control
		Me.cmdRotary.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRotary.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRotary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRotary.Location = New System.Drawing.Point(255, 307)
		Me.cmdRotary.Name = "cmdRotary"
		Me.cmdRotary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRotary.Size = New System.Drawing.Size(119, 25)
		Me.cmdRotary.TabIndex = 74
		Me.cmdRotary.Text = "Drehachse"
		Me.cmdRotary.UseVisualStyleBackColor = True
		'
		'cmdAnalog
		'
		Me.cmdAnalog.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAnalog.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnalog.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAnalog.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnalog.Location = New System.Drawing.Point(132, 336)
		Me.cmdAnalog.Name = "cmdAnalog"
		Me.cmdAnalog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnalog.Size = New System.Drawing.Size(119, 25)
		Me.cmdAnalog.TabIndex = 75
		Me.cmdAnalog.Text = "Analog"
		Me.cmdAnalog.UseVisualStyleBackColor = True
		'
		'cmdNetwork
		'
		Me.cmdNetwork.BackColor = System.Drawing.SystemColors.Control
		Me.cmdNetwork.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNetwork.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdNetwork.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNetwork.Location = New System.Drawing.Point(456, 336)
		Me.cmdNetwork.Name = "cmdNetwork"
		Me.cmdNetwork.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNetwork.Size = New System.Drawing.Size(81, 25)
		Me.cmdNetwork.TabIndex = 76
		Me.cmdNetwork.Text = "Network"
		Me.cmdNetwork.UseVisualStyleBackColor = True
		'
		'frmSystemstatus
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(631, 366)
		Me.Controls.Add(Me.cmdNetwork)
		Me.Controls.Add(Me.cmdAnalog)
		Me.Controls.Add(Me.cmdRotary)
		Me.Controls.Add(Me.cmdMitutoyo)
		Me.Controls.Add(Me.cmd21BIT)
		Me.Controls.Add(Me.cmdBIN6)
		Me.Controls.Add(Me.cmdQuadrature)
		Me.Controls.Add(Me.FrameKanal5)
		Me.Controls.Add(Me.FrameKanal1)
		Me.Controls.Add(Me.cmdInitialize)
		Me.Controls.Add(Me.Frameusb)
		Me.Controls.Add(Me.FrameKanal6)
		Me.Controls.Add(Me.FrameKanal4)
		Me.Controls.Add(Me.FrameKanal3)
		Me.Controls.Add(Me.FrameKanal2)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Location = New System.Drawing.Point(3, 14)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSystemstatus"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "GalnoRix Interface - Konfiguration"
		Me.Frameusb.ResumeLayout(False)
		Me.FrameKanal6.ResumeLayout(False)
		Me.FrameKanal6.PerformLayout()
		Me.FrameKanal5.ResumeLayout(False)
		Me.FrameKanal5.PerformLayout()
		Me.FrameKanal4.ResumeLayout(False)
		Me.FrameKanal4.PerformLayout()
		Me.FrameKanal3.ResumeLayout(False)
		Me.FrameKanal3.PerformLayout()
		Me.FrameKanal2.ResumeLayout(False)
		Me.FrameKanal2.PerformLayout()
		Me.FrameKanal1.ResumeLayout(False)
		Me.FrameKanal1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
