Partial Class frmCamera
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCamera))
        Me.picVideo = New System.Windows.Forms.PictureBox()
        Me.picMagnify = New System.Windows.Forms.PictureBox()
        Me.pnlArrows = New System.Windows.Forms.Panel()
        Me.lblSteps = New System.Windows.Forms.Label()
        Me.cmdSetPoint = New System.Windows.Forms.Button()
        Me.cmdAngleZero = New System.Windows.Forms.Button()
        Me.cmdCCW = New System.Windows.Forms.Button()
        Me.cmdCW = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.cmdUL = New System.Windows.Forms.Button()
        Me.cmdDL = New System.Windows.Forms.Button()
        Me.cmdLeft = New System.Windows.Forms.Button()
        Me.cmdDR = New System.Windows.Forms.Button()
        Me.cmdRight = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdUR = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.trcVelocity = New System.Windows.Forms.TrackBar()
        Me.trbThickness = New System.Windows.Forms.TrackBar()
        Me.trbSize = New System.Windows.Forms.TrackBar()
        Me.dlgColor = New System.Windows.Forms.ColorDialog()
        Me.lblMagnification = New System.Windows.Forms.Label()
        Me.lblCameraConnected = New System.Windows.Forms.Label()
        Me.lblCamera = New System.Windows.Forms.Label()
        Me.lblResolution = New System.Windows.Forms.Label()
        Me.lblResolutionValue = New System.Windows.Forms.Label()
        Me.txtSetValue = New System.Windows.Forms.TextBox()
        Me.lblScale = New System.Windows.Forms.Label()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.CameraMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuKamera = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStartCamera = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStopCamera = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCameraSource = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCameraResolution = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRotate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFlip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBlackandWhite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChuck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFullScreenCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCHCircle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuThickness = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOffset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChannelAssignment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMessungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDistance = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAngle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCircleCentre = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdgeFinder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMassstabSetzen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbX = New System.Windows.Forms.ComboBox()
        Me.cmbY = New System.Windows.Forms.ComboBox()
        Me.cmbZ = New System.Windows.Forms.ComboBox()
        Me.cmdHide = New System.Windows.Forms.Button()
        Me.lblMs = New System.Windows.Forms.Label()
        Me.chkFollowCursor = New System.Windows.Forms.CheckBox()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.cmdSet = New System.Windows.Forms.Button()
        Me.txtOffsetX = New System.Windows.Forms.TextBox()
        Me.txtOffsetY = New System.Windows.Forms.TextBox()
        Me.cmdZero = New System.Windows.Forms.Button()
        Me.cmdKeyboard = New System.Windows.Forms.Button()
        Me.cmdKeyboard1 = New System.Windows.Forms.Button()
        Me.cmdX = New System.Windows.Forms.Button()
        Me.cmdY = New System.Windows.Forms.Button()
        Me.cmdXY = New System.Windows.Forms.Button()
        Me.cmdCloseEdgeFinder = New System.Windows.Forms.Button()
        CType(Me.picVideo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMagnify, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlArrows.SuspendLayout()
        CType(Me.trcVelocity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CameraMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'picVideo
        '
        Me.picVideo.BackColor = System.Drawing.Color.Black
        Me.picVideo.Location = New System.Drawing.Point(3, 27)
        Me.picVideo.Name = "picVideo"
        Me.picVideo.Size = New System.Drawing.Size(640, 480)
        Me.picVideo.TabIndex = 4
        Me.picVideo.TabStop = False
        '
        'picMagnify
        '
        Me.picMagnify.BackColor = System.Drawing.Color.Black
        Me.picMagnify.Location = New System.Drawing.Point(645, 307)
        Me.picMagnify.Name = "picMagnify"
        Me.picMagnify.Size = New System.Drawing.Size(200, 200)
        Me.picMagnify.TabIndex = 19
        Me.picMagnify.TabStop = False
        '
        'pnlArrows
        '
        Me.pnlArrows.Controls.Add(Me.lblSteps)
        Me.pnlArrows.Controls.Add(Me.cmdSetPoint)
        Me.pnlArrows.Controls.Add(Me.cmdAngleZero)
        Me.pnlArrows.Controls.Add(Me.cmdCCW)
        Me.pnlArrows.Controls.Add(Me.cmdCW)
        Me.pnlArrows.Controls.Add(Me.cmdStop)
        Me.pnlArrows.Controls.Add(Me.cmdUL)
        Me.pnlArrows.Controls.Add(Me.cmdDL)
        Me.pnlArrows.Controls.Add(Me.cmdLeft)
        Me.pnlArrows.Controls.Add(Me.cmdDR)
        Me.pnlArrows.Controls.Add(Me.cmdRight)
        Me.pnlArrows.Controls.Add(Me.cmdUp)
        Me.pnlArrows.Controls.Add(Me.cmdUR)
        Me.pnlArrows.Controls.Add(Me.cmdDown)
        Me.pnlArrows.Controls.Add(Me.trcVelocity)
        Me.pnlArrows.Location = New System.Drawing.Point(668, 80)
        Me.pnlArrows.Name = "pnlArrows"
        Me.pnlArrows.Size = New System.Drawing.Size(162, 180)
        Me.pnlArrows.TabIndex = 24
        '
        'lblSteps
        '
        Me.lblSteps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSteps.Location = New System.Drawing.Point(128, 13)
        Me.lblSteps.Name = "lblSteps"
        Me.lblSteps.Size = New System.Drawing.Size(24, 16)
        Me.lblSteps.TabIndex = 100
        Me.lblSteps.Text = "1"
        Me.lblSteps.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdSetPoint
        '
        Me.cmdSetPoint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdSetPoint.Location = New System.Drawing.Point(14, 146)
        Me.cmdSetPoint.Name = "cmdSetPoint"
        Me.cmdSetPoint.Size = New System.Drawing.Size(102, 26)
        Me.cmdSetPoint.TabIndex = 99
        Me.cmdSetPoint.Text = "Punkt Setzen"
        Me.cmdSetPoint.UseVisualStyleBackColor = True
        '
        'cmdAngleZero
        '
        Me.cmdAngleZero.BackgroundImage = My.Resources.Resources.anglezero
        Me.cmdAngleZero.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdAngleZero.Location = New System.Drawing.Point(44, 117)
        Me.cmdAngleZero.Name = "cmdAngleZero"
        Me.cmdAngleZero.Size = New System.Drawing.Size(42, 26)
        Me.cmdAngleZero.TabIndex = 98
        Me.cmdAngleZero.UseVisualStyleBackColor = True
        '
        'cmdCCW
        '
        Me.cmdCCW.BackgroundImage = My.Resources.Resources.ccw
        Me.cmdCCW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdCCW.Location = New System.Drawing.Point(14, 117)
        Me.cmdCCW.Name = "cmdCCW"
        Me.cmdCCW.Size = New System.Drawing.Size(26, 26)
        Me.cmdCCW.TabIndex = 97
        Me.cmdCCW.UseVisualStyleBackColor = True
        '
        'cmdCW
        '
        Me.cmdCW.BackgroundImage = My.Resources.Resources.cw
        Me.cmdCW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdCW.Location = New System.Drawing.Point(90, 117)
        Me.cmdCW.Name = "cmdCW"
        Me.cmdCW.Size = New System.Drawing.Size(26, 26)
        Me.cmdCW.TabIndex = 96
        Me.cmdCW.UseVisualStyleBackColor = True
        '
        'cmdStop
        '
        Me.cmdStop.BackColor = System.Drawing.Color.Red
        Me.cmdStop.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStop.Location = New System.Drawing.Point(51, 49)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(35, 23)
        Me.cmdStop.TabIndex = 95
        Me.cmdStop.UseVisualStyleBackColor = False
        '
        'cmdUL
        '
        Me.cmdUL.BackColor = System.Drawing.Color.Blue
        Me.cmdUL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUL.Location = New System.Drawing.Point(13, 13)
        Me.cmdUL.Name = "cmdUL"
        Me.cmdUL.Size = New System.Drawing.Size(35, 23)
        Me.cmdUL.TabIndex = 92
        Me.cmdUL.UseVisualStyleBackColor = False
        '
        'cmdDL
        '
        Me.cmdDL.BackColor = System.Drawing.Color.Blue
        Me.cmdDL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDL.Location = New System.Drawing.Point(13, 72)
        Me.cmdDL.Name = "cmdDL"
        Me.cmdDL.Size = New System.Drawing.Size(35, 23)
        Me.cmdDL.TabIndex = 94
        Me.cmdDL.UseVisualStyleBackColor = False
        '
        'cmdLeft
        '
        Me.cmdLeft.BackColor = System.Drawing.Color.Red
        Me.cmdLeft.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLeft.Location = New System.Drawing.Point(14, 42)
        Me.cmdLeft.Name = "cmdLeft"
        Me.cmdLeft.Size = New System.Drawing.Size(35, 23)
        Me.cmdLeft.TabIndex = 87
        Me.cmdLeft.Text = "-X"
        Me.cmdLeft.UseVisualStyleBackColor = False
        '
        'cmdDR
        '
        Me.cmdDR.BackColor = System.Drawing.Color.Blue
        Me.cmdDR.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDR.Location = New System.Drawing.Point(72, 72)
        Me.cmdDR.Name = "cmdDR"
        Me.cmdDR.Size = New System.Drawing.Size(35, 23)
        Me.cmdDR.TabIndex = 93
        Me.cmdDR.UseVisualStyleBackColor = False
        '
        'cmdRight
        '
        Me.cmdRight.BackColor = System.Drawing.Color.Lime
        Me.cmdRight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRight.Location = New System.Drawing.Point(82, 42)
        Me.cmdRight.Name = "cmdRight"
        Me.cmdRight.Size = New System.Drawing.Size(35, 23)
        Me.cmdRight.TabIndex = 88
        Me.cmdRight.Text = "X"
        Me.cmdRight.UseVisualStyleBackColor = False
        '
        'cmdUp
        '
        Me.cmdUp.BackColor = System.Drawing.Color.Lime
        Me.cmdUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUp.Location = New System.Drawing.Point(44, 13)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(35, 23)
        Me.cmdUp.TabIndex = 89
        Me.cmdUp.Text = "Y"
        Me.cmdUp.UseVisualStyleBackColor = False
        '
        'cmdUR
        '
        Me.cmdUR.BackColor = System.Drawing.Color.Blue
        Me.cmdUR.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUR.Location = New System.Drawing.Point(73, 13)
        Me.cmdUR.Name = "cmdUR"
        Me.cmdUR.Size = New System.Drawing.Size(35, 23)
        Me.cmdUR.TabIndex = 91
        Me.cmdUR.UseVisualStyleBackColor = False
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.Color.Red
        Me.cmdDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.Location = New System.Drawing.Point(43, 81)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(35, 23)
        Me.cmdDown.TabIndex = 90
        Me.cmdDown.Text = "-Y"
        Me.cmdDown.UseVisualStyleBackColor = False
        '
        'trcVelocity
        '
        Me.trcVelocity.AutoSize = False
        Me.trcVelocity.Location = New System.Drawing.Point(123, 32)
        Me.trcVelocity.Maximum = 30
        Me.trcVelocity.Minimum = 1
        Me.trcVelocity.Name = "trcVelocity"
        Me.trcVelocity.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trcVelocity.Size = New System.Drawing.Size(30, 140)
        Me.trcVelocity.TabIndex = 25
        Me.trcVelocity.Value = 1
        '
        'trbThickness
        '
        Me.trbThickness.AutoSize = False
        Me.trbThickness.BackColor = System.Drawing.Color.White
        Me.trbThickness.Location = New System.Drawing.Point(3, 27)
        Me.trbThickness.Minimum = 1
        Me.trbThickness.Name = "trbThickness"
        Me.trbThickness.Size = New System.Drawing.Size(134, 21)
        Me.trbThickness.TabIndex = 28
        Me.trbThickness.Tag = "THICKNESS"
        Me.trbThickness.Value = 5
        Me.trbThickness.Visible = False
        '
        'trbSize
        '
        Me.trbSize.AutoSize = False
        Me.trbSize.LargeChange = 1
        Me.trbSize.Location = New System.Drawing.Point(645, 287)
        Me.trbSize.Maximum = 150
        Me.trbSize.Minimum = 5
        Me.trbSize.Name = "trbSize"
        Me.trbSize.Size = New System.Drawing.Size(156, 17)
        Me.trbSize.TabIndex = 27
        Me.trbSize.Tag = "SIZE"
        Me.trbSize.Value = 50
        '
        'lblMagnification
        '
        Me.lblMagnification.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMagnification.Location = New System.Drawing.Point(797, 290)
        Me.lblMagnification.Name = "lblMagnification"
        Me.lblMagnification.Size = New System.Drawing.Size(52, 14)
        Me.lblMagnification.TabIndex = 41
        Me.lblMagnification.Text = "X "
        '
        'lblCameraConnected
        '
        Me.lblCameraConnected.Location = New System.Drawing.Point(764, 26)
        Me.lblCameraConnected.Name = "lblCameraConnected"
        Me.lblCameraConnected.Size = New System.Drawing.Size(32, 28)
        Me.lblCameraConnected.TabIndex = 65
        Me.lblCameraConnected.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCamera
        '
        Me.lblCamera.Location = New System.Drawing.Point(682, 34)
        Me.lblCamera.Name = "lblCamera"
        Me.lblCamera.Size = New System.Drawing.Size(46, 18)
        Me.lblCamera.TabIndex = 66
        Me.lblCamera.Text = "Kamera:"
        '
        'lblResolution
        '
        Me.lblResolution.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblResolution.Location = New System.Drawing.Point(682, 52)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(65, 14)
        Me.lblResolution.TabIndex = 67
        Me.lblResolution.Text = "Auflösung:"
        '
        'lblResolutionValue
        '
        Me.lblResolutionValue.Location = New System.Drawing.Point(749, 52)
        Me.lblResolutionValue.Name = "lblResolutionValue"
        Me.lblResolutionValue.Size = New System.Drawing.Size(65, 14)
        Me.lblResolutionValue.TabIndex = 68
        '
        'txtSetValue
        '
        Me.txtSetValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSetValue.Location = New System.Drawing.Point(291, 79)
        Me.txtSetValue.Name = "txtSetValue"
        Me.txtSetValue.Size = New System.Drawing.Size(66, 20)
        Me.txtSetValue.TabIndex = 97
        Me.txtSetValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSetValue.Visible = False
        '
        'lblScale
        '
        Me.lblScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScale.Location = New System.Drawing.Point(755, 70)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(52, 14)
        Me.lblScale.TabIndex = 98
        Me.lblScale.Text = "24.23"
        Me.lblScale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Enabled = True
        '
        'CameraMenu
        '
        Me.CameraMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CameraMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKamera, Me.mnuSettings, Me.mnuMessungen})
        Me.CameraMenu.Location = New System.Drawing.Point(0, 0)
        Me.CameraMenu.Name = "CameraMenu"
        Me.CameraMenu.Size = New System.Drawing.Size(848, 24)
        Me.CameraMenu.TabIndex = 99
        Me.CameraMenu.Text = "Camera"
        '
        'mnuKamera
        '
        Me.mnuKamera.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStartCamera, Me.mnuStopCamera, Me.mnuCameraSource, Me.mnuCameraResolution, Me.mnuRotate, Me.mnuFlip, Me.mnuBlackandWhite, Me.mnuSaveImage, Me.mnuClose})
        Me.mnuKamera.Name = "mnuKamera"
        Me.mnuKamera.Size = New System.Drawing.Size(55, 20)
        Me.mnuKamera.Text = "Kamera"
        '
        'mnuStartCamera
        '
        Me.mnuStartCamera.Name = "mnuStartCamera"
        Me.mnuStartCamera.Size = New System.Drawing.Size(152, 22)
        Me.mnuStartCamera.Text = "Start Kamera"
        '
        'mnuStopCamera
        '
        Me.mnuStopCamera.Name = "mnuStopCamera"
        Me.mnuStopCamera.Size = New System.Drawing.Size(152, 22)
        Me.mnuStopCamera.Text = "Stop Kamera"
        '
        'mnuCameraSource
        '
        Me.mnuCameraSource.Name = "mnuCameraSource"
        Me.mnuCameraSource.Size = New System.Drawing.Size(152, 22)
        Me.mnuCameraSource.Text = "Kamera Wählen"
        '
        'mnuCameraResolution
        '
        Me.mnuCameraResolution.Name = "mnuCameraResolution"
        Me.mnuCameraResolution.Size = New System.Drawing.Size(152, 22)
        Me.mnuCameraResolution.Text = "Auflösung"
        '
        'mnuRotate
        '
        Me.mnuRotate.Name = "mnuRotate"
        Me.mnuRotate.Size = New System.Drawing.Size(152, 22)
        Me.mnuRotate.Text = "Drehen 180°"
        '
        'mnuFlip
        '
        Me.mnuFlip.Name = "mnuFlip"
        Me.mnuFlip.Size = New System.Drawing.Size(152, 22)
        Me.mnuFlip.Text = "Spiegeln"
        '
        'mnuBlackandWhite
        '
        Me.mnuBlackandWhite.Name = "mnuBlackandWhite"
        Me.mnuBlackandWhite.Size = New System.Drawing.Size(152, 22)
        Me.mnuBlackandWhite.Text = "Schwarz / Weiss"
        '
        'mnuSaveImage
        '
        Me.mnuSaveImage.Name = "mnuSaveImage"
        Me.mnuSaveImage.Size = New System.Drawing.Size(152, 22)
        Me.mnuSaveImage.Text = "Bild Speichern"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(152, 22)
        Me.mnuClose.Text = "Schliessen"
        '
        'mnuSettings
        '
        Me.mnuSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChuck, Me.mnuFullScreenCH, Me.mnuCHCircle, Me.mnuColor, Me.mnuThickness, Me.mnuOffset, Me.mnuChannelAssignment})
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(82, 20)
        Me.mnuSettings.Text = "Einstellungen"
        '
        'mnuChuck
        '
        Me.mnuChuck.Name = "mnuChuck"
        Me.mnuChuck.Size = New System.Drawing.Size(186, 22)
        Me.mnuChuck.Text = "Dreibackenfutter"
        '
        'mnuFullScreenCH
        '
        Me.mnuFullScreenCH.Name = "mnuFullScreenCH"
        Me.mnuFullScreenCH.Size = New System.Drawing.Size(186, 22)
        Me.mnuFullScreenCH.Text = "Vollbild Fadenkreuz"
        '
        'mnuCHCircle
        '
        Me.mnuCHCircle.Name = "mnuCHCircle"
        Me.mnuCHCircle.Size = New System.Drawing.Size(186, 22)
        Me.mnuCHCircle.Text = "Fadenkreuz Kreisförmig"
        '
        'mnuColor
        '
        Me.mnuColor.Name = "mnuColor"
        Me.mnuColor.Size = New System.Drawing.Size(186, 22)
        Me.mnuColor.Text = "Farbe"
        '
        'mnuThickness
        '
        Me.mnuThickness.Name = "mnuThickness"
        Me.mnuThickness.Size = New System.Drawing.Size(186, 22)
        Me.mnuThickness.Text = "Stärke Fadenkreuz"
        '
        'mnuOffset
        '
        Me.mnuOffset.Name = "mnuOffset"
        Me.mnuOffset.Size = New System.Drawing.Size(186, 22)
        Me.mnuOffset.Text = "Kameraversatz"
        '
        'mnuChannelAssignment
        '
        Me.mnuChannelAssignment.Name = "mnuChannelAssignment"
        Me.mnuChannelAssignment.Size = New System.Drawing.Size(186, 22)
        Me.mnuChannelAssignment.Text = "Kanalzuordnung"
        '
        'mnuMessungen
        '
        Me.mnuMessungen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDistance, Me.mnuAngle, Me.mnuCircleCentre, Me.mnuEdgeFinder, Me.ToolStripSeparator1, Me.mnuMassstabSetzen})
        Me.mnuMessungen.Name = "mnuMessungen"
        Me.mnuMessungen.Size = New System.Drawing.Size(55, 20)
        Me.mnuMessungen.Text = "Messen"
        '
        'mnuDistance
        '
        Me.mnuDistance.Name = "mnuDistance"
        Me.mnuDistance.Size = New System.Drawing.Size(151, 22)
        Me.mnuDistance.Text = "Länge"
        '
        'mnuAngle
        '
        Me.mnuAngle.Name = "mnuAngle"
        Me.mnuAngle.Size = New System.Drawing.Size(151, 22)
        Me.mnuAngle.Text = "Winkel"
        '
        'mnuCircleCentre
        '
        Me.mnuCircleCentre.Name = "mnuCircleCentre"
        Me.mnuCircleCentre.Size = New System.Drawing.Size(151, 22)
        Me.mnuCircleCentre.Text = "Kreismittelpunkt"
        '
        'mnuEdgeFinder
        '
        Me.mnuEdgeFinder.Name = "mnuEdgeFinder"
        Me.mnuEdgeFinder.Size = New System.Drawing.Size(151, 22)
        Me.mnuEdgeFinder.Text = "Kantentaster"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(148, 6)
        '
        'mnuMassstabSetzen
        '
        Me.mnuMassstabSetzen.Name = "mnuMassstabSetzen"
        Me.mnuMassstabSetzen.Size = New System.Drawing.Size(151, 22)
        Me.mnuMassstabSetzen.Text = "Maßstab Setzen"
        '
        'cmbX
        '
        Me.cmbX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbX.FormattingEnabled = True
        Me.cmbX.Location = New System.Drawing.Point(134, 402)
        Me.cmbX.Name = "cmbX"
        Me.cmbX.Size = New System.Drawing.Size(84, 21)
        Me.cmbX.TabIndex = 100
        Me.cmbX.Visible = False
        '
        'cmbY
        '
        Me.cmbY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbY.FormattingEnabled = True
        Me.cmbY.Location = New System.Drawing.Point(134, 428)
        Me.cmbY.Name = "cmbY"
        Me.cmbY.Size = New System.Drawing.Size(84, 21)
        Me.cmbY.TabIndex = 101
        Me.cmbY.Visible = False
        '
        'cmbZ
        '
        Me.cmbZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbZ.FormattingEnabled = True
        Me.cmbZ.Location = New System.Drawing.Point(134, 454)
        Me.cmbZ.Name = "cmbZ"
        Me.cmbZ.Size = New System.Drawing.Size(84, 21)
        Me.cmbZ.TabIndex = 102
        Me.cmbZ.Visible = False
        '
        'cmdHide
        '
        Me.cmdHide.Location = New System.Drawing.Point(134, 480)
        Me.cmdHide.Name = "cmdHide"
        Me.cmdHide.Size = New System.Drawing.Size(84, 21)
        Me.cmdHide.TabIndex = 103
        Me.cmdHide.Text = "Schliessen"
        Me.cmdHide.UseVisualStyleBackColor = True
        Me.cmdHide.Visible = False
        '
        'lblMs
        '
        Me.lblMs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMs.Location = New System.Drawing.Point(682, 70)
        Me.lblMs.Name = "lblMs"
        Me.lblMs.Size = New System.Drawing.Size(65, 14)
        Me.lblMs.TabIndex = 104
        Me.lblMs.Text = "Maßstab:"
        '
        'chkFollowCursor
        '
        Me.chkFollowCursor.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFollowCursor.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkFollowCursor.Location = New System.Drawing.Point(730, 255)
        Me.chkFollowCursor.Name = "chkFollowCursor"
        Me.chkFollowCursor.Size = New System.Drawing.Size(110, 26)
        Me.chkFollowCursor.TabIndex = 105
        Me.chkFollowCursor.Text = "Cursor Folgen"
        Me.chkFollowCursor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkFollowCursor.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdClear.Location = New System.Drawing.Point(649, 255)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(79, 26)
        Me.cmdClear.TabIndex = 101
        Me.cmdClear.Text = "Löschen"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdSet
        '
        Me.cmdSet.Location = New System.Drawing.Point(134, 455)
        Me.cmdSet.Name = "cmdSet"
        Me.cmdSet.Size = New System.Drawing.Size(84, 21)
        Me.cmdSet.TabIndex = 106
        Me.cmdSet.Text = "Setzen"
        Me.cmdSet.UseVisualStyleBackColor = True
        Me.cmdSet.Visible = False
        '
        'txtOffsetX
        '
        Me.txtOffsetX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOffsetX.Location = New System.Drawing.Point(134, 402)
        Me.txtOffsetX.Name = "txtOffsetX"
        Me.txtOffsetX.Size = New System.Drawing.Size(84, 20)
        Me.txtOffsetX.TabIndex = 107
        Me.txtOffsetX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtOffsetX.Visible = False
        '
        'txtOffsetY
        '
        Me.txtOffsetY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOffsetY.Location = New System.Drawing.Point(134, 428)
        Me.txtOffsetY.Name = "txtOffsetY"
        Me.txtOffsetY.Size = New System.Drawing.Size(84, 20)
        Me.txtOffsetY.TabIndex = 108
        Me.txtOffsetY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtOffsetY.Visible = False
        '
        'cmdZero
        '
        Me.cmdZero.Location = New System.Drawing.Point(224, 402)
        Me.cmdZero.Name = "cmdZero"
        Me.cmdZero.Size = New System.Drawing.Size(84, 46)
        Me.cmdZero.TabIndex = 109
        Me.cmdZero.Text = "Kamera DRO Nullen"
        Me.cmdZero.UseVisualStyleBackColor = True
        Me.cmdZero.Visible = False
        '
        'cmdKeyboard
        '
        Me.cmdKeyboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyboard.Image = My.Resources.Resources.Keyboard13
        Me.cmdKeyboard.Location = New System.Drawing.Point(363, 78)
        Me.cmdKeyboard.Name = "cmdKeyboard"
        Me.cmdKeyboard.Size = New System.Drawing.Size(21, 24)
        Me.cmdKeyboard.TabIndex = 110
        Me.cmdKeyboard.UseVisualStyleBackColor = True
        Me.cmdKeyboard.Visible = False
        '
        'cmdKeyboard1
        '
        Me.cmdKeyboard1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyboard1.Image = My.Resources.Resources.Keyboard13
        Me.cmdKeyboard1.Location = New System.Drawing.Point(314, 402)
        Me.cmdKeyboard1.Name = "cmdKeyboard1"
        Me.cmdKeyboard1.Size = New System.Drawing.Size(21, 46)
        Me.cmdKeyboard1.TabIndex = 111
        Me.cmdKeyboard1.UseVisualStyleBackColor = True
        Me.cmdKeyboard1.Visible = False
        '
        'cmdX
        '
        Me.cmdX.Location = New System.Drawing.Point(134, 402)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(70, 21)
        Me.cmdX.TabIndex = 112
        Me.cmdX.Text = "X Setzen"
        Me.cmdX.UseVisualStyleBackColor = True
        Me.cmdX.Visible = False
        '
        'cmdY
        '
        Me.cmdY.Location = New System.Drawing.Point(134, 428)
        Me.cmdY.Name = "cmdY"
        Me.cmdY.Size = New System.Drawing.Size(70, 21)
        Me.cmdY.TabIndex = 113
        Me.cmdY.Text = "Y Setzen"
        Me.cmdY.UseVisualStyleBackColor = True
        Me.cmdY.Visible = False
        '
        'cmdXY
        '
        Me.cmdXY.Location = New System.Drawing.Point(134, 454)
        Me.cmdXY.Name = "cmdXY"
        Me.cmdXY.Size = New System.Drawing.Size(70, 21)
        Me.cmdXY.TabIndex = 114
        Me.cmdXY.Text = "X,Y Setzen"
        Me.cmdXY.UseVisualStyleBackColor = True
        Me.cmdXY.Visible = False
        '
        'cmdCloseEdgeFinder
        '
        Me.cmdCloseEdgeFinder.Location = New System.Drawing.Point(134, 480)
        Me.cmdCloseEdgeFinder.Name = "cmdCloseEdgeFinder"
        Me.cmdCloseEdgeFinder.Size = New System.Drawing.Size(70, 21)
        Me.cmdCloseEdgeFinder.TabIndex = 115
        Me.cmdCloseEdgeFinder.Text = "Schliessen"
        Me.cmdCloseEdgeFinder.UseVisualStyleBackColor = True
        Me.cmdCloseEdgeFinder.Visible = False
        '
        'frmCamera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(848, 509)
        Me.Controls.Add(Me.cmdCloseEdgeFinder)
        Me.Controls.Add(Me.cmdXY)
        Me.Controls.Add(Me.cmdY)
        Me.Controls.Add(Me.cmdX)
        Me.Controls.Add(Me.cmdKeyboard1)
        Me.Controls.Add(Me.cmdKeyboard)
        Me.Controls.Add(Me.cmdZero)
        Me.Controls.Add(Me.txtOffsetY)
        Me.Controls.Add(Me.txtOffsetX)
        Me.Controls.Add(Me.cmdSet)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.chkFollowCursor)
        Me.Controls.Add(Me.lblMs)
        Me.Controls.Add(Me.cmdHide)
        Me.Controls.Add(Me.cmbZ)
        Me.Controls.Add(Me.cmbY)
        Me.Controls.Add(Me.cmbX)
        Me.Controls.Add(Me.lblScale)
        Me.Controls.Add(Me.txtSetValue)
        Me.Controls.Add(Me.lblResolutionValue)
        Me.Controls.Add(Me.lblResolution)
        Me.Controls.Add(Me.lblCamera)
        Me.Controls.Add(Me.lblCameraConnected)
        Me.Controls.Add(Me.lblMagnification)
        Me.Controls.Add(Me.trbThickness)
        Me.Controls.Add(Me.trbSize)
        Me.Controls.Add(Me.pnlArrows)
        Me.Controls.Add(Me.picMagnify)
        Me.Controls.Add(Me.picVideo)
        Me.Controls.Add(Me.CameraMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.CameraMenu
        Me.MaximizeBox = False
        Me.Name = "frmCamera"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Kamera"
        Me.TopMost = True
        CType(Me.picVideo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMagnify, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlArrows.ResumeLayout(False)
        CType(Me.trcVelocity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CameraMenu.ResumeLayout(False)
        Me.CameraMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
