Option Strict Off
Option Explicit On

''' <summary>
''' The WiFi link to the measuring device through the TCP client myClient. WifiTCPClientConnected
''' follows the TCP connection; WifiConnected is set once the device has answered over it, and
''' then SendReceivePacket sends every exchange here. The device answers the same commands as over
''' USB; a reply may arrive in several pieces and is put together again.
''' </summary>
Module Wifi

    Private ReadOnly WifiEmpfang As New List(Of Byte)      ' bytes received since the last request

#Region "myClient Events"

    Public Sub myClientOnCannotConnect(ByVal IP As String, ByVal Port As UShort)
        WifiTCPClientConnected = False
    End Sub

    ''' <summary>A new TCP connection is offered to the device link (OpenWifiDevice in TrafficManager).</summary>
    Public Sub myClientOnConnected(ByVal IP As String, ByVal Port As UShort)
        WifiTryReconnect = False
        WifiTCPClientConnected = True
        WifiOpenRequest = True
    End Sub

    ''' <summary>With "Auto Connect nach Trennung" TrafficManager connects again every 10 s from now on.</summary>
    Public Sub myClientOnDisconnected()
        WifiReconnectTimer = Date.Now.Ticks
        WifiTryReconnect = True
        WifiTCPClientConnected = False
        OnWifiDisconnected()
    End Sub

    ''' <summary>Failures reach the link through CannotConnect, Disconnected and the reply length.</summary>
    Public Sub myClientOnException(ByVal ex As Exception)
    End Sub

    Public Sub myClientOnReceived(ByVal rcvBytes As Byte())
        SyncLock WifiEmpfang
            WifiEmpfang.AddRange(rcvBytes)
        End SyncLock
    End Sub

    Public Sub myClientOnSent(ByVal n As Integer)
    End Sub

#End Region

    ''' <summary>
    ''' The WiFi twin of SendReceivePacket: sends SendLength bytes and collects the reply pieces
    ''' until ReceiveLength bytes are there or ReceiveDelay ms have passed. ReceiveLength comes back
    ''' as the received length; returns 1 when a reply came (or none was awaited), 0 when nothing
    ''' came or the send failed.
    ''' </summary>
    Public Function WifiSendReceivePacket(ByVal SendData() As Byte, ByVal SendLength As Integer, ByVal ReceiveData() As Byte, ByRef ReceiveLength As Integer, ByVal SendDelay As Integer, ByVal ReceiveDelay As Integer) As Integer
        Dim ExpectedReceiveLength As Integer = ReceiveLength
        Dim Ende As Long
        ReceiveLength = 0
        WifiPacketBusy = True
        Try
            SyncLock WifiEmpfang
                WifiEmpfang.Clear()
            End SyncLock
            If myClient.Send(SendData, SendLength) <> SendLength Then Return 0
            If ExpectedReceiveLength = 0 Then Return 1

            Ende = Date.Now.Ticks + ReceiveDelay * 10000L
            Do
                SyncLock WifiEmpfang
                    If WifiEmpfang.Count >= ExpectedReceiveLength Or Date.Now.Ticks > Ende Then
                        ReceiveLength = Math.Min(WifiEmpfang.Count, ExpectedReceiveLength)
                        WifiEmpfang.CopyTo(0, ReceiveData, 0, ReceiveLength)
                        Exit Do
                    End If
                End SyncLock
                System.Threading.Thread.Sleep(1)
            Loop
            Return If(ReceiveLength > 0, 1, 0)
        Finally
            WifiPacketBusy = False
        End Try
    End Function

    ''' <summary>
    ''' Takes the device link over to WiFi when USB has lost the device and the TCP client is
    ''' connected: WifiConnected stays set only if the device answers its firmware version.
    ''' </summary>
    Public Sub OpenWifiDevice()
        If WifiConnected Or Not myClient.ClientOn Or USB.Fehler = 0 Then Exit Sub
        WifiConnected = True
        WifiConnected = WifiGetFirmwareversion()
    End Sub

    Public Sub CloseWifiDevice()
        WifiConnected = False
        myClient.CloseConnection()
    End Sub

    ''' <summary>Ends the automatic reconnecting of the TCP client (TrafficManager), for the exit.</summary>
    Public Sub CloseWifiCheckingThread()
        WifiTryReconnect = False
    End Sub

    ''' <summary>GetFirmwareversion over WiFi; True when the device answered.</summary>
    Public Function WifiGetFirmwareversion() As Boolean
        Dim OutBuffer(64) As Byte
        Dim InBuffer(64) As Byte
        Dim BytesRed As Integer = 4
        If Not WifiConnected Then Return False
        OutBuffer(0) = 0
        If WifiSendReceivePacket(OutBuffer, 1, InBuffer, BytesRed, 1000, 1000) <> 1 Or BytesRed <> 4 Or InBuffer(0) <> 0 Then Return False

        FirmwareVersionMSB = InBuffer(3)
        FirmwareVersionLSB = InBuffer(2)
        If FirmwareVersionMSB > 2 Or (FirmwareVersionMSB = 2 And FirmwareVersionLSB >= 19) Then
            Leerlaeufe = 240
        End If
        strFirmwareVersion = "Firmware Version:" & Str$(FirmwareVersionMSB) & "." & CStr(FirmwareVersionLSB)
        Return True
    End Function

    ''' <summary>GetSerialNr over WiFi.</summary>
    Public Sub WifiGetSerialNr()
        Dim OutBuffer(64) As Byte
        Dim InBuffer(64) As Byte
        Dim BytesRed As Integer = 9
        If Not WifiConnected Then Exit Sub
        OutBuffer(0) = 2
        If WifiSendReceivePacket(OutBuffer, 1, InBuffer, BytesRed, 1000, 1000) = 1 And BytesRed = 9 And InBuffer(0) = 2 Then
            strSerialNr = "Serial Nr.: " & Str$(InBuffer(2)) & InBuffer(3) & InBuffer(4) & InBuffer(5) & InBuffer(6) & InBuffer(7) & InBuffer(8)
        End If
    End Sub

End Module
