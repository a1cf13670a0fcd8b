Imports System.IO.Ports
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' The serial port job from its settings window and from a settings file to the decoded value.
''' Mono opens no pseudo-terminal as a port and raises no DataReceived, so the line is a pipe whose
''' read end becomes the port's stream, and the receive handler is called as the event would.
''' </summary>
<Collection("Programmzustand")>
Public Class ComPortWindowTests
    Implements IDisposable

    Private Declare Function pipe Lib "libc" (ByVal fd() As Integer) As Integer
    Private Declare Function write Lib "libc" (ByVal fd As Integer, ByVal b() As Byte, ByVal n As IntPtr) As IntPtr
    Private Declare Function close Lib "libc" (ByVal fd As Integer) As Integer

    ' The main window as the program has it before any other window (the port's receive event goes to it).
    Private ReadOnly Haupt As MDIMain = GalnoRix.My.MyProject.Forms.MDIMain
    Private ReadOnly Leitung(1) As Integer
    Private ReadOnly Datei As String = IO.Path.GetTempFileName()
    Private Const KeinPort As String = "/dev/galnorix-kein-port"

    Public Sub Dispose() Implements IDisposable.Dispose
        ComPort.MyComPort.Close()
        If Leitung(1) <> 0 Then close(Leitung(1))
        Variable.frmComPortOpenOnStart = False
        IO.File.Delete(Datei)
    End Sub

    ''' <summary>The port as the failed open left it, now reading from a pipe; the queue as MDIMain_Load fills it.</summary>
    Private Sub LeitungAnschliessen()
        Assert.Equal(0, pipe(Leitung))
        Dim F As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim Strom As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(SerialPort).Assembly.GetType("System.IO.Ports.SerialPortStream"))
        Strom.GetType().GetField("fd", F).SetValue(Strom, Leitung(0))
        GetType(SerialPort).GetField("stream", F).SetValue(ComPort.MyComPort, Strom)
        GetType(SerialPort).GetField("is_open", F).SetValue(ComPort.MyComPort, True)
        ComPort.ComPortProcessData = True
        ComPort.rcvQ.Clear()
        For i As Integer = 1 To 256 : ComPort.rcvQ.Enqueue(255) : Next
    End Sub

    Private Function Empfangen(ByVal Paket As String) As String
        Dim b() As Byte = Text.Encoding.ASCII.GetBytes(Paket)
        GalnoRix.My.MyProject.Forms.frmComPort.lblOutputValue.Text = ""
        write(Leitung(1), b, New IntPtr(b.Length))
        ComPort.ComPortDataReceivedHandler()
        Return GalnoRix.My.MyProject.Forms.frmComPort.lblOutputValue.Text
    End Function

    ''' <summary>
    ''' The control in the row of this caption (FormAufbau adds the caption, then the control), or
    ''' Versatz controls after the caption.
    ''' </summary>
    Friend Shared Function Zeile(ByVal f As Form, ByVal Beschriftung As String, Optional ByVal Versatz As Integer = 1) As Control
        Dim Tafel As TableLayoutPanel = f.Controls.OfType(Of TableLayoutPanel)().First()
        Dim l As Control = Tafel.Controls.Cast(Of Control)().First(Function(c) TypeOf c Is Label AndAlso c.Text = Beschriftung)
        Return Tafel.Controls(Tafel.Controls.IndexOf(l) + Versatz)
    End Function

    ''' <summary>Types into a field and leaves it.</summary>
    Private Shared Sub Eingeben(ByVal f As Form, ByVal Beschriftung As String, ByVal Text As String, Optional ByVal Versatz As Integer = 1)
        Dim t As Control = Zeile(f, Beschriftung, Versatz)
        t.Text = Text
        GetType(Control).GetMethod("OnValidated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(t, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' 9600 8N1, start byte S, signs - and +, 4 bytes, multiplier 2 set in the window reach the
    ''' port's open, whose error stands in the status, and the decoding: a package without start
    ''' byte brings its message, "xxS-1.25" shows -2.5 and "xxS+0.75" shows 1.5.
    ''' </summary>
    <Fact>
    Public Sub Fenster_EinstellungenErreichenOeffnenUndDekodierung()
        Dim f As frmComPort = GalnoRix.My.MyProject.Forms.frmComPort
        f.Show()
        Try
            Zeile(f, Variable.strfrmComPort(7)).Text = KeinPort
            Eingeben(f, Variable.strfrmComPort(8), "9600")
            CType(Zeile(f, Variable.strfrmComPort(9)), ComboBox).SelectedIndex = 3
            CType(Zeile(f, Variable.strfrmComPort(10)), ComboBox).SelectedIndex = Parity.None
            CType(Zeile(f, Variable.strfrmComPort(11)), ComboBox).SelectedIndex = StopBits.One
            CType(Zeile(f, Variable.strfrmComPort(36)), ComboBox).SelectedIndex = 0
            Eingeben(f, Variable.strfrmComPort(36), "S", 3)
            Eingeben(f, Variable.strfrmComPort(37), "-")
            Eingeben(f, Variable.strfrmComPort(38), "+")
            Eingeben(f, Variable.strfrmComPort(39) & " (" & Variable.strfrmComPort(40) & ")", "4")
            CType(Zeile(f, Variable.strfrmComPort(45)), ComboBox).SelectedIndex = 0
            Eingeben(f, Variable.strfrmComPort(48), "2")

            CType(Zeile(f, Variable.strfrmComPort(14)), FlowLayoutPanel).Controls.OfType(Of Button)().First().PerformClick()
            Assert.False(Variable.frmComPortPortIsOpen)
            Assert.Equal({KeinPort, "9600", "8", "None", "One"}, {ComPort.MyComPort.PortName, ComPort.MyComPort.BaudRate.ToString, ComPort.MyComPort.DataBits.ToString, ComPort.MyComPort.Parity.ToString, ComPort.MyComPort.StopBits.ToString})
            Assert.DoesNotContain(ComPort.strComPortCommunication, {Variable.strfrmComPort(3), Variable.strfrmComPort(27), ""})

            LeitungAnschliessen()
            ' The message box of a package without start byte; decoding pauses until it is closed.
            Dim Meldung As Form = Nothing
            Dim Schliessen As New Timer With {.Interval = 50}
            AddHandler Schliessen.Tick, Sub()
                                            For Each m As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                If m IsNot f AndAlso Not ComPort.ComPortProcessData Then
                                                    Meldung = m
                                                    m.Controls.OfType(Of Button)().First().PerformClick()
                                                End If
                                            Next
                                        End Sub
            Schliessen.Start()
            Empfangen("xx-1.25")
            Schliessen.Stop()
            Assert.NotNull(Meldung)
            Assert.Equal("-2.5", Empfangen("xxS-1.25"))
            Assert.Equal("1.5", Empfangen("xxS+0.75"))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Start byte and sign strings read from a settings file, whose last entry opens the port,
    ''' decode the first package (before, the sign arrays were built only at the program's start).
    ''' </summary>
    <Fact>
    Public Sub Einstellungsdatei_VorzeichenDekodierenDasErstePaket()
        ComPort.frmComPortStartByteArray = Nothing
        ComPort.frmComPortMinusByteArray = Nothing
        ComPort.frmComPortPlusByteArray = Nothing
        Dim Werte(,) As String = {{"Port", KeinPort}, {"Baudrate", "9600"}, {"Databits", "8"}, {"Parity", "0"}, {"Stopbits", "1"}, {"Flowcontrol", "0"},
                                  {"OpenOnStart", "True"}, {"SendOnStart", "False"}, {"PackageSize", "4"}, {"StartByteType", "1"}, {"StartByteString", "S"},
                                  {"MinusByteString", "-"}, {"PlusByteString", "+"}, {"Encoding", "1"}, {"Multiplikator", "2"}}
        Dim Xml As String = "<GalnoRix><ComPort>"
        For i As Integer = 0 To Werte.GetUpperBound(0)
            Xml &= "<frmComPort" & Werte(i, 0) & " Value=""" & Werte(i, 1) & """ />"
        Next
        IO.File.WriteAllText(Datei, Xml & "</ComPort></GalnoRix>")
        Haupt.OpenFile(Datei)
        Assert.False(Variable.frmComPortPortIsOpen)
        LeitungAnschliessen()
        Assert.Equal("-2.5", Empfangen("xxS-1.25"))
    End Sub

End Class
