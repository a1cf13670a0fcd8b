Option Strict Off
Option Explicit On

''' <summary>
''' The USB link to the measuring device through Microchip's MPUSB driver. The callers open the
''' pipes before and close them after each exchange (USBOffen stays False). Fehler counts the
''' failed opens and exchanges since the device last answered: 0 while it is attached, above 0
''' when it is lost. While WifiConnected every exchange goes over WiFi instead.
''' </summary>
Module USB

    Private Const vid_pid As String = "vid_04d8&pid_000c"      ' Microchip's vendor id and the driver's default product id
    Private Const out_pipe As String = "\MCHP_EP1"
    Private Const in_pipe As String = "\MCHP_EP1"
    Private Const INVALID_HANDLE_VALUE As Integer = -1

    Public Fehler As Integer
    Public myInPipe As Integer = INVALID_HANDLE_VALUE
    Public myOutPipe As Integer = INVALID_HANDLE_VALUE

    ''' <summary>Start state: no pipe open, no error counted.</summary>
    Public Sub Initialize()
        CloseMPUSBDevice()
        Fehler = 0
    End Sub

    ''' <summary>
    ''' Opens both pipes of the first attached device. Success clears Fehler; failure leaves both
    ''' pipes at -1 and counts an error.
    ''' </summary>
    Public Sub OpenMPUSBDevice()
        CloseMPUSBDevice()
        If MPUSBGetDeviceCount(vid_pid) > 0 Then
            myOutPipe = MPUSBOpen(0, vid_pid, out_pipe, MP_WRITE, 0)
            myInPipe = MPUSBOpen(0, vid_pid, in_pipe, MP_READ, 0)
        End If
        If myOutPipe <> INVALID_HANDLE_VALUE And myInPipe <> INVALID_HANDLE_VALUE Then
            Fehler = 0
        Else
            CloseMPUSBDevice()
            FehlerZaehlen()
        End If
    End Sub

    Public Sub CloseMPUSBDevice()
        If myOutPipe <> INVALID_HANDLE_VALUE Then MPUSBClose(myOutPipe)
        If myInPipe <> INVALID_HANDLE_VALUE Then MPUSBClose(myInPipe)
        myOutPipe = INVALID_HANDLE_VALUE
        myInPipe = INVALID_HANDLE_VALUE
    End Sub

    ''' <summary>
    ''' Sends SendLength bytes and reads the reply. ReceiveLength goes in as the expected length
    ''' (0: no reply awaited) and comes back as the received one, which the callers check. Returns 1
    ''' when the exchange went through, 0 when it failed (counted in Fehler).
    ''' </summary>
    Public Function SendReceivePacket(ByVal SendData() As Byte, ByVal SendLength As Integer, ByVal ReceiveData() As Byte, ByRef ReceiveLength As Integer, ByVal SendDelay As Integer, ByVal ReceiveDelay As Integer) As Integer
        If WifiConnected Then Return WifiSendReceivePacket(SendData, SendLength, ReceiveData, ReceiveLength, SendDelay, ReceiveDelay)

        Dim ExpectedReceiveLength As Integer = ReceiveLength
        Dim SentDataLength As Integer
        ReceiveLength = 0
        If myOutPipe = INVALID_HANDLE_VALUE Or myInPipe = INVALID_HANDLE_VALUE Then Return 0

        If MPUSBWrite(myOutPipe, SendData, SendLength, SentDataLength, SendDelay) = 1 Then
            If ExpectedReceiveLength = 0 Then Return 1
            If MPUSBRead(myInPipe, ReceiveData, ExpectedReceiveLength, ReceiveLength, ReceiveDelay) = 1 Then Return 1
        End If
        FehlerZaehlen()
        Return 0
    End Function

    ''' <summary>Probes the device after a loss: reopens it and closes it again unless USBOffen.</summary>
    Public Sub IsUSBconnected()
        OpenMPUSBDevice()
        If Fehler = 0 Then OnUSBConnected()
        If USBOffen = False Then CloseMPUSBDevice()
    End Sub

    ''' <summary>The first error after a working link reports the device as disconnected.</summary>
    Private Sub FehlerZaehlen()
        If Fehler = 0 Then OnUSBDisconnected()
        Fehler += 1
    End Sub

End Module
