Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports GalnoRix

''' <summary>
''' The WiFi link: the program's TCP client (Variable.myClient) talks to a device that listens on
''' this machine and answers in pieces; with WifiConnected the exchanges of SendReceivePacket go
''' there and the reply is put together up to the expected length.
''' </summary>
<Collection("Programmzustand")>
Public Class WifiTests
    Implements IDisposable

    Private ReadOnly Server As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly Geraet As TcpClient
    Private ReadOnly UsbVorher As String = Environment.GetEnvironmentVariable("GALNORIX_DEVICE")

    Public Sub New()
        Environment.SetEnvironmentVariable("GALNORIX_DEVICE", IO.Path.Combine(IO.Path.GetTempPath(), "galnorix-kein-geraet.txt"))
        Server.Start()
        Variable.myClient.IP = "127.0.0.1"
        Variable.myClient.Port = CUShort(CType(Server.LocalEndpoint, IPEndPoint).Port)
        Variable.myClient.OpenConnection()
        Geraet = Server.AcceptTcpClient()
        Dim Ende As Date = Date.Now.AddSeconds(5)
        Do Until Variable.WifiTCPClientConnected Or Date.Now > Ende
            Thread.Sleep(10)
        Loop
        Variable.WifiConnected = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Variable.WifiConnected = False
        Variable.myClient.CloseConnection()
        ' The receive thread reports the end a little later; the next test's connection must not see it.
        Dim Ende As Date = Date.Now.AddSeconds(5)
        Do While Variable.WifiTCPClientConnected And Date.Now < Ende
            Thread.Sleep(10)
        Loop
        Geraet.Close()
        Server.Stop()
        Environment.SetEnvironmentVariable("GALNORIX_DEVICE", UsbVorher)
    End Sub

    ''' <summary>The device reads one request and answers with the given pieces, 50 ms apart.</summary>
    Private Sub Antworten(ByVal ParamArray Teile()() As Byte)
        Dim t As New Thread(Sub()
                                Dim Anfrage(64) As Byte
                                Geraet.GetStream().Read(Anfrage, 0, 65)
                                For Each Teil As Byte() In Teile
                                    Geraet.GetStream().Write(Teil, 0, Teil.Length)
                                    Thread.Sleep(50)
                                Next
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    <Fact>
    Public Sub FirmwareversionKommtUeberWifiInTeilen()
        Assert.True(Variable.WifiTCPClientConnected)
        Variable.FirmwareVersionMSB = 0 : Variable.FirmwareVersionLSB = 0 : Variable.strFirmwareVersion = ""
        Antworten(New Byte() {0, 0}, New Byte() {&H4B}, New Byte() {3})
        STEUERFUNKTION.GetFirmwareversion()
        Assert.Equal(CByte(3), Variable.FirmwareVersionMSB)
        Assert.Equal(CByte(75), Variable.FirmwareVersionLSB)
        Assert.Equal("Firmware Version: 3.75", Variable.strFirmwareVersion)
    End Sub

    <Fact>
    Public Sub KurzeOderFehlendeAntwort()
        Dim Aus() As Byte = {&H91}
        Dim Ein(64) As Byte
        Dim n As Integer = 19
        Antworten(New Byte() {&H91, 0, &HFF})
        Assert.Equal(1, USB.SendReceivePacket(Aus, 1, Ein, n, 1000, 300))
        Assert.Equal(3, n)
        Assert.Equal(&HFF, Ein(2))

        n = 19
        Antworten()
        Assert.Equal(0, USB.SendReceivePacket(Aus, 1, Ein, n, 1000, 300))
        Assert.Equal(0, n)
    End Sub

End Class
