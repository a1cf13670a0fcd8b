Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>The WiFi jobs as the menus run them, with the WiFi module of the device stand-in.</summary>
Partial Public Class Programmlauf

    ''' <summary>Eingabegeräte > WiFi while WiFi is off; True once the device reports it on.</summary>
    Public Function WifiEinschalten() As Boolean
        If Not Warten(Function() Hauptfenster.mnuWiFi.Enabled) Then Return False
        Hauptfenster.Invoke(Sub() If Not Variable.WifiEnabled Then Hauptfenster.mnuWiFi.PerformClick())
        Return Warten(Function() Variable.WifiEnabled)
    End Function

    Private Function WifiFenster() As frmWiFiSettings
        Return Hauptfenster.MdiChildren.OfType(Of frmWiFiSettings)().FirstOrDefault()
    End Function

    ''' <summary>Eingabegeräte > WiFi Settings; True once the window has loaded and shows.</summary>
    Public Function WifiEinstellungenOeffnen() As Boolean
        Dim Geladen As Boolean
        ' Not Invoke: a window that fails in Load ends in the program's close question, which waits.
        Hauptfenster.BeginInvoke(Sub()
                                     Hauptfenster.mnuWiFiSettings.PerformClick()
                                     Geladen = True
                                 End Sub)
        Dim Offen As Func(Of Boolean) = Function() Geladen AndAlso WifiFenster() IsNot Nothing AndAlso WifiFenster().Visible
        Return Warten(Offen) OrElse Warten(Offen)              ' Load asks the module a dozen times: up to 40 s
    End Function

    ''' <summary>Types the text into IP Adresse and presses Enter: the stored address and the field.</summary>
    Public Function IPEingeben(ByVal Text As String) As String
        Return CStr(Hauptfenster.Invoke(Function()
                                            Dim f As frmWiFiSettings = WifiFenster()
                                            f.txtIP.Text = Text
                                            GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.txtIP, New Object() {New KeyPressEventArgs(ChrW(13))})
                                            Return Variable.WifiIP & " / " & f.txtIP.Text
                                        End Function))
    End Function

    ''' <summary>Netzwerk Suchen: the rows of the list, cells joined by blanks.</summary>
    Public Function NetzwerkeSuchen() As String()
        Return CType(Hauptfenster.Invoke(Function()
                                             Dim f As frmWiFiSettings = WifiFenster()
                                             f.cmdSearchNetworks.PerformClick()
                                             Return f.dgvAvailableAP.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))).ToArray()
                                         End Function), String())
    End Function

    Public Function WifiText(ByVal i As Integer) As String
        Return Variable.strfrmWifi(i)
    End Function

    ''' <summary>The TCP/IP Client's address and port set to this machine, then its connect.</summary>
    Public Function TcpClientVerbinden(ByVal Port As Integer) As Boolean
        Hauptfenster.Invoke(Sub()
                                Variable.WifiClientIP = IPAddress.Loopback.ToString()
                                Variable.WifiClientPort = Port
                                GalnoRix.My.MyProject.Forms.frmWifiTCPClient.MyWifiClientConnect()
                            End Sub)
        Return Warten(Function() Variable.WifiTCPClientConnected)
    End Function

    ''' <summary>Eingabegeräte > USB Ausschalten, and Yes (its first button) in the question's box.</summary>
    Public Function UsbAusschalten() As Boolean
        Hauptfenster.BeginInvoke(Sub() Hauptfenster.mnuWifiDisableUSB.PerformClick())
        Return Warten(Function()
                          Dim Frage As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                          If Frage Is Nothing Then Return False
                          Frage.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).First().PerformClick()
                          Return True
                      End Function)
    End Function

    ''' <summary>True while the device is on WiFi and USB has lost it.</summary>
    Public Function AufWifi() As Boolean
        Return Warten(Function() Variable.WifiConnected AndAlso USB.Fehler > 0)
    End Function

    Public Function WifiVerbunden() As Boolean
        Return Variable.WifiConnected
    End Function

    Public Function TcpGetrennt() As Boolean
        Return Warten(Function() Not Variable.WifiTCPClientConnected)
    End Function

End Class

''' <summary>WiFi settings: the window opens, a wrong address is refused and a right one kept, the scan fills the list.</summary>
<Collection("Programmzustand")>
Public Class WifiEinstellungenTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
    End Sub

    ''' <summary>
    ''' Writes the device file, which the program polls all the time. Mono keeps Windows' sharing
    ''' rules inside a process, so a write while the stand-in reads fails and is tried again. The
    ''' stand-in reads the file again when its time changes, and a read between emptying and
    ''' writing it sees it empty with the time that the finished file keeps: the time is set anew.
    ''' </summary>
    Friend Shared Sub Geraetedatei(ByVal Pfad As String, ByVal Zeilen() As String)
        Dim Vorher As Date = IO.File.GetLastWriteTimeUtc(Pfad)
        For Versuch As Integer = 1 To 100
            Try
                IO.File.WriteAllLines(Pfad, Zeilen)
                IO.File.SetLastWriteTimeUtc(Pfad, New Date(Math.Max(Date.UtcNow.Ticks, Vorher.AddSeconds(1).Ticks), DateTimeKind.Utc))
                Exit For
            Catch ex As IO.IOException
                Threading.Thread.Sleep(10)
            End Try
        Next
    End Sub

    <Fact>
    Public Sub Fenster_PrueftEingabenUndSuchtNetzwerke()
        Geraetedatei(P.Geraet, {"firmware 3.75", "1 A 12.34 mm", "ap Werkstatt 18:fe:34:12:ab:01 -52 6 3", "ap Gast 02:11:22:33:44:55 -81 1 0"})
        Assert.True(P.Programm.Initialisiert(), "device not initialised")
        Assert.True(P.Programm.WifiEinschalten(), "WiFi not on")
        Assert.True(P.Programm.WifiEinstellungenOeffnen(), "WiFi settings window not open")

        Assert.Equal("192.168.4.20 / 192.168.4.20", P.Programm.IPEingeben("192.168.4.20"))
        Assert.Equal("192.168.4.20 / 192.168.4.20", P.Programm.IPEingeben("300.1.1.1"))

        Assert.Equal({"Werkstatt 18:fe:34:12:ab:01 " & P.Programm.WifiText(315), "Gast 02:11:22:33:44:55 " & P.Programm.WifiText(300)}, P.Programm.NetzwerkeSuchen())
    End Sub

