Option Strict On
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' The WiFi module on the measuring device, part of the device stand-in MPUSBAPI: a module with
''' the ESP8266 AT command set. Over USB the program sends it AT text (79 or 7C, or 7A into the send
''' buffer and 7B) and fetches its answer in 60-byte pieces (78, the highest piece first); the device
''' keeps the module's init script in its flash (7D writes a 64-byte block, with &amp;H80 two blocks
''' from the send buffer; 7E reads one) and replays it to the module on 7F. While WiFi is on (82)
''' the module serves the device on a TCP port of this machine (127.0.0.1): the requests of the USB
''' link, and the poll 90 with its 67-byte reply (layout R, then the six 8-byte channel groups).
'''
''' Lines of the device file for the module:
'''   ap NAME BSSID RSSI CHANNEL ENC   an access point in range (ENC 0 open, 1 WEP, 2 WPA, 3 WPA2,
'''                                    4 WPA/WPA2); AT+CWJAP joins it by its name
'''   modul TEXT                       a line of the module's version (AT+GMR)
'''   tcp PORT                         the port on which the module serves the device
''' The settings the module is given (AT+NAME=...) are answered to its queries (AT+NAME?).
''' </summary>
Partial Public Module MPUSBAPI

    ' From the device file.
    Private ReadOnly Zugangspunkte As New List(Of String())   ' name, bssid, rssi, channel, enc
    Private ReadOnly ModulVersion As New List(Of String)
    Private TcpPort As Integer

    ' State of the module and of the device's buffer and flash.
    Private ReadOnly Einstellungen As New Dictionary(Of String, String)   ' by name without _CUR/_DEF
    Private DHCP As Integer                          ' bit 0 soft AP, bit 1 station
    Private Verbunden As String()                    ' the access point joined
    Private ModulAntwort As Byte()                   ' the module's answer, not yet fetched
    Private ModulTeil As Integer                     ' its next 60-byte piece
    Private ReadOnly Puffer(255) As Byte             ' send buffer (7A)
    Private ReadOnly Flash(127)() As Byte            ' 64-byte blocks, FF when erased
    Private Server As TcpListener
    Private Kunde As TcpClient

    ''' <summary>The module's lines of the device file (called when the file is read).</summary>
    Private Sub WifiLesen(ByVal Zeilen() As String)
        Zugangspunkte.Clear() : ModulVersion.Clear() : TcpPort = 0
        For Each Zeile As String In Zeilen
            Dim w() As String = Zeile.Split("#"c)(0).Trim().Split(New Char() {" "c, ControlChars.Tab}, 2, StringSplitOptions.RemoveEmptyEntries)
            If w.Length < 2 Then Continue For
            Select Case w(0).ToLowerInvariant()
                Case "ap"
                    Dim v() As String = w(1).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                    If v.Length >= 5 Then Zugangspunkte.Add(v)
                Case "modul"
                    ModulVersion.Add(w(1).Trim())
                Case "tcp"
                    Integer.TryParse(w(1), TcpPort)
            End Select
        Next
        WifiSchalten()
    End Sub

    ''' <summary>Starts or stops the module's TCP server as WiFi (82/83) and the tcp line say.</summary>
    Private Sub WifiSchalten()
        Dim Port As Integer = If(WifiAn, TcpPort, 0)
        If Server IsNot Nothing AndAlso CType(Server.LocalEndpoint, IPEndPoint).Port = Port Then Exit Sub
        If Server IsNot Nothing Then
            Server.Stop()
            If Kunde IsNot Nothing Then Kunde.Close()
            Server = Nothing
        End If
        If Port = 0 Then Exit Sub
        Server = New TcpListener(IPAddress.Loopback, Port)
        Try
            Server.Start()
        Catch ex As SocketException                          ' the port is taken: no server
            Server = Nothing
            Exit Sub
        End Try
        Dim t As New Thread(AddressOf Bedienen) With {.IsBackground = True}
        t.Start(Server)
    End Sub

    ''' <summary>Serves one client at a time: each read is one request, answered as over USB.</summary>
    Private Sub Bedienen(ByVal o As Object)
        Dim Hoerer As TcpListener = CType(o, TcpListener)
        Dim d(255) As Byte
        Try
            Do
                Dim c As TcpClient = Hoerer.AcceptTcpClient()
                SyncLock Sperre
                    Kunde = c
                End SyncLock
                Try
                    Do
                        Dim n As Integer = c.GetStream().Read(d, 0, d.Length)
                        If n <= 0 Then Exit Do
                        Dim Antwort As Byte()
                        SyncLock Sperre
                            If Hoerer IsNot Server OrElse Not File.Exists(Datei()) Then Exit Do
                            Angeschlossen()                  ' reads the device file again when it changed
                            Antwort = TcpAnfrage(d, n)
                        End SyncLock
                        If Antwort IsNot Nothing Then c.GetStream().Write(Antwort, 0, Antwort.Length)
                    Loop
                Catch ex As IOException                      ' the client went away
                Finally
                    SyncLock Sperre
                        Kunde = Nothing
                    End SyncLock
                    c.Close()
                End Try
            Loop
        Catch ex As SocketException                          ' the server was stopped
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
        End Try
    End Sub

    ''' <summary>A request over TCP: the poll 90, else the device's reply as over USB.</summary>
    Private Function TcpAnfrage(ByVal d() As Byte, ByVal n As Integer) As Byte()
        Dim q(Math.Max(n, 15) - 1) As Byte
        Array.Copy(d, q, n)
        If q(0) <> &H90 Then Return Anfrage(q)
        ' 90 0F z1..z6 t1..t6 F: the zero lines sit in bytes 2..7.
        For K As Integer = 1 To 6
            Ausgaenge(K) = q(K + 1)
        Next
        Dim r As New List(Of Byte) From {&H90, 0}
        r.AddRange(New ArraySegment(Of Byte)(Anfrage(New Byte() {&H75, 0, 0}), 2, 17))
        For K As Integer = 1 To 6
            r.AddRange(Gruppe(K))
        Next
        Return r.ToArray()
    End Function

    ''' <summary>The requests 78..7F and 84 that reach the module or the flash; r holds [cmd, 0].</summary>
    Private Sub WifiModul(ByVal d() As Byte, ByVal r As List(Of Byte))
        Select Case d(0)
            Case &H78
                Dim Teil(61) As Byte
                If ModulAntwort IsNot Nothing Then
                    Dim von As Integer = 60 * ModulTeil
                    Array.Copy(ModulAntwort, von, Teil, 0, Math.Min(60, ModulAntwort.Length - von))
                    Teil(60) = CByte(ModulAntwort.Length)
                    Teil(61) = CByte(ModulTeil << 4)
                    ModulTeil -= 1
                    If ModulTeil < 0 Then ModulAntwort = Nothing
                End If
                r.AddRange(Teil)
            Case &H79, &H7C                          ' [cmd, bytes sent, text, CR, LF]
                ModulSenden(Encoding.ASCII.GetString(d, 2, Math.Max(0, Math.Min(d(1), d.Length) - 2)))
                r.Add(0)
            Case &H7A                                ' [7A, count + 3, offset, bytes]
                Array.Copy(d, 3, Puffer, d(2), Math.Max(0, Math.Min(Math.Min(d(1), d.Length) - 3, 256 - d(2))))
                r.AddRange(New Byte(1) {})
            Case &H7B                                ' [7B, 4, length, AA for 115200]
                ModulSenden(Encoding.ASCII.GetString(Puffer, 0, d(2)))
                r.AddRange(New Byte(1) {})
            Case &H7D                                ' [7D, 64, index, 61 bytes]
                Dim b As Integer = d(2) And &H3F
                If (d(2) And &H80) <> 0 Then
                    Array.Copy(Puffer, 0, Block(b), 0, 64)
                    Array.Copy(Puffer, 64, Block(b + 1), 0, 64)
                Else
                    Array.Copy(d, 3, Block(b), 0, Math.Min(61, d.Length - 3))
                End If
                r.AddRange(New Byte(1) {})
            Case &H7E                                ' index: bytes 0..60 of the block, index + 128: bytes 61..63
                r.Add(0)
                If d(2) < 128 Then r.AddRange(New ArraySegment(Of Byte)(Block(d(2)), 0, 61)) Else r.AddRange(New ArraySegment(Of Byte)(Block(d(2) - 128), 61, 3))
                r.AddRange(New Byte(63 - r.Count) {})
            Case &H7F                                ' the init script, slot k in blocks 2k and 2k+1
                For k As Integer = 0 To 9
                    Dim Slot(127) As Byte
                    Array.Copy(Block(2 * k), Slot, 64)
                    Array.Copy(Block(2 * k + 1), 0, Slot, 64, 64)
                    Dim Ende As Integer = Array.FindIndex(Slot, Function(x) x = 0 Or x = 10 Or x = 13 Or x = 255)
                    If Ende = 0 Then Exit For
                    ModulSenden(Encoding.ASCII.GetString(Slot, 0, If(Ende < 0, 128, Ende)))
                Next
                ModulAntwort = Nothing
            Case &H84
                r.AddRange(New Byte(3) {})
        End Select
    End Sub

    Private Function Block(ByVal i As Integer) As Byte()
        If Flash(i) Is Nothing Then
            Flash(i) = New Byte(63) {}
            For j As Integer = 0 To 63
                Flash(i)(j) = &HFF
            Next
        End If
        Return Flash(i)
    End Function

    ''' <summary>Hands a command to the module; its answer waits for 78. Without WiFi the module is off.</summary>
    Private Sub ModulSenden(ByVal Befehl As String)
        If Not WifiAn Then Exit Sub
        Dim Text As String = Modul(Befehl.TrimEnd(ControlChars.Cr, ControlChars.Lf)) & vbCrLf
        ModulAntwort = Encoding.ASCII.GetBytes(Text.Substring(0, Math.Min(Text.Length, 240)))
        ModulTeil = (ModulAntwort.Length - 1) \ 60
    End Sub

    ''' <summary>The module's answer to one AT command: the echo, the reply lines, OK or ERROR.</summary>
    Private Function Modul(ByVal Befehl As String) As String
        Dim a As New StringBuilder(Befehl & vbCrLf)
        If Befehl = "AT" Then Return a.Append("OK").ToString()
        If Not Befehl.StartsWith("AT+") Then Return a.Append("ERROR").ToString()
        Dim Name As String = Befehl.Substring(3)
        Dim Wert As String = Nothing
        Dim Frage As Boolean = Name.EndsWith("?")
        If Frage Then Name = Name.TrimEnd("?"c)
        If Name.Contains("=") Then
            Wert = Name.Substring(Name.IndexOf("="c) + 1)
            Name = Name.Substring(0, Name.IndexOf("="c))
        End If
        Dim Basis As String = Name.Replace("_CUR", "").Replace("_DEF", "")

        If Frage Then
            Select Case Basis
                Case "CWJAP"
                    If Verbunden Is Nothing Then
                        a.Append("No AP" & vbCrLf)
                    Else
                        a.AppendFormat("+{0}:""{1}"",""{2}"",{3},{4}" & vbCrLf, Name, Verbunden(0), Verbunden(1), Verbunden(3), Verbunden(2))
                    End If
                Case "CWDHCP"
                    a.AppendFormat("+{0}:{1}" & vbCrLf, Name, DHCP)
                Case Else
                    If Not Einstellungen.ContainsKey(Basis) Then Return a.Append("ERROR").ToString()
                    Dim v As String = Einstellungen(Basis)
                    If Basis = "CIPSTA" Or Basis = "CIPAP" Then
                        ' "ip","gateway","mask": one line each
                        Dim Teile() As String = v.Split(","c)
                        For i As Integer = 0 To 2
                            a.AppendFormat("+{0}:{1}:{2}" & vbCrLf, Name, {"ip", "gateway", "netmask"}(i), Teile(Math.Min(i, Teile.Length - 1)))
                        Next
                    Else
                        ' CWDHCPS is set with the enable flag before lease, start and end; it answers without it
                        If Basis = "CWDHCPS" Then v = v.Substring(v.IndexOf(","c) + 1)
                        a.AppendFormat("+{0}:{1}" & vbCrLf, Name, v)
                    End If
            End Select
        ElseIf Wert IsNot Nothing Then
            Select Case Basis
                Case "CWJAP"
                    ' "ssid","password"[,"bssid"]: an access point in range of that name (and bssid)
                    Dim v() As String = Wert.Replace("""", "").Split(","c)
                    Verbunden = Zugangspunkte.Find(Function(z) z(0) = v(0) AndAlso (v.Length < 3 OrElse String.Equals(z(1), v(2), StringComparison.OrdinalIgnoreCase)))
                    If Verbunden Is Nothing Then Return a.Append("+" & Name & ":3" & vbCrLf & "FAIL").ToString()
                    a.Append("WIFI CONNECTED" & vbCrLf & "WIFI GOT IP" & vbCrLf)
                Case "CWDHCP"
                    ' mode (0 soft AP, 1 station, 2 both), enable
                    Dim v() As String = Wert.Split(","c)
                    Dim Bits As Integer = {1, 2, 3}(Math.Min(2, CInt(Val(v(0)))))
                    DHCP = If(v.Length > 1 AndAlso v(1) = "1", DHCP Or Bits, DHCP And Not Bits)
                Case Else
                    Einstellungen(Basis) = Wert
            End Select
        Else
            Select Case Basis
                Case "GMR"
                    For Each l As String In ModulVersion
                        a.Append(l & vbCrLf)
                    Next
                Case "CWLAP"
                    For Each z As String() In Zugangspunkte
                        a.AppendFormat("+CWLAP:({0},""{1}"",{2},""{3}"",{4})" & vbCrLf, z(4), z(0), z(2), z(1), z(3))
                    Next
                Case "CWLIF"
                Case "CIPSTATUS"
                    ' 2 got IP, 3 TCP link open, 5 not connected; a link: id, type, remote ip and port, local port, server
                    If Kunde IsNot Nothing Then
                        Dim Ende As IPEndPoint = CType(Kunde.Client.RemoteEndPoint, IPEndPoint)
                        a.Append("STATUS:3" & vbCrLf)
                        a.AppendFormat("+CIPSTATUS:0,""TCP"",""{0}"",{1},{2},1" & vbCrLf, Ende.Address, Ende.Port, TcpPort)
                    Else
                        a.Append("STATUS:" & If(Verbunden Is Nothing, 5, 2) & vbCrLf)
                    End If
                Case Else
                    Return a.Append("ERROR").ToString()
            End Select
        End If
        Return a.Append("OK").ToString()
    End Function

End Module
