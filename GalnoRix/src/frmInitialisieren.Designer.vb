<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInitialisieren
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents imgAnimation As System.Windows.Forms.PictureBox
    Public WithEvents lblInitialisieren As System.Windows.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInitialisieren))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgAnimation = New System.Windows.Forms.PictureBox
        Me.lblInitialisieren = New System.Windows.Forms.Label
        Me.prgInitialisieren = New System.Windows.Forms.ProgressBar
        CType(Me.imgAnimation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgAnimation
        '
        Me.imgAnimation.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.imgAnimation.Image = My.Resources.Resources.SL48Initialisieren2
        Me.imgAnimation.Location = New System.Drawing.Point(20, 8)
        Me.imgAnimation.Name = "imgAnimation"
        Me.imgAnimation.Size = New System.Drawing.Size(48, 48)
        Me.imgAnimation.TabIndex = 0
        Me.imgAnimation.TabStop = False
        '
        'lblInitialisieren
        '
        Me.lblInitialisieren.BackColor = System.Drawing.SystemColors.Control
        Me.lblInitialisieren.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.lblInitialisieren.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitialisieren.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInitialisieren.Location = New System.Drawing.Point(76, 8)
        Me.lblInitialisieren.Name = "lblInitialisieren"
        Me.lblInitialisieren.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInitialisieren.Size = New System.Drawing.Size(189, 41)
        Me.lblInitialisieren.TabIndex = 0
        Me.lblInitialisieren.Text = "System wird initialisiert,          bitte warten..."
        '
        'prgInitialisieren
        '
        Me.prgInitialisieren.Location = New System.Drawing.Point(12, 62)
        Me.prgInitialisieren.Maximum = 6
        Me.prgInitialisieren.Name = "prgInitialisieren"
        Me.prgInitialisieren.Size = New System.Drawing.Size(294, 18)
        Me.prgInitialisieren.Step = 1
        Me.prgInitialisieren.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prgInitialisieren.TabIndex = 1
        '
        'frmInitialisieren
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(318, 88)
        Me.Controls.Add(Me.prgInitialisieren)
        Me.Controls.Add(Me.imgAnimation)
        Me.Controls.Add(Me.lblInitialisieren)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInitialisieren"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "GalnoRix - Initialisieren"
        Me.TransparencyKey = System.Drawing.Color.White
        CType(Me.imgAnimation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents prgInitialisieren As System.Windows.Forms.ProgressBar
End Class