End Class

''' <summary>USB Ausschalten hands the device over to the TCP client, which the module serves on a port of this machine.</summary>
<Collection("Programmzustand")>
Public Class UsbAusWifiTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
    End Sub

    Private Shared Function FreierPort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreierPort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    <Fact>
    Public Sub UsbAus_GibtAnTcpClientUeber()
        Dim Port As Integer = FreierPort()
        Dim Geraet As String() = {"firmware 3.75", "serial 1 2 3 4 5 6 7", "1 A 12.34 mm", "tcp " & Port}
        WifiEinstellungenTests.Geraetedatei(P.Geraet, Geraet)
        Assert.True(P.Programm.Initialisiert(), "device not initialised")
        Assert.True(P.Programm.WifiEinschalten(), "WiFi not on")
        Assert.True(P.Programm.TcpClientVerbinden(Port), "TCP client not connected")
        P.Programm.KanalAnzeigeOeffnen()
        Assert.Equal("X12.34 mm", P.Programm.Anzeige("X12.34 mm"))

        Assert.True(P.Programm.UsbAusschalten(), "no question")
        Assert.True(P.Programm.AufWifi(), "device not handed over to WiFi")
        ' The next reading can only come over TCP: with WifiConnected every exchange goes there.
        Geraet(2) = "1 A -7.5 mm"
        WifiEinstellungenTests.Geraetedatei(P.Geraet, Geraet)
        Assert.Equal("-7.50 mm", P.Programm.Anzeige("-7.50 mm"))
        Assert.True(P.Programm.WifiVerbunden())

        ' Without the tcp line the module stops serving, so no listener outlives the program.
        WifiEinstellungenTests.Geraetedatei(P.Geraet, Geraet.Take(3).ToArray())
        Assert.True(P.Programm.TcpGetrennt())
    End Sub

End Class
