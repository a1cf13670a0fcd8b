Partial Class frmCamera
    Inherits System.Windows.Forms.Form

    Friend WithEvents picVideo As System.Windows.Forms.PictureBox
    Friend WithEvents picMagnify As System.Windows.Forms.PictureBox
    Friend WithEvents pnlArrows As System.Windows.Forms.Panel
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents cmdUL As System.Windows.Forms.Button
    Friend WithEvents cmdDL As System.Windows.Forms.Button
    Friend WithEvents cmdLeft As System.Windows.Forms.Button
    Friend WithEvents cmdDR As System.Windows.Forms.Button
    Friend WithEvents cmdRight As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdUR As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents trcVelocity As System.Windows.Forms.TrackBar
    Friend WithEvents trbThickness As System.Windows.Forms.TrackBar
    Friend WithEvents trbSize As System.Windows.Forms.TrackBar
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents lblMagnification As System.Windows.Forms.Label
    Friend WithEvents lblCameraConnected As System.Windows.Forms.Label
    Friend WithEvents lblCamera As System.Windows.Forms.Label

    Private ptsArrowRight As Point() = {New Point(2, 12), New Point(12, 12), New Point(12, 2), New Point(32, 22), New Point(12, 42), New Point(12, 32), New Point(2, 32)}
    Private ptsArrowLeft As Point() = {New Point(32, 12), New Point(22, 12), New Point(22, 2), New Point(2, 22), New Point(22, 42), New Point(22, 32), New Point(32, 32)}
    Private ptsArrowUp As Point() = {New Point(11, 31), New Point(11, 21), New Point(1, 21), New Point(21, 1), New Point(41, 21), New Point(31, 21), New Point(31, 31)}
    Private ptsArrowDown As Point() = {New Point(12, 2), New Point(12, 12), New Point(2, 12), New Point(22, 32), New Point(42, 12), New Point(32, 12), New Point(32, 2)}
    Private ptsArrowUR As Point() = {New Point(2, 2), New Point(42, 2), New Point(42, 42)}
    Private ptsArrowUL As Point() = {New Point(2, 2), New Point(42, 2), New Point(2, 42)}
    Private ptsArrowDR As Point() = {New Point(42, 2), New Point(42, 42), New Point(2, 42)}
    Private ptsArrowDL As Point() = {New Point(2, 2), New Point(42, 42), New Point(2, 42)}
    Private ptsSquare As Point() = {New Point(2, 2), New Point(27, 2), New Point(27, 27), New Point(2, 27)}
    Private clrRed As Color = Color.FromArgb(255, 220, 0, 0)
    Private clrRedME As Color = Color.FromArgb(255, 255, 115, 115)
    Private clrRedMD As Color = Color.FromArgb(255, 200, 0, 0)
    Private clrRedML As Color = Color.FromArgb(255, 220, 0, 0)
    Private clrGreen As Color = Color.FromArgb(255, 0, 220, 0)
    Private clrGreenME As Color = Color.FromArgb(255, 0, 255, 0)
    Private clrGreenMD As Color = Color.FromArgb(255, 0, 200, 0)
    Private clrGreenML As Color = Color.FromArgb(255, 0, 220, 0)
    Private clrBlue As Color = Color.FromArgb(255, 0, 0, 210)
    Private clrBlueME As Color = Color.FromArgb(255, 100, 100, 255)
    Private clrBlueMD As Color = Color.FromArgb(255, 0, 0, 170)
    Private clrBlueML As Color = Color.FromArgb(255, 0, 0, 210)
    Private CameraOnBMP As Bitmap = My.Resources.OK16x16x256
    Private CameraOffBMP As Bitmap = My.Resources.Cancel16x16x256
    Private w32 As CameraWin32Api = New CameraWin32Api()
    Private BMP As Bitmap = Nothing
    Private CompressedBMP As Bitmap = Nothing
    Private rgbArray(1) As Byte
    Private PointSL1(2) As Double
    Private PointSL2(2) As Double
    Private PointDL1(2) As Double
    Private PointDL2(2) As Double
    Private PointAL1(2) As Double
    Private PointAL2(2) As Double
    Private PointAL3(2) As Double
    Private PointAL4(2) As Double
    Private PointC1(2) As Double
    Private PointC2(2) As Double
    Private PointC3(2) As Double
    Private PointCenter(2) As Double
    Private IsInitializing As Boolean

    Public Sub New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Friend WithEvents lblResolution As System.Windows.Forms.Label

    Friend WithEvents lblResolutionValue As System.Windows.Forms.Label

    Friend WithEvents cmdCW As System.Windows.Forms.Button

    Friend WithEvents cmdCCW As System.Windows.Forms.Button

    Friend WithEvents cmdAngleZero As System.Windows.Forms.Button
    Friend WithEvents txtSetValue As System.Windows.Forms.TextBox
    Friend WithEvents cmdSetPoint As System.Windows.Forms.Button
    Friend WithEvents lblSteps As System.Windows.Forms.Label
    Friend WithEvents lblScale As System.Windows.Forms.Label
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents CameraMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuKamera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStartCamera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStopCamera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCameraSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCameraResolution As System.Windows.Forms.ToolStripMenuItem
End Class
