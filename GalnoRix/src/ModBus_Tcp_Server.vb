Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Modbus TCP server for Mach3 (device-protocol.md). Mach3 connects as a client and reads and
''' writes one bank of coils, discrete inputs and holding registers per slave (unit id 0 to
''' MaxSlaves). The program reaches the bank of ReadWriteSlave through Holding, HoldingReg and
''' Inputs; a request for a slave sets its UpdateSlaveRequest flag. Listens on 127.0.0.1 when Mach3
''' runs on the same PC (Mach3PC = 1), else on all addresses of this PC, at the port of the setting
''' "Mach3ModbusPort" (default 502). The events are raised on the socket threads.
''' </summary>
Public Class ModBus_Tcp_Server

    ''' <summary>
    ''' CannotConnect is raised on the thread that called OpenConnection, with the text
    ''' "address:port"; the four events below are raised from the client's own handler thread, so a
    ''' form handling them has to marshal onto its UI thread itself.
    ''' </summary>
    Public Event CannotConnect(ByVal MyEndpoint As String)
    ''' <summary>
    ''' Handle is the client socket's OS handle, read once when its handler starts; the same value
    ''' later comes with Received, Sent and ClientDisconnected, so it can serve as a key for one
    ''' connection.
    ''' </summary>
    Public Event ClientConnected(ByVal Handle As IntPtr, ByVal MyEndpoint As String)
    Public Event ClientDisconnected(ByVal Handle As IntPtr)
    Public Event Received(ByVal Handle As IntPtr)
    Public Event Sent(ByVal Handle As IntPtr)

    Public ReadOnly MaxSlaves As Byte = 10
    Public ReadWriteSlave As Byte = 1
    ''' <summary>
    ''' One flag per unit id 0 to 10. Field initializers run in declaration order, so MaxSlaves is
    ''' already 10 when this array and the banks below are sized.
    ''' </summary>
    Public UpdateSlaveRequest(MaxSlaves) As Boolean
    Public IsAdaptorConnected(7) As Boolean

    ''' <summary>
    ''' Each slave bank has MAX_BIT + 1 = 2001 bits (addresses 0 to 2000) and MAX_REG + 1 = 126
    ''' registers (0 to 125); the range checks in Bearbeiten are built on these bounds.
    ''' </summary>
    Private Const MAX_BIT As Integer = 2000
    Private Const MAX_REG As Integer = 125
    Private ReadOnly Coils(MaxSlaves, MAX_BIT) As Boolean
    Private ReadOnly DiscreteInputs(MaxSlaves, MAX_BIT) As Boolean
    Private ReadOnly Registers(MaxSlaves, MAX_REG) As UShort

    Private Listener As TcpListener
    Private ReadOnly Verbindungen As New Dictionary(Of Socket, Thread)

    ''' <summary>
    ''' Holding reads and writes the Coils array, the same bits Mach3 changes with functions 5 and
    ''' 15; an Index outside 0 to 2000 throws IndexOutOfRangeException.
    ''' </summary>
    Public Property Holding(ByVal Index As Integer) As Boolean
        Get
            Return Coils(ReadWriteSlave, Index)
        End Get
        Set(ByVal value As Boolean)
            Coils(ReadWriteSlave, Index) = value
        End Set
    End Property

    Public Property Inputs(ByVal Index As Integer) As Boolean
        Get
            Return DiscreteInputs(ReadWriteSlave, Index)
        End Get
        Set(ByVal value As Boolean)
            DiscreteInputs(ReadWriteSlave, Index) = value
        End Set
    End Property

    ''' <summary>
    ''' HoldingReg accepts Index 0 to 125; it addresses the same registers as functions 3, 6 and 16.
    ''' </summary>
    Public Property HoldingReg(ByVal Index As Integer) As UShort
        Get
            Return Registers(ReadWriteSlave, Index)
        End Get
        Set(ByVal value As UShort)
            Registers(ReadWriteSlave, Index) = value
        End Set
    End Property

    Public Sub OpenConnection()
        Dim Adresse As IPAddress = If(Variable.Mach3PC = 1, IPAddress.Loopback, IPAddress.Any)
        ' CInt runs before the Try, so setting text that is not a number throws here and
        ' CannotConnect is not raised for it.
        Dim Port As Integer = CInt(GetSetting(My.Application.Info.Title, "Settings", "Mach3ModbusPort", "502"))
        Try
            Listener = New TcpListener(Adresse, Port)
            ' If the port is already taken, Start throws SocketException; the field is cleared so
            ' CloseConnection finds no listener to stop.
            Listener.Start()
        Catch ex As SocketException
            Listener = Nothing
            RaiseEvent CannotConnect(Adresse.ToString & ":" & Port)
            Exit Sub
        End Try
        ' The listener goes to the thread as its argument, so the accept loop keeps its own
        ' reference even after CloseConnection sets the field to Nothing.
        Dim t As New Thread(AddressOf Annehmen) With {.IsBackground = True}
        t.Start(Listener)
    End Sub

    ''' <summary>Stops listening and closes every client; their ClientDisconnected is raised before it returns.</summary>
    Public Sub CloseConnection()
        ' Stop makes the AcceptSocket call blocked in Annehmen throw, which ends that thread.
        If Listener IsNot Nothing Then Listener.Stop()
        Listener = Nothing
        Dim Offen As List(Of KeyValuePair(Of Socket, Thread))
        ' The entries are copied under the lock because each handler removes itself from
        ' Verbindungen as it ends, which would change the dictionary while the loop below runs.
        SyncLock Verbindungen
            Offen = New List(Of KeyValuePair(Of Socket, Thread))(Verbindungen)
        End SyncLock
        For Each v In Offen
            Try
                ' After Shutdown the handler's Receive returns 0 or throws, so it leaves its loop,
                ' removes itself, closes the socket and raises ClientDisconnected; a socket its
                ' handler has already closed throws ObjectDisposedException, which is ignored.
                v.Key.Shutdown(SocketShutdown.Both)
            Catch ex As SocketException
            Catch ex As ObjectDisposedException
            End Try
            ' Waits up to 2000 ms per client, so with three clients this can take up to about six
            ' seconds.
            v.Value.Join(2000)
        Next
    End Sub

    Private Sub Annehmen(ByVal o As Object)
        Dim l As TcpListener = CType(o, TcpListener)
        Try
            Do
                Dim Client As Socket = l.AcceptSocket()
                Dim t As New Thread(AddressOf Bedienen) With {.IsBackground = True}
                ' The entry is added before the thread starts, so the Remove that the handler runs
                ' when it ends always finds its own socket.
                SyncLock Verbindungen
                    Verbindungen.Add(Client, t)
                End SyncLock
                t.Start(Client)
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Bedienen(ByVal o As Object)
        Dim Client As Socket = CType(o, Socket)
        ' The handle is captured before the loop so the same value can be reported after Close at
        ' the end.
        Dim Handle As IntPtr = Client.Handle
        RaiseEvent ClientConnected(Handle, Client.RemoteEndPoint.ToString)
        Dim Kopf(6) As Byte
        Try
            ' MBAP header: transaction id, protocol id, length (unit id and PDU), unit id.
            Do While Lesen(Client, Kopf)
                ' The length is big-endian in bytes 4 and 5 and counts the unit id plus the PDU.
                Dim Laenge As Integer = Kopf(4) * 256 + Kopf(5)
                ' A length below 2 leaves no room for a function code, so the connection is
                ' dropped instead of answered.
                If Laenge < 2 Then Exit Do
                ' The array has Laenge - 1 elements, the PDU without the unit id; for example,
                ' Laenge 6 gives 5 bytes: function code, address and count.
                Dim Anfrage(Laenge - 2) As Byte
                If Not Lesen(Client, Anfrage) Then Exit Do
                RaiseEvent Received(Handle)
                Dim Antwort() As Byte = Bearbeiten(Kopf(6), Anfrage)
                ' The packet holds the 7 header bytes plus the answer.
                Dim Paket(6 + Antwort.Length) As Byte
                ' Transaction id and protocol id go back unchanged, so the client can match the
                ' reply to its request.
                Array.Copy(Kopf, Paket, 7)
                ' The new length is the answer plus 1 for the unit id; for example, reading 2
                ' registers gives a 6-byte answer and length 7.
                Paket(4) = CByte((Antwort.Length + 1) >> 8)
                Paket(5) = CByte((Antwort.Length + 1) And &HFF)
                Antwort.CopyTo(Paket, 7)
                Client.Send(Paket)
                RaiseEvent Sent(Handle)
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
        SyncLock Verbindungen
            Verbindungen.Remove(Client)
        End SyncLock
        Client.Close()
        RaiseEvent ClientDisconnected(Handle)
    End Sub

    Private Shared Function Lesen(ByVal Client As Socket, ByVal Puffer() As Byte) As Boolean
        Dim n As Integer = 0
        Do While n < Puffer.Length
            ' Receive can return fewer bytes than asked for, so the loop continues until the
            ' buffer is full.
            Dim r As Integer = Client.Receive(Puffer, n, Puffer.Length - n, SocketFlags.None)
            ' A read of 0 bytes means the peer has closed its side; the caller then ends the
            ' connection.
            If r = 0 Then Return False
            n += r
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Reads a big-endian 16-bit value, 0 to 65535.
    ''' </summary>
    Private Shared Function Wort(ByVal b() As Byte, ByVal i As Integer) As Integer
        Return b(i) * 256 + b(i + 1)
    End Function

    Private Shared Function Ausnahme(ByVal Fc As Byte, ByVal Code As Byte) As Byte()
        ' Setting the top bit marks the reply as an exception; for example, function 3 gives &H83.
        Return {CByte(Fc Or &H80), Code}
    End Function

    ''' <summary>Answers one request PDU for the bank of Slave; exception codes 01 function, 02 address, 03 value, 0B unknown slave.</summary>
    Private Function Bearbeiten(ByVal Slave As Byte, ByVal Anfrage() As Byte) As Byte()
        ' Fc is read before the Try; the request has at least one byte because the caller rejects
        ' lengths below 2.
        Dim Fc As Byte = Anfrage(0)
        Dim Antwort() As Byte = Nothing
        ' A unit id above 10 gets code 0B before any bank is touched, and its update flag stays
        ' unset.
        If Slave > MaxSlaves Then Return Ausnahme(Fc, &HB)
        If Array.IndexOf(New Byte() {1, 2, 3, 5, 6, 15, 16}, Fc) < 0 Then Return Ausnahme(Fc, 1)
        Try
            ' A PDU shorter than 5 bytes makes Wort throw IndexOutOfRangeException, which the
            ' Catch turns into code 03.
            Dim Adresse As Integer = Wort(Anfrage, 1)
            Dim Anzahl As Integer = Wort(Anfrage, 3)
            Select Case Fc
                Case 1, 2
                    ' Address plus count may reach 2001; for example, address 1995 with count 6
                    ' reads bits 1995 to 2000, while count 7 gives code 02.
                    If Anzahl < 1 OrElse Adresse + Anzahl > MAX_BIT + 1 Then Return Ausnahme(Fc, 2)
                    Dim Bits(,) As Boolean = If(Fc = 1, Coils, DiscreteInputs)
                    ' ReDim gives 2 + byte-count elements; element 0 is filled with Fc at the end.
                    ReDim Antwort(1 + (Anzahl + 7) \ 8)
                    Antwort(1) = CByte((Anzahl + 7) \ 8)
                    For i As Integer = 0 To Anzahl - 1
                        ' Bits are packed low bit first; with count 10 the answer has 2 data
                        ' bytes, and the bit at Adresse + 9 goes into Antwort(3), bit 1.
                        If Bits(Slave, Adresse + i) Then Antwort(2 + i \ 8) = Antwort(2 + i \ 8) Or CByte(1 << (i Mod 8))
                    Next
                Case 3
                    ' Address plus count may reach 126, so at most 126 registers; 2 * 126 = 252
                    ' still fits the byte-count byte.
                    If Anzahl < 1 OrElse Adresse + Anzahl > MAX_REG + 1 Then Return Ausnahme(Fc, 2)
                    ReDim Antwort(1 + 2 * Anzahl)
                    Antwort(1) = CByte(2 * Anzahl)
                    For i As Integer = 0 To Anzahl - 1
                        ' Each register is sent high byte first.
                        Antwort(2 + 2 * i) = CByte(Registers(Slave, Adresse + i) >> 8)
                        Antwort(3 + 2 * i) = CByte(Registers(Slave, Adresse + i) And &HFF)
                    Next
                Case 5
                    If Adresse > MAX_BIT Then Return Ausnahme(Fc, 2)
                    ' Only &HFF00 sets the coil; &H0000 and any other value clear it.
                    Coils(Slave, Adresse) = (Anzahl = &HFF00)
                Case 6
                    If Adresse > MAX_REG Then Return Ausnahme(Fc, 2)
                    Registers(Slave, Adresse) = CUShort(Anzahl)
                Case 15
                    If Anzahl < 1 OrElse Adresse + Anzahl > MAX_BIT + 1 Then Return Ausnahme(Fc, 2)
                    For i As Integer = 0 To Anzahl - 1
                        ' Coil data starts at Anfrage(6), after the function code, address, count
                        ' and the byte count in Anfrage(5), which is not read. If the data is too
                        ' short, the coils written before the end of the data keep their new
                        ' values and the reply is code 03.
                        Coils(Slave, Adresse + i) = ((Anfrage(6 + i \ 8) >> (i Mod 8)) And 1) = 1
                    Next
                Case 16
                    If Anzahl < 1 OrElse Adresse + Anzahl > MAX_REG + 1 Then Return Ausnahme(Fc, 2)
                    For i As Integer = 0 To Anzahl - 1
                        ' Each register takes two bytes, high byte first, starting at Anfrage(6).
                        Registers(Slave, Adresse + i) = CUShort(Wort(Anfrage, 6 + 2 * i))
                    Next
            End Select
        Catch ex As IndexOutOfRangeException
            Return Ausnahme(Fc, 3)
        End Try
        ' A write answers with its function code, address and count or value.
        If Antwort Is Nothing Then ReDim Antwort(4) : Array.Copy(Anfrage, Antwort, 5)
        Antwort(0) = Fc
        ' Set after every answered read or write; exception replies return earlier and leave the
        ' flag unchanged.
        UpdateSlaveRequest(Slave) = True
        Return Antwort
    End Function

End Class
