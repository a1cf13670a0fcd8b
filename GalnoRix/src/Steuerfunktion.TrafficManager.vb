' Coordinates traffic over a USB or Wifi link through flags and timers shared across the module.
' TrafficManager is a dispatcher guarded against re-entry: it may retry the Wifi connection and
' open the Wifi device, then runs at most one receive-and-process or type request. The disconnect
' handlers only set flags. WifiOnlinePicSelector steps an index through 0 to 3 at a timed pace.
Partial Module STEUERFUNKTION

    Private Sub WifiOnlinePicSelector(Optional ByVal ms_Pause As Integer = 1000)
        ' Ticks count 100 ns, so ms_Pause * 10000 converts milliseconds to ticks; the default of
        ' 1000 ms is 10,000,000 ticks.
        If Date.Now.Ticks > WifiOnlinePicTimer + ms_Pause * 10000 Then
            WifiOnlinePicTimer = Date.Now.Ticks
            WifiOnlinePicIndex += 1
            If WifiOnlinePicIndex > 3 Then WifiOnlinePicIndex = 0
        End If
    End Sub

    Public Sub OnUSBDisconnected()
        USBhasbeenDisconnected = True
    End Sub

    Public Sub OnUSBConnected()

    End Sub
    Public Sub OnWifiDisconnected()
        WifihasbeenDisconnected = True
    End Sub

    Public Sub TrafficManager()
        Dim Busy As Boolean = False
        If ShutDownProgram Then Exit Sub
        ' Every exit path below clears this flag first; if one did not, all later calls would stop
        ' here.
        If TrafficManagerBusy Then Exit Sub
        TrafficManagerBusy = True

        ' 100,000,000 ticks is 10 seconds, so reconnect attempts are at least that far apart.
        If WifiClientReAutoConnect AndAlso WifiTryReconnect AndAlso Date.Now.Ticks > WifiReconnectTimer + 100000000L Then
            CloseWifiDevice()
            System.Threading.Thread.Sleep(300)
            WifiReconnectTimer = Date.Now.Ticks
            frmWifiTCPClient.MyWifiClientConnect()
        End If

        If WifiOpenRequest Then
            OpenWifiDevice()
            WifiOpenRequest = False
        End If

        ' With a USB error and no Wifi, the USB device is closed and detected again. With Wifi,
        ' dispatch matches Case 0, except that PacketBusy also blocks.
        Select Case USB.Fehler
            Case >= 1
                If Not WifiConnected Then
                    CloseMPUSBDevice()
                    System.Threading.Thread.Sleep(400)
                    intReport = 1
                    IsUSBconnected()
                    TrafficManagerBusy = False
                    Exit Sub
                Else
                    intReport = 0
                    Busy = TypBusy Or ZeroBusy Or EmfangenBusy _
                    Or InitialisierenSysBusy Or WifiPacketBusy Or PacketBusy
                    If Busy Then
                        TrafficManagerBusy = False
                        Exit Sub
                    End If

                    If EmfangenRequest Then
                        Emfangen()
                        Verarbeiten()
                        ' While EmfangenBusy is still set, the request stays pending and is
                        ' retried on a later call.
                        If Not EmfangenBusy Then EmfangenRequest = False
                        TrafficManagerBusy = False
                        Exit Sub
                    ElseIf TypRequest Then
                        Typ()
                        If Not TypBusy Then TypRequest = False
                        TrafficManagerBusy = False
                        Exit Sub
                    End If
                End If


            Case 0
                intReport = 0
                Busy = TypBusy Or ZeroBusy _
                Or EmfangenBusy Or InitialisierenSysBusy Or WifiPacketBusy
                If Busy Then
                    TrafficManagerBusy = False
                    Exit Sub
                End If

                If EmfangenRequest Then
                    Emfangen()
                    Verarbeiten()
                    If Not EmfangenBusy Then EmfangenRequest = False
                    TrafficManagerBusy = False
                    Exit Sub
                ElseIf TypRequest Then
                    Typ()
                    If Not TypBusy Then TypRequest = False
                    TrafficManagerBusy = False
                    Exit Sub
                End If
        End Select
        ' Reached when no request is pending or when USB.Fehler is negative.
        TrafficManagerBusy = False
    End Sub

End Module
