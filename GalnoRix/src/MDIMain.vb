Option Strict On
Imports System.IO.Ports
Imports Microsoft.Office.Interop
Imports SpeechLib
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' An IContainer groups the components added to it, so disposing the container disposes each of
    ''' them.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A single ToolTip can carry text for many controls, because SetToolTip stores one string for
    ''' each control it is given. Being public, code outside this form can set or change those
    ''' texts.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Every menu item is declared WithEvents, so renaming a field breaks the Handles clauses that
    ''' name it. The matching designer code must be renamed with it.
    ''' </summary>
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSpeichern As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator only draws a dividing line and is not clicked like a menu item. It
    ''' still needs a field of its own when designer code refers to it by name.
    ''' </summary>
    Friend WithEvents mnuTrennlinie As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSchliessen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrennlinieEG As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuInputKonfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInput As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' There is one item per channel, numbered 1 to 6. Each per-channel set below follows the same
    ''' numbering and should stay six long.
    ''' </summary>
    Friend WithEvents mnuKeyKanal1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKeyKanal2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKeyKanal3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKeyKanal4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKeyKanal5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKeyKanal6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrennlinieKB As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuKeyboardKonfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKeyboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrennlinieExcel As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutput As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is a second per-channel set. Item N here and mnuKeyKanalN should stand for the same
    ''' channel, so any code that maps a channel number to an item stays consistent.
    ''' </summary>
    Friend WithEvents mnuKanal1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKanal2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKanal3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKanal4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKanal5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKanal6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrennlinieDK As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDisplayKonfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAnzeige As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHilfe As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A MenuStrip only shows the ToolStripMenuItem objects that are added to its Items collection
    ''' or to a parent item's DropDownItems. Declaring a field alone puts nothing on screen.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents CloseTSMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackground As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrennlinieHelp1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMeasurAngle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMeasurLength As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShortCuts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrennlinieEmulator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEnableShortCuts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWiFiSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWifiDisableUSB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrennliniePG As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPantograph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWifiTCPClient As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This label and tsslblWifiStatus are separate ToolStripStatusLabel objects. Setting the Text
    ''' of one leaves the other unchanged.
    ''' </summary>
    Friend WithEvents tsslblWifi As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslblWifiStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEmulator As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These three speech labels are separate status-strip items. Each one's Text has to be set on
    ''' its own.
    ''' </summary>
    Friend WithEvents tsslblSpeechRecognition As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslblSpeechRecognitionStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslblSpeechRecognitionLanguage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSpeechRecognition As System.Windows.Forms.ToolStripMenuItem

#Region "Constructor and Destructor"
    ''' <summary>
    ''' This starts as False, the Boolean default. Nothing shown here sets it, so any code that
    ''' reads it sees False until some other code assigns it.
    ''' </summary>
    Private IsInitializing As Boolean
    ''' <summary>
    ''' This is public, so code outside the form can start or cancel this worker directly.
    ''' </summary>
    Public USBThread As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' As with USBThread, outside code can reach this public worker. A BackgroundWorker runs DoWork
    ''' on a thread-pool thread, so DoWork code must not touch this form's controls directly.
    ''' ProgressChanged and RunWorkerCompleted come back on the UI thread when RunWorkerAsync is
    ''' called from it. Calling RunWorkerAsync again while IsBusy is True throws
    ''' InvalidOperationException, so callers should check IsBusy first.
    ''' </summary>
    Public SampleThread As System.ComponentModel.BackgroundWorker

#End Region


#Region "Variables"
    ''' <summary>
    ''' This starts as False, the Boolean default, until code sets it.
    ''' </summary>
    Public LControlKeyPressed As Boolean
    ''' <summary>
    ''' Like every field here, this starts False until code sets it.
    ''' </summary>
    Public MDIMainActivated As Boolean
#End Region

End Class
