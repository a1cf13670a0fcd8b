Imports System.Net.Sockets
Imports System.Threading
Imports System.Management
Public Class Tcp_Client
    ''' <summary>
    ''' These backing fields are Shared, so every Tcp_Client instance reads and writes the same
    ''' address, port, options and connection.
    ''' </summary>
    Private Shared _Port As UShort = 502
    Private Shared _IP As String = "127.0.0.1"

    <System.ComponentModel.Description("IP")> _
    Public Property IP() As String
        Get
            Return _IP
        End Get
        Set(ByVal value As String)
            _IP = value
        End Set
    End Property

    <System.ComponentModel.Description("Port Nr.")> _
    Public Property Port() As UShort
        Get
            Return _Port
        End Get
        Set(ByVal value As UShort)
            _Port = value
        End Set
    End Property
    Private Shared _SendTimeout As Integer = 0
    <System.ComponentModel.Description("No Delay")> _
    Public Property SendTimeout() As Integer
        Get
            Return _SendTimeout
        End Get
        Set(ByVal value As Integer)
            _SendTimeout = value
        End Set
    End Property
    Private Shared _ExclusiveAddressUse As Boolean = False
    <System.ComponentModel.Description("No Delay")> _
    Public Property ExclusiveAddressUse() As Boolean
        Get
            Return _ExclusiveAddressUse
        End Get
        Set(ByVal value As Boolean)
            _ExclusiveAddressUse = value
        End Set
    End Property
    Private Shared _NoDelay As Boolean = False
    <System.ComponentModel.Description("No Delay")> _
    Public Property NoDelay() As Boolean
        Get
            Return _NoDelay
        End Get
        Set(ByVal value As Boolean)
            _NoDelay = value
        End Set
    End Property
    ''' <summary>
    ''' Connect always replaces this client with a new one before connecting.
    ''' </summary>
    Private Shared tcpClient As TcpClient = New TcpClient 'New connection
    Private MyStream As NetworkStream

    ''' <summary>
    ''' This flag gates Send, Receive and CloseConnection. It turns True only after Connect has
    ''' succeeded and the stream is set.
    ''' </summary>
    Private Shared _ClientOn As Boolean = False
    ReadOnly Property ClientOn() As Boolean
        Get
            Return _ClientOn
        End Get
    End Property

    Private SC As Thread = New Thread(AddressOf Connect) 'This is a thread for our connecting
    Private tempBuf() As Byte 'This is our temp array for bytes we receive

    ''' <summary>
    ''' The events are Shared and are raised on the connect/receive thread, not the UI thread.
    ''' Windows Forms handlers must marshal to the UI thread themselves.
    ''' </summary>
    Public Shared Event CannotConnect(ByVal IP As String, ByVal Port As UShort) 'This occurs if you cannot connect to the server (duh!! ;))
    Public Shared Event Connected(ByVal IP As String, ByVal Port As UShort) 'This occurs when you connect to the server or when an moutbounc is connected (client side)
    Public Shared Event Disconnected() 'This occurs when you or the server or when an inbounc is disconnected (client side)
    Public Shared Event Received(ByVal rcvBytes() As Byte) 'This occurs when you receive data from the server
    Public Shared Event Sent(ByVal n As Integer) 'This occurs when you send data to the server
    Public Shared Event Exception(ByVal ex As Exception) 'This occurs when there was an error

    ''' <summary>
    ''' This runs on the SC thread and stays inside Receive for as long as the connection lasts.
    ''' </summary>
    Private Sub Connect() 'This is the subroutine which handles the connecting to the server, it's only used once
        Try 'Oh oh errors, expect anything
            If tcpClient IsNot Nothing Then
                If tcpClient.Connected Then
                    tcpClient.Client.Disconnect(True)
                End If
                tcpClient.Close()
            End If
            tcpClient = New TcpClient()
            ' The options must be applied before Connect to take effect on this connection.
            tcpClient.SendTimeout = _SendTimeout
            tcpClient.ExclusiveAddressUse = _ExclusiveAddressUse
            tcpClient.NoDelay = _NoDelay
            tcpClient.Connect(_IP, _Port) 'Connect...

            MyStream = tcpClient.GetStream 'Set the inbounc's stream
            ' The stream and flag are set before Connected is raised, so a handler can call
            ' Send at once.
            _ClientOn = True 'Set client boolean
            RaiseEvent Connected(_IP, _Port) 'Raise connected event

            Receive() 'Start receiving from server
        Catch ex As SocketException
            RaiseEvent CannotConnect(_IP, _Port)
            RaiseEvent Exception(ex)
            Console.WriteLine("cannot connect: " + ex.Message + vbNewLine + " Error Code: " + ex.ErrorCode.ToString)
        Catch ex As Exception
            ' Disconnected is raised only if the failure came after a successful connect.
            If _ClientOn Then
                RaiseEvent Disconnected()
            End If
            RaiseEvent Exception(ex)
            Console.WriteLine("cannot connect: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Size &gt; 0 sends the first Size bytes. Zero or negative sends the whole array. If Size
    ''' is past the array end, Write throws and -3 is returned. Example: Send(10-byte array, 4)
    ''' returns 4.
    ''' </summary>
    Public Function Send(ByVal Bytes() As Byte, Optional ByVal Size As Integer = 0) As Integer 'Thread-Safe sending
        'Bytes = array of bytes, Size how many bytes are you interested in sending

        If _ClientOn = False Then Return -1 'Not initialized client
        Try
            If MyStream.CanWrite Then
                If Size > 0 Then
                    MyStream.Write(Bytes, 0, Size)
                    RaiseEvent Sent(Size)
                    Return Size 'Copied Size bytes
                Else
                    MyStream.Write(Bytes, 0, Bytes.Length)
                    RaiseEvent Sent(Bytes.Length)
                    Return Bytes.Length 'copied arr length bytes
                End If
            Else
                Console.WriteLine("cannot write data to this stream")
                CloseConnection()
                RaiseEvent Disconnected()
                Return -2 'Cannot write
            End If
        Catch ex As Exception
            RaiseEvent Exception(ex)
            Return -3 'Major error
        End Try

    End Function

    Private Sub Receive() 'Receiving part
        If _ClientOn = False Then Return
        Try
            ' This loop ends through an exception, including the thread abort from
            ' CloseConnection, or when this thread closes the connection itself.
            Do While True

                If MyStream.CanRead Then
                    'Thread safe reading, tested with small delayed systems and fast ones
                    If MyStream.DataAvailable Then
                        ' VB takes the upper bound here, so the buffer is ReceiveBufferSize +
                        ' 1 bytes, e.g. 8193 for 8192.
                        Dim myReadBuffer(tcpClient.ReceiveBufferSize) As Byte
                        Dim numberOfBytesRead As Integer = 0

                        ' Incoming message may be larger than the buffer size.
                        Dim v As Integer = 0
                        Do
                            ' ReadByte returns -1 at end of stream, which is skipped rather
                            ' than stored.
                            v = MyStream.ReadByte
                            If v > -1 And v < 256 Then
                                myReadBuffer(numberOfBytesRead) = CByte(v)
                                numberOfBytesRead += 1

                                ' When the buffer fills, the rest is read on the next pass and
                                ' raised as a separate Received event. There is no message
                                ' framing, so one send may arrive split or merged.
                                If numberOfBytesRead = myReadBuffer.Length Then
                                    Exit Do
                                End If
                            End If
                        Loop While MyStream.DataAvailable
                        'End of new code

                        tempBuf = New Byte(numberOfBytesRead - 1) {}
                        For a As Integer = 0 To numberOfBytesRead - 1
                            tempBuf(a) = myReadBuffer(a) 'We have received a new byte let's read it into tempBuf (now we know the length of this)
                        Next

                        ' tempBuf is a new array for each event, trimmed to the bytes actually
                        ' read.
                        RaiseEvent Received(tempBuf) 'Raise received event
                    End If
                Else 'This is a big problem, it has not been tested yet
                    Console.WriteLine("cannot read data from this stream")
                    CloseConnection()
                    RaiseEvent Disconnected()
                    Exit Do
                End If
                Thread.Sleep(1) 'Small sleep to prevent CPU-Overload, you can reduce it to ... maybe 25ms i've tested 1 for years and never found a CPU-Overload problem
                ' Readable with a zero-byte peek means the remote side closed. Peek leaves any
                ' real data for the next read.
                If tcpClient.Client.Poll(0, SelectMode.SelectRead) Then
                    Dim checkConn As Byte() = New Byte(0) {}
                    If tcpClient.Client.Receive(checkConn, SocketFlags.Peek) = 0 Then
                        'Client Disconnected
                        CloseConnection()
                        RaiseEvent Disconnected()
                        Exit Do
                    End If
                End If
            Loop 'Keep getting data until the socket has been closed
        Catch ex As Exception
            CloseConnection()
            RaiseEvent Disconnected()
            RaiseEvent Exception(ex)
        End Try
    End Sub

    Public Sub CloseConnection() 'Closing the connection
        ' Repeated calls do nothing once the client is off.
        If _ClientOn = False Then Return 'If we already have closed the connection for some reason you don't want anything in here
        Try
            ' The receive thread is aborted only when another thread closes the connection;
            ' when called from the receive thread, the rest of this Try still runs.
            If SC IsNot Nothing AndAlso SC IsNot Thread.CurrentThread Then
                SC.Abort()
            End If
            SC = Nothing
            MyStream.Dispose() 'Close stream
            tcpClient.Client.Disconnect(True)
            tcpClient.Client.Close()
            tcpClient.Close() 'Close socket
            tcpClient = Nothing
            _ClientOn = False 'Client off
            Console.WriteLine("Client off!")
        Catch
            ' The client is marked off even on failure, so OpenConnection can start again.
            _ClientOn = False
        End Try
    End Sub

    Public Sub OpenConnection() 'Open the connection, when you call connect you only do one connection, if you want to change IP/Port you can only reconnect by calling Open() again.
        ' To change IP or Port, call CloseConnection first.
        If _ClientOn = True Then Return
        Try
            SC = New Thread(AddressOf Connect) 'Don't allow more than one connect thread
            SC.IsBackground = True 'Use this in order to break if you're still thinking you're connected. This must be called before start!
            SC.Start() 'Start connect thread
        Catch
            ' If starting fails, a fresh thread is tried once more. A second failure reaches
            ' the caller.
            SC = New Thread(AddressOf Connect) 'Don't allow more than one connect thread
            SC.IsBackground = True 'Use this in order to break if you're still thinking you're connected. This must be called before start!
            SC.Start() 'Start connect thread
        End Try
    End Sub

End Class
