Partial Class frmIOOutputControl
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIOOutputControl))
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.tlpOutputConfig = New System.Windows.Forms.TableLayoutPanel()
        Me.txtValueP1 = New System.Windows.Forms.TextBox()
        Me.txtZTolP1 = New System.Windows.Forms.TextBox()
        Me.pnlSetP1 = New System.Windows.Forms.Panel()
        Me.cmdP1H = New System.Windows.Forms.Button()
        Me.cmdP1L = New System.Windows.Forms.Button()
        Me.lblP1 = New System.Windows.Forms.Label()
        Me.lblP2 = New System.Windows.Forms.Label()
        Me.lblP3 = New System.Windows.Forms.Label()
        Me.lblP4 = New System.Windows.Forms.Label()
        Me.lblP5 = New System.Windows.Forms.Label()
        Me.lblP6 = New System.Windows.Forms.Label()
        Me.lblEnable = New System.Windows.Forms.Label()
        Me.chkEnableP1 = New System.Windows.Forms.CheckBox()
        Me.chkEnableP2 = New System.Windows.Forms.CheckBox()
        Me.chkEnableP3 = New System.Windows.Forms.CheckBox()
        Me.chkEnableP4 = New System.Windows.Forms.CheckBox()
        Me.chkEnableP5 = New System.Windows.Forms.CheckBox()
        Me.chkEnableP6 = New System.Windows.Forms.CheckBox()
        Me.lblSet = New System.Windows.Forms.Label()
        Me.pnlSetP2 = New System.Windows.Forms.Panel()
        Me.cmdP2H = New System.Windows.Forms.Button()
        Me.cmdP2L = New System.Windows.Forms.Button()
        Me.pnlSetP3 = New System.Windows.Forms.Panel()
        Me.cmdP3H = New System.Windows.Forms.Button()
        Me.cmdP3L = New System.Windows.Forms.Button()
        Me.pnlSetP4 = New System.Windows.Forms.Panel()
        Me.cmdP4H = New System.Windows.Forms.Button()
        Me.cmdP4L = New System.Windows.Forms.Button()
        Me.pnlSetP5 = New System.Windows.Forms.Panel()
        Me.cmdP5H = New System.Windows.Forms.Button()
        Me.cmdP5L = New System.Windows.Forms.Button()
        Me.pnlSetP6 = New System.Windows.Forms.Panel()
        Me.cmdP6H = New System.Windows.Forms.Button()
        Me.cmdP6L = New System.Windows.Forms.Button()
        Me.cmbERP1 = New System.Windows.Forms.ComboBox()
        Me.pnlER = New System.Windows.Forms.Panel()
        Me.cmbERP2 = New System.Windows.Forms.ComboBox()
        Me.cmbERP3 = New System.Windows.Forms.ComboBox()
        Me.cmbERP4 = New System.Windows.Forms.ComboBox()
        Me.cmbERP5 = New System.Windows.Forms.ComboBox()
        Me.cmbERP6 = New System.Windows.Forms.ComboBox()
        Me.pnlEZ = New System.Windows.Forms.Panel()
        Me.pnlLZ = New System.Windows.Forms.Panel()
        Me.pnlLR = New System.Windows.Forms.Panel()
        Me.cmbEZP1 = New System.Windows.Forms.ComboBox()
        Me.cmbLZP1 = New System.Windows.Forms.ComboBox()
        Me.cmbLRP1 = New System.Windows.Forms.ComboBox()
        Me.cmbEZP2 = New System.Windows.Forms.ComboBox()
        Me.cmbEZP3 = New System.Windows.Forms.ComboBox()
        Me.cmbEZP4 = New System.Windows.Forms.ComboBox()
        Me.cmbEZP5 = New System.Windows.Forms.ComboBox()
        Me.cmbEZP6 = New System.Windows.Forms.ComboBox()
        Me.cmbLZP2 = New System.Windows.Forms.ComboBox()
        Me.cmbLZP3 = New System.Windows.Forms.ComboBox()
        Me.cmbLZP4 = New System.Windows.Forms.ComboBox()
        Me.cmbLZP5 = New System.Windows.Forms.ComboBox()
        Me.cmbLZP6 = New System.Windows.Forms.ComboBox()
        Me.cmbLRP2 = New System.Windows.Forms.ComboBox()
        Me.cmbLRP3 = New System.Windows.Forms.ComboBox()
        Me.cmbLRP4 = New System.Windows.Forms.ComboBox()
        Me.cmbLRP5 = New System.Windows.Forms.ComboBox()
        Me.cmbLRP6 = New System.Windows.Forms.ComboBox()
        Me.lblRange = New System.Windows.Forms.Label()
        Me.txtRangeP1 = New System.Windows.Forms.TextBox()
        Me.txtRangeP2 = New System.Windows.Forms.TextBox()
        Me.txtRangeP3 = New System.Windows.Forms.TextBox()
        Me.txtRangeP4 = New System.Windows.Forms.TextBox()
        Me.txtRangeP5 = New System.Windows.Forms.TextBox()
        Me.txtRangeP6 = New System.Windows.Forms.TextBox()
        Me.lblTolerance = New System.Windows.Forms.Label()
        Me.txtZTolP2 = New System.Windows.Forms.TextBox()
        Me.txtZTolP3 = New System.Windows.Forms.TextBox()
        Me.txtZTolP4 = New System.Windows.Forms.TextBox()
        Me.txtZTolP5 = New System.Windows.Forms.TextBox()
        Me.txtZTolP6 = New System.Windows.Forms.TextBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.txtValueP2 = New System.Windows.Forms.TextBox()
        Me.txtValueP3 = New System.Windows.Forms.TextBox()
        Me.txtValueP4 = New System.Windows.Forms.TextBox()
        Me.txtValueP5 = New System.Windows.Forms.TextBox()
        Me.txtValueP6 = New System.Windows.Forms.TextBox()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.cmbP1 = New System.Windows.Forms.ComboBox()
        Me.cmbP2 = New System.Windows.Forms.ComboBox()
        Me.cmbP3 = New System.Windows.Forms.ComboBox()
        Me.cmbP4 = New System.Windows.Forms.ComboBox()
        Me.cmbP5 = New System.Windows.Forms.ComboBox()
        Me.cmbP6 = New System.Windows.Forms.ComboBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblOP6 = New System.Windows.Forms.Label()
        Me.lblOP5 = New System.Windows.Forms.Label()
        Me.lblOP4 = New System.Windows.Forms.Label()
        Me.lblOP3 = New System.Windows.Forms.Label()
        Me.lblOP2 = New System.Windows.Forms.Label()
        Me.lblOP1 = New System.Windows.Forms.Label()
        Me.lblOutputPortState = New System.Windows.Forms.Label()
        Me.cmdDummy = New System.Windows.Forms.Button()
        Me.tlpOutputConfig.SuspendLayout()
        Me.pnlSetP1.SuspendLayout()
        Me.pnlSetP2.SuspendLayout()
        Me.pnlSetP3.SuspendLayout()
        Me.pnlSetP4.SuspendLayout()
        Me.pnlSetP5.SuspendLayout()
        Me.pnlSetP6.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cmdOk.Location = New System.Drawing.Point(440, 167)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(136, 22)
        Me.cmdOk.TabIndex = 51
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'tlpOutputConfig
        '
        Me.tlpOutputConfig.AccessibleName = ""
        Me.tlpOutputConfig.AutoScroll = True
        Me.tlpOutputConfig.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpOutputConfig.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpOutputConfig.ColumnCount = 11
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.14696!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.137589!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.127368!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.116131!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.103776!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.090182!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.075227!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.058776!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.041052!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.021229!))
        Me.tlpOutputConfig.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 8.081718!))
        Me.tlpOutputConfig.Controls.Add(Me.txtValueP1, 9, 1)
        Me.tlpOutputConfig.Controls.Add(Me.txtZTolP1, 8, 1)
        Me.tlpOutputConfig.Controls.Add(Me.pnlSetP1, 2, 1)
        Me.tlpOutputConfig.Controls.Add(Me.lblP1, 0, 1)
        Me.tlpOutputConfig.Controls.Add(Me.lblP2, 0, 2)
        Me.tlpOutputConfig.Controls.Add(Me.lblP3, 0, 3)
        Me.tlpOutputConfig.Controls.Add(Me.lblP4, 0, 4)
        Me.tlpOutputConfig.Controls.Add(Me.lblP5, 0, 5)
        Me.tlpOutputConfig.Controls.Add(Me.lblP6, 0, 6)
        Me.tlpOutputConfig.Controls.Add(Me.lblEnable, 1, 0)
        Me.tlpOutputConfig.Controls.Add(Me.chkEnableP1, 1, 1)
        Me.tlpOutputConfig.Controls.Add(Me.chkEnableP2, 1, 2)
        Me.tlpOutputConfig.Controls.Add(Me.chkEnableP3, 1, 3)
        Me.tlpOutputConfig.Controls.Add(Me.chkEnableP4, 1, 4)
        Me.tlpOutputConfig.Controls.Add(Me.chkEnableP5, 1, 5)
        Me.tlpOutputConfig.Controls.Add(Me.chkEnableP6, 1, 6)
        Me.tlpOutputConfig.Controls.Add(Me.lblSet, 2, 0)
        Me.tlpOutputConfig.Controls.Add(Me.pnlSetP2, 2, 2)
        Me.tlpOutputConfig.Controls.Add(Me.pnlSetP3, 2, 3)
        Me.tlpOutputConfig.Controls.Add(Me.pnlSetP4, 2, 4)
        Me.tlpOutputConfig.Controls.Add(Me.pnlSetP5, 2, 5)
        Me.tlpOutputConfig.Controls.Add(Me.pnlSetP6, 2, 6)
        Me.tlpOutputConfig.Controls.Add(Me.cmbERP1, 3, 1)
        Me.tlpOutputConfig.Controls.Add(Me.pnlER, 3, 0)
        Me.tlpOutputConfig.Controls.Add(Me.cmbERP2, 3, 2)
        Me.tlpOutputConfig.Controls.Add(Me.cmbERP3, 3, 3)
        Me.tlpOutputConfig.Controls.Add(Me.cmbERP4, 3, 4)
        Me.tlpOutputConfig.Controls.Add(Me.cmbERP5, 3, 5)
        Me.tlpOutputConfig.Controls.Add(Me.cmbERP6, 3, 6)
        Me.tlpOutputConfig.Controls.Add(Me.pnlEZ, 4, 0)
        Me.tlpOutputConfig.Controls.Add(Me.pnlLZ, 5, 0)
        Me.tlpOutputConfig.Controls.Add(Me.pnlLR, 6, 0)
        Me.tlpOutputConfig.Controls.Add(Me.cmbEZP1, 4, 1)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLZP1, 5, 1)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLRP1, 6, 1)
        Me.tlpOutputConfig.Controls.Add(Me.cmbEZP2, 4, 2)
        Me.tlpOutputConfig.Controls.Add(Me.cmbEZP3, 4, 3)
        Me.tlpOutputConfig.Controls.Add(Me.cmbEZP4, 4, 4)
        Me.tlpOutputConfig.Controls.Add(Me.cmbEZP5, 4, 5)
        Me.tlpOutputConfig.Controls.Add(Me.cmbEZP6, 4, 6)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLZP2, 5, 2)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLZP3, 5, 3)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLZP4, 5, 4)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLZP5, 5, 5)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLZP6, 5, 6)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLRP2, 6, 2)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLRP3, 6, 3)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLRP4, 6, 4)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLRP5, 6, 5)
        Me.tlpOutputConfig.Controls.Add(Me.cmbLRP6, 6, 6)
        Me.tlpOutputConfig.Controls.Add(Me.lblRange, 7, 0)
        Me.tlpOutputConfig.Controls.Add(Me.txtRangeP1, 7, 1)
        Me.tlpOutputConfig.Controls.Add(Me.txtRangeP2, 7, 2)
        Me.tlpOutputConfig.Controls.Add(Me.txtRangeP3, 7, 3)
        Me.tlpOutputConfig.Controls.Add(Me.txtRangeP4, 7, 4)
        Me.tlpOutputConfig.Controls.Add(Me.txtRangeP5, 7, 5)
        Me.tlpOutputConfig.Controls.Add(Me.txtRangeP6, 7, 6)
        Me.tlpOutputConfig.Controls.Add(Me.lblTolerance, 8, 0)
        Me.tlpOutputConfig.Controls.Add(Me.txtZTolP2, 8, 2)
        Me.tlpOutputConfig.Controls.Add(Me.txtZTolP3, 8, 3)
        Me.tlpOutputConfig.Controls.Add(Me.txtZTolP4, 8, 4)
        Me.tlpOutputConfig.Controls.Add(Me.txtZTolP5, 8, 5)
        Me.tlpOutputConfig.Controls.Add(Me.txtZTolP6, 8, 6)
        Me.tlpOutputConfig.Controls.Add(Me.lblValue, 9, 0)
        Me.tlpOutputConfig.Controls.Add(Me.txtValueP2, 9, 2)
        Me.tlpOutputConfig.Controls.Add(Me.txtValueP3, 9, 3)
        Me.tlpOutputConfig.Controls.Add(Me.txtValueP4, 9, 4)
        Me.tlpOutputConfig.Controls.Add(Me.txtValueP5, 9, 5)
        Me.tlpOutputConfig.Controls.Add(Me.txtValueP6, 9, 6)
        Me.tlpOutputConfig.Controls.Add(Me.lblOutput, 10, 0)
        Me.tlpOutputConfig.Controls.Add(Me.cmbP1, 10, 1)
        Me.tlpOutputConfig.Controls.Add(Me.cmbP2, 10, 2)
        Me.tlpOutputConfig.Controls.Add(Me.cmbP3, 10, 3)
        Me.tlpOutputConfig.Controls.Add(Me.cmbP4, 10, 4)
        Me.tlpOutputConfig.Controls.Add(Me.cmbP5, 10, 5)
        Me.tlpOutputConfig.Controls.Add(Me.cmbP6, 10, 6)
        Me.tlpOutputConfig.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.tlpOutputConfig.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.tlpOutputConfig.Location = New System.Drawing.Point(0, 0)
        Me.tlpOutputConfig.Name = "tlpOutputConfig"
        Me.tlpOutputConfig.RowCount = 7
        Me.tlpOutputConfig.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpOutputConfig.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpOutputConfig.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpOutputConfig.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpOutputConfig.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpOutputConfig.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpOutputConfig.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpOutputConfig.Size = New System.Drawing.Size(583, 164)
        Me.tlpOutputConfig.TabIndex = 56
        '
        'txtValueP1
        '
        Me.txtValueP1.Location = New System.Drawing.Point(479, 25)
        Me.txtValueP1.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtValueP1.Name = "txtValueP1"
        Me.txtValueP1.Size = New System.Drawing.Size(47, 20)
        Me.txtValueP1.TabIndex = 127
        Me.txtValueP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtZTolP1
        '
        Me.txtZTolP1.Location = New System.Drawing.Point(427, 25)
        Me.txtZTolP1.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtZTolP1.Name = "txtZTolP1"
        Me.txtZTolP1.Size = New System.Drawing.Size(47, 20)
        Me.txtZTolP1.TabIndex = 99
        Me.txtZTolP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlSetP1
        '
        Me.pnlSetP1.AutoSize = True
        Me.pnlSetP1.Controls.Add(Me.cmdP1H)
        Me.pnlSetP1.Controls.Add(Me.cmdP1L)
        Me.pnlSetP1.Location = New System.Drawing.Point(114, 24)
        Me.pnlSetP1.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlSetP1.Name = "pnlSetP1"
        Me.pnlSetP1.Size = New System.Drawing.Size(48, 22)
        Me.pnlSetP1.TabIndex = 59
        '
        'cmdP1H
        '
        Me.cmdP1H.BackColor = System.Drawing.Color.Green
        Me.cmdP1H.Location = New System.Drawing.Point(0, 0)
        Me.cmdP1H.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdP1H.Name = "cmdP1H"
        Me.cmdP1H.Size = New System.Drawing.Size(22, 22)
        Me.cmdP1H.TabIndex = 57
        Me.cmdP1H.Text = "H"
        Me.cmdP1H.UseVisualStyleBackColor = False
        '
        'cmdP1L
        '
        Me.cmdP1L.BackColor = System.Drawing.Color.Red
        Me.cmdP1L.Location = New System.Drawing.Point(26, 0)
        Me.cmdP1L.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cmdP1L.Name = "cmdP1L"
        Me.cmdP1L.Size = New System.Drawing.Size(22, 22)
        Me.cmdP1L.TabIndex = 58
        Me.cmdP1L.Text = "L"
        Me.cmdP1L.UseVisualStyleBackColor = False
        '
        'lblP1
        '
        Me.lblP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP1.Location = New System.Drawing.Point(4, 24)
        Me.lblP1.Name = "lblP1"
        Me.lblP1.Size = New System.Drawing.Size(44, 22)
        Me.lblP1.TabIndex = 0
        Me.lblP1.Text = "P1"
        Me.lblP1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblP2
        '
        Me.lblP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP2.Location = New System.Drawing.Point(4, 47)
        Me.lblP2.Name = "lblP2"
        Me.lblP2.Size = New System.Drawing.Size(44, 22)
        Me.lblP2.TabIndex = 1
        Me.lblP2.Text = "P2"
        Me.lblP2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblP3
        '
        Me.lblP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP3.Location = New System.Drawing.Point(4, 70)
        Me.lblP3.Name = "lblP3"
        Me.lblP3.Size = New System.Drawing.Size(44, 22)
        Me.lblP3.TabIndex = 2
        Me.lblP3.Text = "P3"
        Me.lblP3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblP4
        '
        Me.lblP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP4.Location = New System.Drawing.Point(4, 93)
        Me.lblP4.Name = "lblP4"
        Me.lblP4.Size = New System.Drawing.Size(44, 22)
        Me.lblP4.TabIndex = 3
        Me.lblP4.Text = "P4"
        Me.lblP4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblP5
        '
        Me.lblP5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP5.Location = New System.Drawing.Point(4, 116)
        Me.lblP5.Name = "lblP5"
        Me.lblP5.Size = New System.Drawing.Size(44, 22)
        Me.lblP5.TabIndex = 4
        Me.lblP5.Text = "P5"
        Me.lblP5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblP6
        '
        Me.lblP6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP6.Location = New System.Drawing.Point(4, 139)
        Me.lblP6.Name = "lblP6"
        Me.lblP6.Size = New System.Drawing.Size(44, 24)
        Me.lblP6.TabIndex = 5
        Me.lblP6.Text = "P6"
        Me.lblP6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEnable
        '
        Me.lblEnable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnable.Location = New System.Drawing.Point(62, 1)
        Me.lblEnable.Name = "lblEnable"
        Me.lblEnable.Size = New System.Drawing.Size(46, 22)
        Me.lblEnable.TabIndex = 6
        Me.lblEnable.Text = "Enable"
        Me.lblEnable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkEnableP1
        '
        Me.chkEnableP1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkEnableP1.Location = New System.Drawing.Point(62, 29)
        Me.chkEnableP1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkEnableP1.Name = "chkEnableP1"
        Me.chkEnableP1.Size = New System.Drawing.Size(44, 14)
        Me.chkEnableP1.TabIndex = 7
        Me.chkEnableP1.UseVisualStyleBackColor = True
        '
        'chkEnableP2
        '
        Me.chkEnableP2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkEnableP2.Location = New System.Drawing.Point(62, 52)
        Me.chkEnableP2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkEnableP2.Name = "chkEnableP2"
        Me.chkEnableP2.Size = New System.Drawing.Size(44, 14)
        Me.chkEnableP2.TabIndex = 8
        Me.chkEnableP2.UseVisualStyleBackColor = True
        '
        'chkEnableP3
        '
        Me.chkEnableP3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkEnableP3.Location = New System.Drawing.Point(62, 75)
        Me.chkEnableP3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkEnableP3.Name = "chkEnableP3"
        Me.chkEnableP3.Size = New System.Drawing.Size(44, 14)
        Me.chkEnableP3.TabIndex = 9
        Me.chkEnableP3.UseVisualStyleBackColor = True
        '
        'chkEnableP4
        '
        Me.chkEnableP4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkEnableP4.Location = New System.Drawing.Point(62, 98)
        Me.chkEnableP4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkEnableP4.Name = "chkEnableP4"
        Me.chkEnableP4.Size = New System.Drawing.Size(44, 14)
        Me.chkEnableP4.TabIndex = 10
        Me.chkEnableP4.UseVisualStyleBackColor = True
        '
        'chkEnableP5
        '
        Me.chkEnableP5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkEnableP5.Location = New System.Drawing.Point(62, 121)
        Me.chkEnableP5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkEnableP5.Name = "chkEnableP5"
        Me.chkEnableP5.Size = New System.Drawing.Size(44, 14)
        Me.chkEnableP5.TabIndex = 11
        Me.chkEnableP5.UseVisualStyleBackColor = True
        '
        'chkEnableP6
        '
        Me.chkEnableP6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkEnableP6.Location = New System.Drawing.Point(62, 144)
        Me.chkEnableP6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkEnableP6.Name = "chkEnableP6"
        Me.chkEnableP6.Size = New System.Drawing.Size(44, 14)
        Me.chkEnableP6.TabIndex = 12
        Me.chkEnableP6.UseVisualStyleBackColor = True
        '
        'lblSet
        '
        Me.lblSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSet.Location = New System.Drawing.Point(115, 1)
        Me.lblSet.Name = "lblSet"
        Me.lblSet.Size = New System.Drawing.Size(46, 22)
        Me.lblSet.TabIndex = 13
        Me.lblSet.Text = "Set"
        Me.lblSet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetP2
        '
        Me.pnlSetP2.AutoSize = True
        Me.pnlSetP2.Controls.Add(Me.cmdP2H)
        Me.pnlSetP2.Controls.Add(Me.cmdP2L)
        Me.pnlSetP2.Location = New System.Drawing.Point(114, 47)
        Me.pnlSetP2.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlSetP2.Name = "pnlSetP2"
        Me.pnlSetP2.Size = New System.Drawing.Size(48, 22)
        Me.pnlSetP2.TabIndex = 60
        '
        'cmdP2H
        '
        Me.cmdP2H.BackColor = System.Drawing.Color.Green
        Me.cmdP2H.Location = New System.Drawing.Point(0, 0)
        Me.cmdP2H.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdP2H.Name = "cmdP2H"
        Me.cmdP2H.Size = New System.Drawing.Size(22, 22)
        Me.cmdP2H.TabIndex = 57
        Me.cmdP2H.Text = "H"
        Me.cmdP2H.UseVisualStyleBackColor = False
        '
        'cmdP2L
        '
        Me.cmdP2L.BackColor = System.Drawing.Color.Red
        Me.cmdP2L.Location = New System.Drawing.Point(26, 0)
        Me.cmdP2L.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cmdP2L.Name = "cmdP2L"
        Me.cmdP2L.Size = New System.Drawing.Size(22, 22)
        Me.cmdP2L.TabIndex = 58
        Me.cmdP2L.Text = "L"
        Me.cmdP2L.UseVisualStyleBackColor = False
        '
        'pnlSetP3
        '
        Me.pnlSetP3.AutoSize = True
        Me.pnlSetP3.Controls.Add(Me.cmdP3H)
        Me.pnlSetP3.Controls.Add(Me.cmdP3L)
        Me.pnlSetP3.Location = New System.Drawing.Point(114, 70)
        Me.pnlSetP3.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlSetP3.Name = "pnlSetP3"
        Me.pnlSetP3.Size = New System.Drawing.Size(48, 22)
        Me.pnlSetP3.TabIndex = 61
        '
        'cmdP3H
        '
        Me.cmdP3H.BackColor = System.Drawing.Color.Green
        Me.cmdP3H.Location = New System.Drawing.Point(0, 0)
        Me.cmdP3H.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdP3H.Name = "cmdP3H"
        Me.cmdP3H.Size = New System.Drawing.Size(22, 22)
        Me.cmdP3H.TabIndex = 57
        Me.cmdP3H.Text = "H"
        Me.cmdP3H.UseVisualStyleBackColor = False
        '
        'cmdP3L
        '
        Me.cmdP3L.BackColor = System.Drawing.Color.Red
        Me.cmdP3L.Location = New System.Drawing.Point(26, 0)
        Me.cmdP3L.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cmdP3L.Name = "cmdP3L"
        Me.cmdP3L.Size = New System.Drawing.Size(22, 22)
        Me.cmdP3L.TabIndex = 58
        Me.cmdP3L.Text = "L"
        Me.cmdP3L.UseVisualStyleBackColor = False
        '
        'pnlSetP4
        '
        Me.pnlSetP4.AutoSize = True
        Me.pnlSetP4.Controls.Add(Me.cmdP4H)
        Me.pnlSetP4.Controls.Add(Me.cmdP4L)
        Me.pnlSetP4.Location = New System.Drawing.Point(114, 93)
        Me.pnlSetP4.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlSetP4.Name = "pnlSetP4"
        Me.pnlSetP4.Size = New System.Drawing.Size(48, 22)
        Me.pnlSetP4.TabIndex = 62
        '
        'cmdP4H
        '
        Me.cmdP4H.BackColor = System.Drawing.Color.Green
        Me.cmdP4H.Location = New System.Drawing.Point(0, 0)
        Me.cmdP4H.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdP4H.Name = "cmdP4H"
        Me.cmdP4H.Size = New System.Drawing.Size(22, 22)
        Me.cmdP4H.TabIndex = 57
        Me.cmdP4H.Text = "H"
        Me.cmdP4H.UseVisualStyleBackColor = False
        '
        'cmdP4L
        '
        Me.cmdP4L.BackColor = System.Drawing.Color.Red
        Me.cmdP4L.Location = New System.Drawing.Point(26, 0)
        Me.cmdP4L.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cmdP4L.Name = "cmdP4L"
        Me.cmdP4L.Size = New System.Drawing.Size(22, 22)
        Me.cmdP4L.TabIndex = 58
        Me.cmdP4L.Text = "L"
        Me.cmdP4L.UseVisualStyleBackColor = False
        '
        'pnlSetP5
        '
        Me.pnlSetP5.AutoSize = True
        Me.pnlSetP5.Controls.Add(Me.cmdP5H)
        Me.pnlSetP5.Controls.Add(Me.cmdP5L)
        Me.pnlSetP5.Location = New System.Drawing.Point(114, 116)
        Me.pnlSetP5.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlSetP5.Name = "pnlSetP5"
        Me.pnlSetP5.Size = New System.Drawing.Size(48, 22)
        Me.pnlSetP5.TabIndex = 63
        '
        'cmdP5H
        '
        Me.cmdP5H.BackColor = System.Drawing.Color.Green
        Me.cmdP5H.Location = New System.Drawing.Point(0, 0)
        Me.cmdP5H.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdP5H.Name = "cmdP5H"
        Me.cmdP5H.Size = New System.Drawing.Size(22, 22)
        Me.cmdP5H.TabIndex = 57
        Me.cmdP5H.Text = "H"
        Me.cmdP5H.UseVisualStyleBackColor = False
        '
        'cmdP5L
        '
        Me.cmdP5L.BackColor = System.Drawing.Color.Red
        Me.cmdP5L.Location = New System.Drawing.Point(26, 0)
        Me.cmdP5L.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cmdP5L.Name = "cmdP5L"
        Me.cmdP5L.Size = New System.Drawing.Size(22, 22)
        Me.cmdP5L.TabIndex = 58
        Me.cmdP5L.Text = "L"
        Me.cmdP5L.UseVisualStyleBackColor = False
        '
        'pnlSetP6
        '
        Me.pnlSetP6.AutoSize = True
        Me.pnlSetP6.Controls.Add(Me.cmdP6H)
        Me.pnlSetP6.Controls.Add(Me.cmdP6L)
        Me.pnlSetP6.Location = New System.Drawing.Point(114, 139)
        Me.pnlSetP6.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlSetP6.Name = "pnlSetP6"
        Me.pnlSetP6.Size = New System.Drawing.Size(48, 22)
        Me.pnlSetP6.TabIndex = 64
        '
        'cmdP6H
        '
        Me.cmdP6H.BackColor = System.Drawing.Color.Green
        Me.cmdP6H.Location = New System.Drawing.Point(0, 0)
        Me.cmdP6H.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdP6H.Name = "cmdP6H"
        Me.cmdP6H.Size = New System.Drawing.Size(22, 22)
        Me.cmdP6H.TabIndex = 57
        Me.cmdP6H.Text = "H"
        Me.cmdP6H.UseVisualStyleBackColor = False
        '
        'cmdP6L
        '
        Me.cmdP6L.BackColor = System.Drawing.Color.Red
        Me.cmdP6L.Location = New System.Drawing.Point(26, 0)
        Me.cmdP6L.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cmdP6L.Name = "cmdP6L"
        Me.cmdP6L.Size = New System.Drawing.Size(22, 22)
        Me.cmdP6L.TabIndex = 58
        Me.cmdP6L.Text = "L"
        Me.cmdP6L.UseVisualStyleBackColor = False
        '
        'cmbERP1
        '
        Me.cmbERP1.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbERP1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbERP1.DropDownHeight = 200
        Me.cmbERP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbERP1.FormattingEnabled = True
        Me.cmbERP1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbERP1.IntegralHeight = False
        Me.cmbERP1.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbERP1.Location = New System.Drawing.Point(170, 24)
        Me.cmbERP1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbERP1.MaxDropDownItems = 3
        Me.cmbERP1.Name = "cmbERP1"
        Me.cmbERP1.Size = New System.Drawing.Size(41, 21)
        Me.cmbERP1.TabIndex = 69
        '
        'pnlER
        '
        Me.pnlER.BackgroundImage = My.Resources.Resources.EnterRange
        Me.pnlER.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlER.Location = New System.Drawing.Point(180, 1)
        Me.pnlER.Margin = New System.Windows.Forms.Padding(15, 0, 3, 0)
        Me.pnlER.Name = "pnlER"
        Me.pnlER.Size = New System.Drawing.Size(22, 22)
        Me.pnlER.TabIndex = 70
        '
        'cmbERP2
        '
        Me.cmbERP2.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbERP2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbERP2.DropDownHeight = 200
        Me.cmbERP2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbERP2.FormattingEnabled = True
        Me.cmbERP2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbERP2.IntegralHeight = False
        Me.cmbERP2.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbERP2.Location = New System.Drawing.Point(170, 47)
        Me.cmbERP2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbERP2.MaxDropDownItems = 3
        Me.cmbERP2.Name = "cmbERP2"
        Me.cmbERP2.Size = New System.Drawing.Size(41, 21)
        Me.cmbERP2.TabIndex = 71
        '
        'cmbERP3
        '
        Me.cmbERP3.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbERP3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbERP3.DropDownHeight = 200
        Me.cmbERP3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbERP3.FormattingEnabled = True
        Me.cmbERP3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbERP3.IntegralHeight = False
        Me.cmbERP3.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbERP3.Location = New System.Drawing.Point(170, 70)
        Me.cmbERP3.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbERP3.MaxDropDownItems = 3
        Me.cmbERP3.Name = "cmbERP3"
        Me.cmbERP3.Size = New System.Drawing.Size(41, 21)
        Me.cmbERP3.TabIndex = 72
        '
        'cmbERP4
        '
        Me.cmbERP4.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbERP4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbERP4.DropDownHeight = 200
        Me.cmbERP4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbERP4.FormattingEnabled = True
        Me.cmbERP4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbERP4.IntegralHeight = False
        Me.cmbERP4.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbERP4.Location = New System.Drawing.Point(170, 93)
        Me.cmbERP4.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbERP4.MaxDropDownItems = 3
        Me.cmbERP4.Name = "cmbERP4"
        Me.cmbERP4.Size = New System.Drawing.Size(41, 21)
        Me.cmbERP4.TabIndex = 73
        '
        'cmbERP5
        '
        Me.cmbERP5.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbERP5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbERP5.DropDownHeight = 200
        Me.cmbERP5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbERP5.FormattingEnabled = True
        Me.cmbERP5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbERP5.IntegralHeight = False
        Me.cmbERP5.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbERP5.Location = New System.Drawing.Point(170, 116)
        Me.cmbERP5.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbERP5.MaxDropDownItems = 3
        Me.cmbERP5.Name = "cmbERP5"
        Me.cmbERP5.Size = New System.Drawing.Size(41, 21)
        Me.cmbERP5.TabIndex = 74
        '
        'cmbERP6
        '
        Me.cmbERP6.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbERP6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbERP6.DropDownHeight = 200
        Me.cmbERP6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbERP6.FormattingEnabled = True
        Me.cmbERP6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbERP6.IntegralHeight = False
        Me.cmbERP6.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbERP6.Location = New System.Drawing.Point(170, 139)
        Me.cmbERP6.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbERP6.MaxDropDownItems = 3
        Me.cmbERP6.Name = "cmbERP6"
        Me.cmbERP6.Size = New System.Drawing.Size(41, 21)
        Me.cmbERP6.TabIndex = 75
        '
        'pnlEZ
        '
        Me.pnlEZ.BackgroundImage = My.Resources.Resources.EnterZero
        Me.pnlEZ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlEZ.Location = New System.Drawing.Point(233, 1)
        Me.pnlEZ.Margin = New System.Windows.Forms.Padding(15, 0, 3, 0)
        Me.pnlEZ.Name = "pnlEZ"
        Me.pnlEZ.Size = New System.Drawing.Size(22, 22)
        Me.pnlEZ.TabIndex = 76
        '
        'pnlLZ
        '
        Me.pnlLZ.BackgroundImage = My.Resources.Resources.SkipZero
        Me.pnlLZ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlLZ.Location = New System.Drawing.Point(285, 1)
        Me.pnlLZ.Margin = New System.Windows.Forms.Padding(15, 0, 3, 0)
        Me.pnlLZ.Name = "pnlLZ"
        Me.pnlLZ.Size = New System.Drawing.Size(22, 22)
        Me.pnlLZ.TabIndex = 77
        '
        'pnlLR
        '
        Me.pnlLR.BackgroundImage = My.Resources.Resources.SkipRange
        Me.pnlLR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlLR.Location = New System.Drawing.Point(337, 1)
        Me.pnlLR.Margin = New System.Windows.Forms.Padding(15, 0, 3, 0)
        Me.pnlLR.Name = "pnlLR"
        Me.pnlLR.Size = New System.Drawing.Size(22, 22)
        Me.pnlLR.TabIndex = 78
        '
        'cmbEZP1
        '
        Me.cmbEZP1.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbEZP1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbEZP1.DropDownHeight = 200
        Me.cmbEZP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEZP1.FormattingEnabled = True
        Me.cmbEZP1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbEZP1.IntegralHeight = False
        Me.cmbEZP1.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbEZP1.Location = New System.Drawing.Point(223, 24)
        Me.cmbEZP1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbEZP1.MaxDropDownItems = 3
        Me.cmbEZP1.Name = "cmbEZP1"
        Me.cmbEZP1.Size = New System.Drawing.Size(41, 21)
        Me.cmbEZP1.TabIndex = 79
        '
        'cmbLZP1
        '
        Me.cmbLZP1.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLZP1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLZP1.DropDownHeight = 200
        Me.cmbLZP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLZP1.FormattingEnabled = True
        Me.cmbLZP1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLZP1.IntegralHeight = False
        Me.cmbLZP1.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLZP1.Location = New System.Drawing.Point(275, 24)
        Me.cmbLZP1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLZP1.MaxDropDownItems = 3
        Me.cmbLZP1.Name = "cmbLZP1"
        Me.cmbLZP1.Size = New System.Drawing.Size(41, 21)
        Me.cmbLZP1.TabIndex = 80
        '
        'cmbLRP1
        '
        Me.cmbLRP1.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLRP1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLRP1.DropDownHeight = 200
        Me.cmbLRP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLRP1.FormattingEnabled = True
        Me.cmbLRP1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLRP1.IntegralHeight = False
        Me.cmbLRP1.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLRP1.Location = New System.Drawing.Point(327, 24)
        Me.cmbLRP1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLRP1.MaxDropDownItems = 3
        Me.cmbLRP1.Name = "cmbLRP1"
        Me.cmbLRP1.Size = New System.Drawing.Size(41, 21)
        Me.cmbLRP1.TabIndex = 81
        '
        'cmbEZP2
        '
        Me.cmbEZP2.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbEZP2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbEZP2.DropDownHeight = 200
        Me.cmbEZP2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEZP2.FormattingEnabled = True
        Me.cmbEZP2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbEZP2.IntegralHeight = False
        Me.cmbEZP2.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbEZP2.Location = New System.Drawing.Point(223, 47)
        Me.cmbEZP2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbEZP2.MaxDropDownItems = 3
        Me.cmbEZP2.Name = "cmbEZP2"
        Me.cmbEZP2.Size = New System.Drawing.Size(41, 21)
        Me.cmbEZP2.TabIndex = 82
        '
        'cmbEZP3
        '
        Me.cmbEZP3.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbEZP3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbEZP3.DropDownHeight = 200
        Me.cmbEZP3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEZP3.FormattingEnabled = True
        Me.cmbEZP3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbEZP3.IntegralHeight = False
        Me.cmbEZP3.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbEZP3.Location = New System.Drawing.Point(223, 70)
        Me.cmbEZP3.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbEZP3.MaxDropDownItems = 3
        Me.cmbEZP3.Name = "cmbEZP3"
        Me.cmbEZP3.Size = New System.Drawing.Size(41, 21)
        Me.cmbEZP3.TabIndex = 83
        '
        'cmbEZP4
        '
        Me.cmbEZP4.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbEZP4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbEZP4.DropDownHeight = 200
        Me.cmbEZP4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEZP4.FormattingEnabled = True
        Me.cmbEZP4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbEZP4.IntegralHeight = False
        Me.cmbEZP4.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbEZP4.Location = New System.Drawing.Point(223, 93)
        Me.cmbEZP4.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbEZP4.MaxDropDownItems = 3
        Me.cmbEZP4.Name = "cmbEZP4"
        Me.cmbEZP4.Size = New System.Drawing.Size(41, 21)
        Me.cmbEZP4.TabIndex = 84
        '
        'cmbEZP5
        '
        Me.cmbEZP5.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbEZP5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbEZP5.DropDownHeight = 200
        Me.cmbEZP5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEZP5.FormattingEnabled = True
        Me.cmbEZP5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbEZP5.IntegralHeight = False
        Me.cmbEZP5.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbEZP5.Location = New System.Drawing.Point(223, 116)
        Me.cmbEZP5.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbEZP5.MaxDropDownItems = 3
        Me.cmbEZP5.Name = "cmbEZP5"
        Me.cmbEZP5.Size = New System.Drawing.Size(41, 21)
        Me.cmbEZP5.TabIndex = 85
        '
        'cmbEZP6
        '
        Me.cmbEZP6.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbEZP6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbEZP6.DropDownHeight = 200
        Me.cmbEZP6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEZP6.FormattingEnabled = True
        Me.cmbEZP6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbEZP6.IntegralHeight = False
        Me.cmbEZP6.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbEZP6.Location = New System.Drawing.Point(223, 139)
        Me.cmbEZP6.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbEZP6.MaxDropDownItems = 3
        Me.cmbEZP6.Name = "cmbEZP6"
        Me.cmbEZP6.Size = New System.Drawing.Size(41, 21)
        Me.cmbEZP6.TabIndex = 86
        '
        'cmbLZP2
        '
        Me.cmbLZP2.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLZP2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLZP2.DropDownHeight = 200
        Me.cmbLZP2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLZP2.FormattingEnabled = True
        Me.cmbLZP2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLZP2.IntegralHeight = False
        Me.cmbLZP2.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLZP2.Location = New System.Drawing.Point(275, 47)
        Me.cmbLZP2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLZP2.MaxDropDownItems = 3
        Me.cmbLZP2.Name = "cmbLZP2"
        Me.cmbLZP2.Size = New System.Drawing.Size(41, 21)
        Me.cmbLZP2.TabIndex = 87
        '
        'cmbLZP3
        '
        Me.cmbLZP3.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLZP3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLZP3.DropDownHeight = 200
        Me.cmbLZP3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLZP3.FormattingEnabled = True
        Me.cmbLZP3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLZP3.IntegralHeight = False
        Me.cmbLZP3.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLZP3.Location = New System.Drawing.Point(275, 70)
        Me.cmbLZP3.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLZP3.MaxDropDownItems = 3
        Me.cmbLZP3.Name = "cmbLZP3"
        Me.cmbLZP3.Size = New System.Drawing.Size(41, 21)
        Me.cmbLZP3.TabIndex = 88
        '
        'cmbLZP4
        '
        Me.cmbLZP4.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLZP4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLZP4.DropDownHeight = 200
        Me.cmbLZP4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLZP4.FormattingEnabled = True
        Me.cmbLZP4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLZP4.IntegralHeight = False
        Me.cmbLZP4.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLZP4.Location = New System.Drawing.Point(275, 93)
        Me.cmbLZP4.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLZP4.MaxDropDownItems = 3
        Me.cmbLZP4.Name = "cmbLZP4"
        Me.cmbLZP4.Size = New System.Drawing.Size(41, 21)
        Me.cmbLZP4.TabIndex = 89
        '
        'cmbLZP5
        '
        Me.cmbLZP5.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLZP5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLZP5.DropDownHeight = 200
        Me.cmbLZP5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLZP5.FormattingEnabled = True
        Me.cmbLZP5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLZP5.IntegralHeight = False
        Me.cmbLZP5.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLZP5.Location = New System.Drawing.Point(275, 116)
        Me.cmbLZP5.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLZP5.MaxDropDownItems = 3
        Me.cmbLZP5.Name = "cmbLZP5"
        Me.cmbLZP5.Size = New System.Drawing.Size(41, 21)
        Me.cmbLZP5.TabIndex = 90
        '
        'cmbLZP6
        '
        Me.cmbLZP6.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLZP6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLZP6.DropDownHeight = 200
        Me.cmbLZP6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLZP6.FormattingEnabled = True
        Me.cmbLZP6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLZP6.IntegralHeight = False
        Me.cmbLZP6.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLZP6.Location = New System.Drawing.Point(275, 139)
        Me.cmbLZP6.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLZP6.MaxDropDownItems = 3
        Me.cmbLZP6.Name = "cmbLZP6"
        Me.cmbLZP6.Size = New System.Drawing.Size(41, 21)
        Me.cmbLZP6.TabIndex = 91
        '
        'cmbLRP2
        '
        Me.cmbLRP2.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLRP2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLRP2.DropDownHeight = 200
        Me.cmbLRP2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLRP2.FormattingEnabled = True
        Me.cmbLRP2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLRP2.IntegralHeight = False
        Me.cmbLRP2.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLRP2.Location = New System.Drawing.Point(327, 47)
        Me.cmbLRP2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLRP2.MaxDropDownItems = 3
        Me.cmbLRP2.Name = "cmbLRP2"
        Me.cmbLRP2.Size = New System.Drawing.Size(41, 21)
        Me.cmbLRP2.TabIndex = 92
        '
        'cmbLRP3
        '
        Me.cmbLRP3.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLRP3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLRP3.DropDownHeight = 200
        Me.cmbLRP3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLRP3.FormattingEnabled = True
        Me.cmbLRP3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLRP3.IntegralHeight = False
        Me.cmbLRP3.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLRP3.Location = New System.Drawing.Point(327, 70)
        Me.cmbLRP3.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLRP3.MaxDropDownItems = 3
        Me.cmbLRP3.Name = "cmbLRP3"
        Me.cmbLRP3.Size = New System.Drawing.Size(41, 21)
        Me.cmbLRP3.TabIndex = 93
        '
        'cmbLRP4
        '
        Me.cmbLRP4.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLRP4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLRP4.DropDownHeight = 200
        Me.cmbLRP4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLRP4.FormattingEnabled = True
        Me.cmbLRP4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLRP4.IntegralHeight = False
        Me.cmbLRP4.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLRP4.Location = New System.Drawing.Point(327, 93)
        Me.cmbLRP4.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLRP4.MaxDropDownItems = 3
        Me.cmbLRP4.Name = "cmbLRP4"
        Me.cmbLRP4.Size = New System.Drawing.Size(41, 21)
        Me.cmbLRP4.TabIndex = 94
        '
        'cmbLRP5
        '
        Me.cmbLRP5.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLRP5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLRP5.DropDownHeight = 200
        Me.cmbLRP5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLRP5.FormattingEnabled = True
        Me.cmbLRP5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLRP5.IntegralHeight = False
        Me.cmbLRP5.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLRP5.Location = New System.Drawing.Point(327, 116)
        Me.cmbLRP5.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLRP5.MaxDropDownItems = 3
        Me.cmbLRP5.Name = "cmbLRP5"
        Me.cmbLRP5.Size = New System.Drawing.Size(41, 21)
        Me.cmbLRP5.TabIndex = 95
        '
        'cmbLRP6
        '
        Me.cmbLRP6.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbLRP6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbLRP6.DropDownHeight = 200
        Me.cmbLRP6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLRP6.FormattingEnabled = True
        Me.cmbLRP6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbLRP6.IntegralHeight = False
        Me.cmbLRP6.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmbLRP6.Location = New System.Drawing.Point(327, 139)
        Me.cmbLRP6.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbLRP6.MaxDropDownItems = 3
        Me.cmbLRP6.Name = "cmbLRP6"
        Me.cmbLRP6.Size = New System.Drawing.Size(41, 21)
        Me.cmbLRP6.TabIndex = 96
        '
        'lblRange
        '
        Me.lblRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRange.Location = New System.Drawing.Point(377, 1)
        Me.lblRange.Name = "lblRange"
        Me.lblRange.Size = New System.Drawing.Size(45, 22)
        Me.lblRange.TabIndex = 97
        Me.lblRange.Text = "Range"
        Me.lblRange.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtRangeP1
        '
        Me.txtRangeP1.Location = New System.Drawing.Point(375, 25)
        Me.txtRangeP1.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtRangeP1.Name = "txtRangeP1"
        Me.txtRangeP1.Size = New System.Drawing.Size(47, 20)
        Me.txtRangeP1.TabIndex = 98
        Me.txtRangeP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRangeP2
        '
        Me.txtRangeP2.Location = New System.Drawing.Point(375, 48)
        Me.txtRangeP2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtRangeP2.Name = "txtRangeP2"
        Me.txtRangeP2.Size = New System.Drawing.Size(47, 20)
        Me.txtRangeP2.TabIndex = 99
        Me.txtRangeP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRangeP3
        '
        Me.txtRangeP3.Location = New System.Drawing.Point(375, 71)
        Me.txtRangeP3.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtRangeP3.Name = "txtRangeP3"
        Me.txtRangeP3.Size = New System.Drawing.Size(47, 20)
        Me.txtRangeP3.TabIndex = 100
        Me.txtRangeP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRangeP4
        '
        Me.txtRangeP4.Location = New System.Drawing.Point(375, 94)
        Me.txtRangeP4.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtRangeP4.Name = "txtRangeP4"
        Me.txtRangeP4.Size = New System.Drawing.Size(47, 20)
        Me.txtRangeP4.TabIndex = 101
        Me.txtRangeP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRangeP5
        '
        Me.txtRangeP5.Location = New System.Drawing.Point(375, 117)
        Me.txtRangeP5.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtRangeP5.Name = "txtRangeP5"
        Me.txtRangeP5.Size = New System.Drawing.Size(47, 20)
        Me.txtRangeP5.TabIndex = 102
        Me.txtRangeP5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRangeP6
        '
        Me.txtRangeP6.Location = New System.Drawing.Point(375, 140)
        Me.txtRangeP6.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtRangeP6.Name = "txtRangeP6"
        Me.txtRangeP6.Size = New System.Drawing.Size(47, 20)
        Me.txtRangeP6.TabIndex = 103
        Me.txtRangeP6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTolerance
        '
        Me.lblTolerance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTolerance.Location = New System.Drawing.Point(429, 1)
        Me.lblTolerance.Name = "lblTolerance"
        Me.lblTolerance.Size = New System.Drawing.Size(43, 22)
        Me.lblTolerance.TabIndex = 104
        Me.lblTolerance.Text = "Tol."
        Me.lblTolerance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtZTolP2
        '
        Me.txtZTolP2.Location = New System.Drawing.Point(427, 48)
        Me.txtZTolP2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtZTolP2.Name = "txtZTolP2"
        Me.txtZTolP2.Size = New System.Drawing.Size(47, 20)
        Me.txtZTolP2.TabIndex = 105
        Me.txtZTolP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtZTolP3
        '
        Me.txtZTolP3.Location = New System.Drawing.Point(427, 71)
        Me.txtZTolP3.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtZTolP3.Name = "txtZTolP3"
        Me.txtZTolP3.Size = New System.Drawing.Size(47, 20)
        Me.txtZTolP3.TabIndex = 106
        Me.txtZTolP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtZTolP4
        '
        Me.txtZTolP4.Location = New System.Drawing.Point(427, 94)
        Me.txtZTolP4.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtZTolP4.Name = "txtZTolP4"
        Me.txtZTolP4.Size = New System.Drawing.Size(47, 20)
        Me.txtZTolP4.TabIndex = 107
        Me.txtZTolP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtZTolP5
        '
        Me.txtZTolP5.Location = New System.Drawing.Point(427, 117)
        Me.txtZTolP5.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtZTolP5.Name = "txtZTolP5"
        Me.txtZTolP5.Size = New System.Drawing.Size(47, 20)
        Me.txtZTolP5.TabIndex = 108
        Me.txtZTolP5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtZTolP6
        '
        Me.txtZTolP6.Location = New System.Drawing.Point(427, 140)
        Me.txtZTolP6.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtZTolP6.Name = "txtZTolP6"
        Me.txtZTolP6.Size = New System.Drawing.Size(47, 20)
        Me.txtZTolP6.TabIndex = 109
        Me.txtZTolP6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblValue
        '
        Me.lblValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue.Location = New System.Drawing.Point(481, 1)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(43, 22)
        Me.lblValue.TabIndex = 110
        Me.lblValue.Text = "Value"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtValueP2
        '
        Me.txtValueP2.Location = New System.Drawing.Point(479, 48)
        Me.txtValueP2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtValueP2.Name = "txtValueP2"
        Me.txtValueP2.Size = New System.Drawing.Size(47, 20)
        Me.txtValueP2.TabIndex = 128
        Me.txtValueP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtValueP3
        '
        Me.txtValueP3.Location = New System.Drawing.Point(479, 71)
        Me.txtValueP3.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtValueP3.Name = "txtValueP3"
        Me.txtValueP3.Size = New System.Drawing.Size(47, 20)
        Me.txtValueP3.TabIndex = 129
        Me.txtValueP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtValueP4
        '
        Me.txtValueP4.Location = New System.Drawing.Point(479, 94)
        Me.txtValueP4.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtValueP4.Name = "txtValueP4"
        Me.txtValueP4.Size = New System.Drawing.Size(47, 20)
        Me.txtValueP4.TabIndex = 130
        Me.txtValueP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtValueP5
        '
        Me.txtValueP5.Location = New System.Drawing.Point(479, 117)
        Me.txtValueP5.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtValueP5.Name = "txtValueP5"
        Me.txtValueP5.Size = New System.Drawing.Size(47, 20)
        Me.txtValueP5.TabIndex = 131
        Me.txtValueP5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtValueP6
        '
        Me.txtValueP6.Location = New System.Drawing.Point(479, 140)
        Me.txtValueP6.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.txtValueP6.Name = "txtValueP6"
        Me.txtValueP6.Size = New System.Drawing.Size(47, 20)
        Me.txtValueP6.TabIndex = 132
        Me.txtValueP6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOutput
        '
        Me.lblOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutput.Location = New System.Drawing.Point(533, 1)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(46, 22)
        Me.lblOutput.TabIndex = 133
        Me.lblOutput.Text = "Output"
        Me.lblOutput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbP1
        '
        Me.cmbP1.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbP1.DropDownHeight = 200
        Me.cmbP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbP1.FormattingEnabled = True
        Me.cmbP1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbP1.IntegralHeight = False
        Me.cmbP1.Items.AddRange(New Object() {"P1", "P2", "P3", "P4", "P5", "P6", "X"})
        Me.cmbP1.Location = New System.Drawing.Point(535, 24)
        Me.cmbP1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbP1.MaxDropDownItems = 6
        Me.cmbP1.Name = "cmbP1"
        Me.cmbP1.Size = New System.Drawing.Size(41, 21)
        Me.cmbP1.TabIndex = 134
        '
        'cmbP2
        '
        Me.cmbP2.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbP2.DropDownHeight = 200
        Me.cmbP2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbP2.FormattingEnabled = True
        Me.cmbP2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbP2.IntegralHeight = False
        Me.cmbP2.Items.AddRange(New Object() {"P1", "P2", "P3", "P4", "P5", "P6", "X"})
        Me.cmbP2.Location = New System.Drawing.Point(535, 47)
        Me.cmbP2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbP2.MaxDropDownItems = 6
        Me.cmbP2.Name = "cmbP2"
        Me.cmbP2.Size = New System.Drawing.Size(41, 21)
        Me.cmbP2.TabIndex = 135
        '
        'cmbP3
        '
        Me.cmbP3.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbP3.DropDownHeight = 200
        Me.cmbP3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbP3.FormattingEnabled = True
        Me.cmbP3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbP3.IntegralHeight = False
        Me.cmbP3.Items.AddRange(New Object() {"P1", "P2", "P3", "P4", "P5", "P6", "X"})
        Me.cmbP3.Location = New System.Drawing.Point(535, 70)
        Me.cmbP3.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbP3.MaxDropDownItems = 6
        Me.cmbP3.Name = "cmbP3"
        Me.cmbP3.Size = New System.Drawing.Size(41, 21)
        Me.cmbP3.TabIndex = 136
        '
        'cmbP4
        '
        Me.cmbP4.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbP4.DropDownHeight = 200
        Me.cmbP4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbP4.FormattingEnabled = True
        Me.cmbP4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbP4.IntegralHeight = False
        Me.cmbP4.Items.AddRange(New Object() {"P1", "P2", "P3", "P4", "P5", "P6", "X"})
        Me.cmbP4.Location = New System.Drawing.Point(535, 93)
        Me.cmbP4.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbP4.MaxDropDownItems = 6
        Me.cmbP4.Name = "cmbP4"
        Me.cmbP4.Size = New System.Drawing.Size(41, 21)
        Me.cmbP4.TabIndex = 137
        '
        'cmbP5
        '
        Me.cmbP5.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbP5.DropDownHeight = 200
        Me.cmbP5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbP5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbP5.FormattingEnabled = True
        Me.cmbP5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbP5.IntegralHeight = False
        Me.cmbP5.Items.AddRange(New Object() {"P1", "P2", "P3", "P4", "P5", "P6", "X"})
        Me.cmbP5.Location = New System.Drawing.Point(535, 116)
        Me.cmbP5.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbP5.MaxDropDownItems = 6
        Me.cmbP5.Name = "cmbP5"
        Me.cmbP5.Size = New System.Drawing.Size(41, 21)
        Me.cmbP5.TabIndex = 138
        '
        'cmbP6
        '
        Me.cmbP6.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3"})
        Me.cmbP6.DropDownHeight = 200
        Me.cmbP6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbP6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbP6.FormattingEnabled = True
        Me.cmbP6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbP6.IntegralHeight = False
        Me.cmbP6.Items.AddRange(New Object() {"P1", "P2", "P3", "P4", "P5", "P6", "X"})
        Me.cmbP6.Location = New System.Drawing.Point(535, 139)
        Me.cmbP6.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmbP6.MaxDropDownItems = 6
        Me.cmbP6.Name = "cmbP6"
        Me.cmbP6.Size = New System.Drawing.Size(41, 21)
        Me.cmbP6.TabIndex = 139
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "EdgeDisable.ico")
        Me.ImageList1.Images.SetKeyName(1, "RisingEdge.ico")
        Me.ImageList1.Images.SetKeyName(2, "FallingEdge.ico")
        '
        'lblOP6
        '
        Me.lblOP6.BackColor = System.Drawing.Color.Red
        Me.lblOP6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOP6.Location = New System.Drawing.Point(309, 171)
        Me.lblOP6.Name = "lblOP6"
        Me.lblOP6.Size = New System.Drawing.Size(22, 14)
        Me.lblOP6.TabIndex = 124
        Me.lblOP6.Text = "P6"
        '
        'lblOP5
        '
        Me.lblOP5.BackColor = System.Drawing.Color.Red
        Me.lblOP5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOP5.Location = New System.Drawing.Point(285, 171)
        Me.lblOP5.Name = "lblOP5"
        Me.lblOP5.Size = New System.Drawing.Size(22, 14)
        Me.lblOP5.TabIndex = 123
        Me.lblOP5.Text = "P5"
        '
        'lblOP4
        '
        Me.lblOP4.BackColor = System.Drawing.Color.Red
        Me.lblOP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOP4.Location = New System.Drawing.Point(261, 171)
        Me.lblOP4.Name = "lblOP4"
        Me.lblOP4.Size = New System.Drawing.Size(22, 14)
        Me.lblOP4.TabIndex = 122
        Me.lblOP4.Text = "P4"
        '
        'lblOP3
        '
        Me.lblOP3.BackColor = System.Drawing.Color.Red
        Me.lblOP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOP3.Location = New System.Drawing.Point(237, 171)
        Me.lblOP3.Name = "lblOP3"
        Me.lblOP3.Size = New System.Drawing.Size(22, 14)
        Me.lblOP3.TabIndex = 121
        Me.lblOP3.Text = "P3"
        '
        'lblOP2
        '
        Me.lblOP2.BackColor = System.Drawing.Color.Red
        Me.lblOP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOP2.Location = New System.Drawing.Point(213, 171)
        Me.lblOP2.Name = "lblOP2"
        Me.lblOP2.Size = New System.Drawing.Size(22, 14)
        Me.lblOP2.TabIndex = 120
        Me.lblOP2.Text = "P2"
        '
        'lblOP1
        '
        Me.lblOP1.BackColor = System.Drawing.Color.Red
        Me.lblOP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOP1.Location = New System.Drawing.Point(189, 171)
        Me.lblOP1.Name = "lblOP1"
        Me.lblOP1.Size = New System.Drawing.Size(22, 14)
        Me.lblOP1.TabIndex = 119
        Me.lblOP1.Text = "P1"
        '
        'lblOutputPortState
        '
        Me.lblOutputPortState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputPortState.Location = New System.Drawing.Point(12, 167)
        Me.lblOutputPortState.Name = "lblOutputPortState"
        Me.lblOutputPortState.Size = New System.Drawing.Size(171, 22)
        Me.lblOutputPortState.TabIndex = 125
        Me.lblOutputPortState.Text = "Output Port States:"
        Me.lblOutputPortState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdDummy
        '
        Me.cmdDummy.Location = New System.Drawing.Point(7, 167)
        Me.cmdDummy.Name = "cmdDummy"
        Me.cmdDummy.Size = New System.Drawing.Size(19, 22)
        Me.cmdDummy.TabIndex = 126
        Me.cmdDummy.UseVisualStyleBackColor = True
        Me.cmdDummy.Visible = False
        '
        'frmIOOutputControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(581, 192)
        Me.Controls.Add(Me.cmdDummy)
        Me.Controls.Add(Me.lblOutputPortState)
        Me.Controls.Add(Me.lblOP6)
        Me.Controls.Add(Me.lblOP5)
        Me.Controls.Add(Me.lblOP4)
        Me.Controls.Add(Me.lblOP3)
        Me.Controls.Add(Me.lblOP2)
        Me.Controls.Add(Me.lblOP1)
        Me.Controls.Add(Me.tlpOutputConfig)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmIOOutputControl"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "I/O - Event Controlled Output"
        Me.tlpOutputConfig.ResumeLayout(False)
        Me.tlpOutputConfig.PerformLayout()
        Me.pnlSetP1.ResumeLayout(False)
        Me.pnlSetP2.ResumeLayout(False)
        Me.pnlSetP3.ResumeLayout(False)
        Me.pnlSetP4.ResumeLayout(False)
        Me.pnlSetP5.ResumeLayout(False)
        Me.pnlSetP6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
