' Declares a Windows Forms form that shows USB and firmware details and a group of controls for
' each of channels 2 to 6, and defines how it is built and disposed. The constructor lets the
' designer code create the controls, then runs Form_Initialisieren, and clears IsInitializing only
' after both have returned, so the flag reads True throughout setup. Dispose releases the designer
' component list when called with Disposing True, and hands on to the base form in every case. The
' controls are declared WithEvents so handler methods can attach to them with Handles clauses.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Friend Class frmSystemstatus
	Inherits System.Windows.Forms.Form
	'Lokale Variablen
    Dim Formshown As Boolean = False
    Dim Messageshown As Boolean = False
    ''' <summary>
    ''' Starts True at field initialisation, before the constructor body runs, and stays True until
    ''' both setup calls in the constructor have finished.
    ''' </summary>
    Dim IsInitializing As Boolean = True
#Region "Vom Windows Form-Designer generierter Code "
	''' <summary>
	''' DebuggerNonUserCode makes the debugger treat this constructor as non-user code under Just My
	''' Code.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()
        ' Must follow InitializeComponent, because that call creates the controls declared below;
        ' before it, those fields are still Nothing.
        Form_Initialisieren()
        IsInitializing = False
	End Sub
	'Das Formular überschreibt den Löschvorgang der Basisklasse und bereinigt die Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when the call comes from the finalizer, so the component list is
        ' released only on the explicit path.
        If Disposing Then
            If Not d Then
                d = True
            End If
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call comes after the component list is released and runs whatever the value of
        ' Disposing.
        MyBase.Dispose(Disposing)
    End Sub
    'Wird vom Windows Form-Designer benötigt.
    Public WithEvents cmdKanal3capt As System.Windows.Forms.Button
    Public WithEvents cmdKanal3zero As System.Windows.Forms.Button
    Public WithEvents cmdInitialize As System.Windows.Forms.Button
    Public WithEvents lblFirmwareVersion As System.Windows.Forms.Label
    Public WithEvents lblUsbstatus As System.Windows.Forms.Label
    Public WithEvents lblUSB As System.Windows.Forms.Label
	Public WithEvents Frameusb As System.Windows.Forms.GroupBox
	Public WithEvents ckbKanal6us As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal6tz As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal6units As System.Windows.Forms.CheckBox
	Public WithEvents optKanal6mm As System.Windows.Forms.RadioButton
	Public WithEvents optKanal6inch As System.Windows.Forms.RadioButton
	Public WithEvents Text6 As System.Windows.Forms.TextBox
	Public WithEvents lblKanal6 As System.Windows.Forms.Label
	Public WithEvents lblTypkanal6 As System.Windows.Forms.Label
	Public WithEvents FrameKanal6 As System.Windows.Forms.GroupBox
	Public WithEvents cmdKanal5capt As System.Windows.Forms.Button
	Public WithEvents ckbKanal5us As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal5tz As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal5units As System.Windows.Forms.CheckBox
	Public WithEvents optKanal5mm As System.Windows.Forms.RadioButton
	Public WithEvents optKanal5inch As System.Windows.Forms.RadioButton
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents lblKanal5 As System.Windows.Forms.Label
	Public WithEvents lblTypkanal5 As System.Windows.Forms.Label
	Public WithEvents FrameKanal5 As System.Windows.Forms.GroupBox
	Public WithEvents cmdKanal4zero As System.Windows.Forms.Button
	Public WithEvents cmdKanal4capt As System.Windows.Forms.Button
	Public WithEvents ckbKanal4us As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal4tz As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal4units As System.Windows.Forms.CheckBox
	Public WithEvents optKanal4mm As System.Windows.Forms.RadioButton
	Public WithEvents optKanal4inch As System.Windows.Forms.RadioButton
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents lblKanal4 As System.Windows.Forms.Label
	Public WithEvents lblTypkanal4 As System.Windows.Forms.Label
	Public WithEvents FrameKanal4 As System.Windows.Forms.GroupBox
	Public WithEvents ckbKanal3us As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal3tz As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal3units As System.Windows.Forms.CheckBox
	Public WithEvents optKanal3mm As System.Windows.Forms.RadioButton
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents lblKanal3 As System.Windows.Forms.Label
	Public WithEvents lblTypkanal3 As System.Windows.Forms.Label
	Public WithEvents FrameKanal3 As System.Windows.Forms.GroupBox
	Public WithEvents cmdKanal2zero As System.Windows.Forms.Button
	Public WithEvents cmdKanal2capt As System.Windows.Forms.Button
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents ckbKanal2units As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal2tz As System.Windows.Forms.CheckBox
	Public WithEvents ckbKanal2us As System.Windows.Forms.CheckBox
	Public WithEvents lblKanal2 As System.Windows.Forms.Label
	Public WithEvents lblTypkanal2 As System.Windows.Forms.Label
#End Region 
End Class
