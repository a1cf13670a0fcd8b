Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' The Modbus TCP server for Mach3 through a real client on 127.0.0.1, at a free port that the
''' test puts in the program's setting; and the keyboard hook through its message filter.
''' </summary>
<Collection("Programmzustand")>
Public Class ModbusServerTests
    Implements IDisposable

    ''' <summary>
    ''' Registry key for the port setting that the server reads.
    ''' </summary>
    Private ReadOnly Titel As String = GalnoRix.My.MyProject.Application.Info.Title
    Private ReadOnly Server As New ModBus_Tcp_Server
    Private ReadOnly Client As New TcpClient
    ''' <summary>
    ''' Filled by event handlers that may run on server threads, hence the locks in Merke and
    ''' Gesehen.
    ''' </summary>
    Private ReadOnly Ereignisse As New List(Of String)
    Private ReadOnly Port As Integer

    Public Sub New()
        ' Port 0 lets the system pick a free port, and the listener stops again so the server can
        ' bind it. Handlers go on before OpenConnection so that the client's Connected event is
        ' recorded.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        SaveSetting(Titel, "Settings", "Mach3ModbusPort", Port.ToString)
        AddHandler Server.ClientConnected, Sub(h, ep) Merke("Connected " & ep)
        AddHandler Server.Received, Sub(h) Merke("Received")
        AddHandler Server.Sent, Sub(h) Merke("Sent")
        AddHandler Server.ClientDisconnected, Sub(h) Merke("Disconnected")
        Server.OpenConnection()
        Client.Connect(IPAddress.Loopback, Port)
    End Sub

    ''' <summary>
    ''' The client closes first, then the server; the setting is removed so no later test finds this
    ''' port.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Client.Close()
        Server.CloseConnection()
        DeleteSetting(Titel, "Settings", "Mach3ModbusPort")
    End Sub

    Private Sub Merke(ByVal s As String)
        SyncLock Ereignisse
            Ereignisse.Add(s)
        End SyncLock
    End Sub

    Private Function Gesehen(ByVal s As String) As Boolean
        ' Polls for up to 3000 ms; False means the event never appeared in that time.
        Return SpinWait.SpinUntil(Function()
                                      SyncLock Ereignisse
                                          Return Ereignisse.Contains(s)
                                      End SyncLock
                                  End Function, 3000)
    End Function

    ''' <summary>Sends one request PDU to the unit and returns the reply PDU.</summary>
    Private Function Frage(ByVal Slave As Byte, ByVal ParamArray Pdu() As Byte) As Byte()
        ' Builds the MBAP header: transaction id &H1234, protocol 0, and length = PDU bytes + 1
        ' for the unit id. Only the low length byte is set.
        Dim p(6 + Pdu.Length) As Byte
        p(0) = &H12 : p(1) = &H34 : p(5) = CByte(Pdu.Length + 1) : p(6) = Slave
        Pdu.CopyTo(p, 7)
        Dim s As NetworkStream = Client.GetStream()
        s.Write(p, 0, p.Length)
        ' The reply must echo the transaction id, the protocol and the unit id.
        Dim Kopf(6) As Byte
        Lies(s, Kopf)
        Assert.Equal(New Byte() {&H12, &H34, 0, 0}, Kopf.Take(4).ToArray())
        Assert.Equal(Slave, Kopf(6))
        ' The length counts the unit id plus the PDU, so an upper bound of length − 2 leaves room
        ' for the PDU alone. Length 9 gives the 8 bytes {3,6,0,5,&H80,&HC,&H40,0}.
        Dim Antwort(Kopf(4) * 256 + Kopf(5) - 2) As Byte
        Lies(s, Antwort)
        Return Antwort
    End Function

    Private Shared Sub Lies(ByVal s As NetworkStream, ByVal b() As Byte)
        Dim n As Integer = 0
        ' Read may return fewer bytes than asked, so it is repeated until the buffer is full.
        Do While n < b.Length
            n += s.Read(b, n, b.Length - n)
        Loop
    End Sub

    <Fact>
    Public Sub Mach3_liest_was_das_Programm_in_der_Bank_seines_Slaves_setzt()
        ' 12.25 encodes to &H800C and &H4000, as the reply below shows. ReadWriteSlave points the
        ' indexers at slave 2's bank.
        Dim w() As UShort = Mach3.BrainEncoder(12.25D)
        With Server
            .ReadWriteSlave = 2
            .HoldingReg(1) = 5 : .HoldingReg(2) = w(0) : .HoldingReg(3) = w(1)
            .Holding(1) = True : .Holding(14) = True
            .Inputs(2) = True : .Inputs(13) = True
        End With
        ' The flag turns True only once a client has read slave 2.
        Assert.False(Server.UpdateSlaveRequest(2))
        Assert.Equal(New Byte() {3, 6, 0, 5, &H80, &HC, &H40, 0}, Frage(2, 3, 0, 1, 0, 3))
        Assert.True(Server.UpdateSlaveRequest(2))
        ' Coils 1 and 14 pack LSB first into &H02 and &H40, and inputs 2 and 13 into &H04 and
        ' &H20. Slave 1's bank still reads 0.
        Assert.Equal(New Byte() {1, 2, 2, &H40}, Frage(2, 1, 0, 0, 0, 16))
        Assert.Equal(New Byte() {2, 2, 4, &H20}, Frage(2, 2, 0, 0, 0, 16))
        Assert.Equal(New Byte() {3, 2, 0, 0}, Frage(1, 3, 0, 1, 0, 1))
    End Sub

    <Fact>
    Public Sub Mach3_schreibt_Coils_und_Register_in_die_Bank_seines_Slaves()
        ' Function 15 writes ten coils from 20 with &H05 and &H02, which sets coils 20, 22 and 29.
        ' Each reply echoes the address and the count or value.
        Assert.Equal(New Byte() {5, 0, 15, &HFF, 0}, Frage(3, 5, 0, 15, &HFF, 0))
        Assert.Equal(New Byte() {6, 0, 18, &H80, 3}, Frage(3, 6, 0, 18, &H80, 3))
        Assert.Equal(New Byte() {15, 0, 20, 0, 10}, Frage(3, 15, 0, 20, 0, 10, 2, &H5, &H2))
        Assert.Equal(New Byte() {16, 0, 24, 0, 2}, Frage(3, 16, 0, 24, 0, 2, 4, &H7F, &HFC, &H40, 0))
        ' Only slave 3's bank holds the writes. Coil 30, past the ten written, and register 19
        ' stay clear.
        Server.ReadWriteSlave = 3
        Assert.True(Server.Holding(15))
        Assert.Equal(New Boolean() {True, False, True, False, False, False, False, False, False, True, False},
                     Enumerable.Range(20, 11).Select(Function(i) Server.Holding(i)).ToArray())
        Assert.Equal(New UShort() {&H8003, &H7FFC, &H4000}, {Server.HoldingReg(18), Server.HoldingReg(24), Server.HoldingReg(25)})
        Assert.Equal(0US, Server.HoldingReg(19))
        Server.ReadWriteSlave = 1
        Assert.False(Server.Holding(15))
    End Sub

    <Fact>
    Public Sub Ungueltige_Anfragen_bekommen_eine_Ausnahmeantwort()
        ' Function 4 gets illegal function (1). Registers 120 to 129 overrun the bank (2), while
        ' 125 alone reads. Unit 11 gets &HB.
        Assert.Equal(New Byte() {&H84, 1}, Frage(1, 4, 0, 0, 0, 1))
        Assert.Equal(New Byte() {&H83, 2}, Frage(1, 3, 0, 120, 0, 10))
        Assert.Equal(New Byte() {&H83, &HB}, Frage(11, 3, 0, 0, 0, 1))
        Assert.Equal(New Byte() {3, 2, 0, 0}, Frage(1, 3, 0, 125, 0, 1))
    End Sub

    <Fact>
    Public Sub Verbinden_Anfragen_und_Trennen_melden_sich_und_ein_belegter_Port_meldet_CannotConnect()
        ' The server reports the client's own local endpoint.
        Assert.True(Gesehen("Connected " & Client.Client.LocalEndPoint.ToString))
        Frage(1, 3, 0, 0, 0, 1)
        Assert.True(Gesehen("Received") AndAlso Gesehen("Sent"))
        Client.Close()
        Assert.True(Gesehen("Disconnected"))

        ' A second server on the occupied port raises CannotConnect with the address and port.
        Dim Zweiter As New ModBus_Tcp_Server, Fehler As String = Nothing
        AddHandler Zweiter.CannotConnect, Sub(ep) Fehler = ep
        Zweiter.OpenConnection()
        Assert.Equal("127.0.0.1:" & Port, Fehler)

        Ereignisse.Clear()
        Dim c As New TcpClient
        c.Connect(IPAddress.Loopback, Port)
        Assert.True(Gesehen("Connected " & c.Client.LocalEndPoint.ToString))
        ' Asserted without waiting, so Disconnected is raised before CloseConnection returns.
        Server.CloseConnection()
        Assert.Contains("Disconnected", Ereignisse)
        c.Close()
    End Sub

    <Fact>
    Public Sub KeyboardHook_meldet_Tasten_und_laesst_die_Nachricht_durch()
        Dim Hook As New KeyboardHook, Gemeldet As New List(Of String)
        AddHandler Hook.KeyDown, Sub(k) Gemeldet.Add("Down " & k.ToString)
        AddHandler Hook.KeyUp, Sub(k) Gemeldet.Add("Up " & k.ToString)
        Dim f As IMessageFilter = Hook
        ' &H100 and &H104 are key-down, &H101 and &H105 key-up, and &H102 is WM_CHAR, which gives
        ' no event. Every message passes on (False).
        For Each n In {&H100, &H104, &H101, &H105, &H102}
            Dim m As Message = Message.Create(IntPtr.Zero, n, New IntPtr(CInt(Keys.A)), IntPtr.Zero)
            Assert.False(f.PreFilterMessage(m))
        Next
        Assert.Equal(New String() {"Down A", "Down A", "Up A", "Up A"}, Gemeldet.ToArray())
    End Sub

End Class
