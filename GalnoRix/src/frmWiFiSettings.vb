' Declares the controls and private state of a Windows Forms window: a refresh timer, group boxes,
' labels, text boxes, combo boxes, buttons, a tab control and two data grids with text columns,
' plus fields for two bitmaps, a byte buffer, status flags, a worker thread, two lock objects and
' a color. Every control field is declared WithEvents, so handlers can attach to it with Handles
' clauses and stay attached when a new instance is assigned. The class is Partial, so these
' declarations merge with any other Partial declaration of frmWiFiSettings into one type. The
' Threading import supplies the Thread type of the worker field.
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWiFiSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so a Tick handler can read and write the
    ''' form's controls directly without marshalling.
    ''' </summary>
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents fraStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurrentStatus As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdInitModule As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDHCP As System.Windows.Forms.ComboBox
    Friend WithEvents tabWifiMode As System.Windows.Forms.TabControl
    Friend WithEvents cmdOK As System.Windows.Forms.Button

#Region "Variables"
    'Wifi Module
    Private WifiReadyBMP As Bitmap
    ''' <summary>
    ''' Both bitmaps stay Nothing until assigned; Bitmap is IDisposable and holds GDI+ resources
    ''' until it is disposed.
    ''' </summary>
    Private WifiNotReadyBMP As Bitmap

    ''' <summary>
    ''' Nothing until it is assigned or ReDim'd, so reading Length or indexing it before then raises
    ''' NullReferenceException.
    ''' </summary>
    Private MyArray() As Byte

    ''' <summary>
    ''' Boolean fields start as False, so each flag here reads as not set until code assigns it.
    ''' </summary>
    Private DataReceived As Boolean

    Private IsInitializing As Boolean

    ''' <summary>
    ''' Nothing until a Thread is created and started. Windows Forms controls belong to the thread
    ''' that created them, so code running on this thread must reach the form's controls through
    ''' Invoke or BeginInvoke rather than directly.
    ''' </summary>
    Private trd As Thread

    ''' <summary>
    ''' Both lock fields are Nothing until an instance is assigned. SyncLock on a Nothing reference
    ''' raises an exception, so each one must hold an object before any code locks on it.
    ''' </summary>
    Private LockedObject As Object
    Private LockedObject2 As Object

    Private WifiSkipStatus As Boolean
    Private WaitingLoopIsBusy As Boolean

    ''' <summary>
    ''' A Color structure defaults to Color.Empty until it is assigned, and its IsEmpty property
    ''' tells that unassigned state apart from a real color.
    ''' </summary>
    Private WifiInitColor As Color
#End Region

End Class
