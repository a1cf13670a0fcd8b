Option Explicit On

Imports System.Runtime.InteropServices.Marshal 'Für FromHGlobal
Imports System.Threading.Thread

Imports System.Timers
Imports System.ComponentModel.BackgroundWorker
Imports System.Reflection.Assembly

Imports Steuerfunktion.STEUERFUNKTION.cPantograph

Imports LEDID
Imports clsWUController
Imports GalnoRix.STEUERFUNKTION

Partial Class MDIMain
    Inherits System.Windows.Forms.Form

#Region "Interne Module / Funktionen"

    Private WithEvents kbHook As New KeyboardHook

    Public WithEvents MyIOOutputEvents As New STEUERFUNKTION.MyOutputEvents
    Public WithEvents MyPantographEvents As New STEUERFUNKTION.PantographEvents

    ''' <summary>
    ''' A WithEvents field receives events only from the object it currently holds. This one is
    ''' bound to myClient when the form is created, so if myClient is replaced later, this field
    ''' must be reassigned to get the new client's events.
    ''' </summary>
    Public WithEvents ClientEventsHandler As Tcp_Client = myClient

#End Region


'=========================================================================================================================================================
#Region " Interne Variablen für das Hauptmodul "


    Private IsRunningMinimized As Boolean = False 'Kennzeichen, ob sich das Programm momentan in Bearbeitung eines WM_SIZE Events wo der State minimiert wird
    ''' <summary>
    ''' Starts True, so code that checks it treats everything before it is cleared as program start.
    ''' </summary>
    Private IsLaunching As Boolean = True 'Kennzeichen, ob das Programm gerade startet

    ''' <summary>
    ''' An upper bound of 6 gives seven slots, indices 0 to 6.
    ''' </summary>
    Public SpeakThread(6) As System.ComponentModel.BackgroundWorker


    'Symbole für die ToolStripStatusLabel unten Leiste
    Public WifiOrange As Bitmap = My.Resources.Wifi_orange_16x16
    ''' <summary>
    ''' An upper bound of 3 gives four slots, indices 0 to 3. They stay Nothing until filled.
    ''' </summary>
    Public WifiOnline(3) As Bitmap


    Public SpeechRecognition_listening As Bitmap = My.Resources.SpeechRecognition_listening_16x16
    Public SpeechRecognition_notlistening As Bitmap = My.Resources.SpeechRecognition_notlistening_16x16
    Public SpeechRecognition_disabled As Bitmap = My.Resources.SpeechRecognition_disabled_16x16

#End Region


    ''' <summary>
    ''' IsInitializing is set before InitializeComponent and cleared only after Form_Initialisieren,
    ''' so handlers that check it skip their work for events raised while controls and settings are
    ''' being loaded. Clearing it earlier would run that handler code on a half-built form.
    ''' </summary>
    Public Sub New()
        'Wird benötigt für INITIALIZECOMPONENT 
        IsInitializing = True

        ' Dieser Aufruf ist für den MDI-Windows Form Designer erforderlich.
        InitializeComponent()

        ' FORM INITIALIZIEREN
        Form_Initialisieren()

        'Wird benötigt für INITIALIZECOMPONENT 
        IsInitializing = False

    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' When Disposing is False the call comes from the finalizer, and the managed components
        ' must not be touched then.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.

End Class
