Option Strict On
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO

''' <summary>
''' Stands in for Microchip's MPUSB driver (mpusbapi.dll) together with the measuring device at
''' its end, as the program's module USB calls them. The device answers the requests of
''' device-protocol.md from a plain text file that the user writes: the path in the environment
''' variable GALNORIX_DEVICE, by default galnorix-device.txt in the home folder. The file is read
''' again when it changes; without it no device is attached (unplugged), so the open fails.
'''
''' File format, one entry a line, "#" starts a comment:
'''   firmware 3.75                  major.minor (default 3.75, the current poll)
'''   serial 1 2 3 4 5 6 7           the seven serial number bytes (default zeros)
'''   1 A 12.34 mm                   channel 1..6, type A or B, reading, unit mm or inch,
'''   2 B -1.2345 inch pressed       and "pressed" while its capture button is down
'''   3 21BIT 2560 mm z1             an adapter (AdapterGruppe): QUAD, BIN6, 21BIT, ANLOG or
'''                                  MITUTOYO, its raw data, and "z1"/"z2" while its Z inputs are on
''' A channel without a line is not connected. A 1 on a channel's zero line (bytes 1..4, 12, 13 of the
''' poll) zeroes it, as the device does: it reads 0 and from then on the file's reading less the one
''' it had at the zero. The WiFi module's lines (ap, modul, tcp) are read by MPUSBAPI.Wifi.vb.
''' </summary>
Partial Public Module MPUSBAPI

    Public Const MP_WRITE As Integer = 0
    Public Const MP_READ As Integer = 1
    Private Const VID_PID As String = "vid_04d8&pid_000c"

    Private ReadOnly Sperre As New Object
    Private Geladen As Date = Date.MinValue          ' write time of the file last read
    Private UsbAus As Boolean                        ' set by request AA until the file changes
    Private ReadOnly Offen As New List(Of Integer)
    Private NaechsterHandle As Integer
    Private Antwort As Byte()                        ' reply waiting on the IN pipe

    ' Contents of the device file.
    Private Major, Minor As Byte
    Private ReadOnly Serie(6) As Byte
    Private ReadOnly Typ(6) As Char
    Private ReadOnly Wert(6) As Double
    Private ReadOnly Inch(6) As Boolean
    Private ReadOnly Taste(6) As Boolean
    Private ReadOnly Adapter(6) As String             ' QUAD, BIN6, 21BIT, ANLOG, MITUTOYO or ""
    Private ReadOnly Modus(6) As Byte                 ' the range of an ANLOG adapter
    Private ReadOnly Z1(6), Z2(6) As Boolean
    Private ReadOnly Null(6) As Double               ' reading at the last zero: the channel shows Wert - Null

    ' Device state set by requests.
    Private Skip As Byte
    Private WifiAn As Boolean
    ''' <summary>The switching outputs 1..6 as the 76 or 91 request sets them (bytes 1..4, 12, 13).</summary>
    Public ReadOnly Ausgaenge(6) As Byte

    Private Function Datei() As String
        Dim Pfad As String = Environment.GetEnvironmentVariable("GALNORIX_DEVICE")
        If String.IsNullOrEmpty(Pfad) Then Pfad = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "galnorix-device.txt")
        Return Pfad
    End Function

    ''' <summary>Reads the file when it is new or changed; True while the device is attached.</summary>
    Private Function Angeschlossen() As Boolean
        Dim Pfad As String = Datei()
        If Not File.Exists(Pfad) Then
            Geladen = Date.MinValue
            Offen.Clear()
            Return False
        End If
        Dim Zeit As Date = File.GetLastWriteTimeUtc(Pfad)
        If Zeit <> Geladen Then
            Dim Zeilen() As String
            Try
                Zeilen = File.ReadAllLines(Pfad)
            Catch ex As IOException
                Return Not UsbAus                    ' still being written: keep the last contents
            End Try
            Major = 3 : Minor = 75
            Array.Clear(Serie, 0, 7) : Array.Clear(Typ, 0, 7) : Array.Clear(Taste, 0, 7) : Array.Clear(Adapter, 0, 7)
            For Each Zeile As String In Zeilen
                Dim t() As String = Zeile.Split("#"c)(0).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                Dim K As Integer
                If t.Length = 0 Then Continue For
                Try
                    If t(0).ToLowerInvariant() = "firmware" Then
                        Dim v() As String = t(1).Split("."c)
                        Major = Byte.Parse(v(0)) : Minor = Byte.Parse(v(1))
                    ElseIf t(0).ToLowerInvariant() = "serial" Then
                        For i As Integer = 0 To 6
                            Serie(i) = Byte.Parse(t(i + 1))
                        Next
                    ElseIf Integer.TryParse(t(0), K) AndAlso K >= 1 AndAlso K <= 6 AndAlso t.Length >= 4 Then
                        Dim Art As String = t(1).ToUpperInvariant()
                        Adapter(K) = If(Art.Length > 1, Art, "")
                        Typ(K) = If(Art = "MITUTOYO", "C"c, If(Art.Length > 1, "A"c, Art(0)))
                        Byte.TryParse(t(3), Modus(K))
                        Z1(K) = Array.IndexOf(t, "z1") > 3
                        Z2(K) = Array.IndexOf(t, "z2") > 3
                        Wert(K) = Double.Parse(t(2), CultureInfo.InvariantCulture)
                        Inch(K) = t(3).ToLowerInvariant() = "inch"
                        Taste(K) = t.Length > 4 AndAlso t(4).ToLowerInvariant() = "pressed"
                    End If
                Catch ex As Exception                    ' a line that does not parse is left out
                End Try
            Next
            WifiLesen(Zeilen)                        ' the WiFi module's lines (MPUSBAPI.Wifi.vb)
            Geladen = Zeit
            UsbAus = False
        End If
        If UsbAus Then Offen.Clear()
        Return Not UsbAus
    End Function

    Private Function Da(ByVal K As Integer) As Boolean
        Return Typ(K) = "A"c Or Typ(K) = "B"c Or Typ(K) = "C"c
    End Function

    ''' <summary>The lowest n bits of x in reverse order.</summary>
    Private Function Umkehren(ByVal x As Long, ByVal n As Integer) As Long
        Dim r As Long
        For i As Integer = 0 To n - 1
            r = (r << 1) Or ((x >> i) And 1)
        Next
        Return r
    End Function

    ''' <summary>
    ''' The eight bytes g0..g7 of a channel in the data reply. Type A: g3..g5 hold T bit-reversed,
    ''' T23 = 1 with the count inverted for a positive reading, T23 = 0 with the count for a
    ''' negative one, 1.27/1024 mm or 0.05/1024 inch a count. Type B: g4..g7 hold T bit-reversed,
    ''' T26 mm, T25 half a thousandth, T24 minus, T23..0 six BCD digits (mm/100 or inch/1000).
    ''' Bit 0 of g7 (T31 for B) marks fresh data. The reading counts from the channel's zero point.
    ''' </summary>
    Private Function Gruppe(ByVal K As Integer) As Byte()
        Dim g(7) As Byte
        Dim T, V As Long
        Dim W As Double = Wert(K) - Null(K)
        If Typ(K) = "A"c Then
            Dim n As Long = CLng(Math.Round(W * 1024 / If(Inch(K), 0.05, 1.27)))
            T = If(n >= 0, &H800000L Or (Not n And &H7FFFFFL), -n And &H7FFFFFL)
            V = Umkehren(T, 24)
            g(3) = CByte(V >> 16) : g(4) = CByte((V >> 8) And &HFF) : g(5) = CByte(V And &HFF)
        ElseIf Typ(K) = "B"c Then
            Dim n As Long = CLng(Math.Round(Math.Abs(W) * If(Inch(K), 2000, 100)))
            If Inch(K) Then T = (n Mod 2) << 25 : n \= 2 Else T = 1L << 26
            If W < 0 Then T = T Or (1L << 24)
            For i As Integer = 0 To 5
                T = T Or ((n Mod 10) << (4 * i)) : n \= 10
            Next
            V = Umkehren(T, 32)
            g(4) = CByte(V >> 24) : g(5) = CByte((V >> 16) And &HFF) : g(6) = CByte((V >> 8) And &HFF) : g(7) = CByte(V And &HFF)
        End If
        If Adapter(K) <> "" Then g = AdapterGruppe(K)
        If Da(K) Then g(7) = g(7) Or CByte(1)
        Return g
    End Function

    ''' <summary>
    ''' The eight bytes of an adapter channel as the decoders of STEUERFUNKTION read them. QUAD,
    ''' 21BIT, BIN6 and ANLOG (channel type A): g1 g2 the adapter id 55 85, 55 83, 55 8D or 55 8B;
    ''' g3..g5 the 24 bits T bit-reversed: QUAD the count (24-bit two's complement), 21BIT the count
    ''' (21 bits), ANLOG the converter count, BIN6 the reading in hundredths mm or half thousandths
    ''' inch (T23 inch, T20 minus, T19..0 the value); g0 the status: bit 1 z1 and bit 0 z2 (BIN6: bit
    ''' 0 its Z, bit 4 its encoder attached), for ANLOG the range 0..3 (the unit's place of the file).
    ''' MITUTOYO (channel type C): the nibbles N1..N16, two a byte from g0 on, each bit-reversed, as
    ''' TypMitutoyo reads them: N1 8 (instrument attached), N2 the Z inputs, N7 the sign (8 minus),
    ''' N8..N13 six digits, N14 the decimals (2 mm, 4 inch), N15 the unit (1 inch), N16 1 the id.
    ''' </summary>
    Private Function AdapterGruppe(ByVal K As Integer) As Byte()
        Dim g(7) As Byte
        Dim n As Long = CLng(Math.Round(Wert(K)))
        Dim T As Long
        Select Case Adapter(K)
            Case "QUAD" : T = n And &HFFFFFFL : g(2) = &H85
            Case "21BIT" : T = n And &H1FFFFFL : g(2) = &H83
            Case "ANLOG" : T = n And &HFFFFFFL : g(2) = &H8B
            Case "BIN6"
                T = CLng(Math.Round(Math.Abs(Wert(K)) * If(Inch(K), 2000, 100))) And &HFFFFFL
                If Inch(K) Then T = T Or &H800000L
                If Wert(K) < 0 Then T = T Or &H100000L
                g(2) = &H8D
            Case "MITUTOYO"
                Dim Nibble(16) As Long
                Nibble(1) = 8
                Nibble(2) = If(Z1(K), 4, 0) Or If(Z2(K), 8, 0)
                Nibble(7) = If(Wert(K) < 0, 8, 0)
                Nibble(14) = If(Inch(K), 4, 2)
                Dim Ziffern As Long = CLng(Math.Round(Math.Abs(Wert(K)) * 10 ^ Nibble(14)))
                For i As Integer = 13 To 8 Step -1
                    Nibble(i) = Ziffern Mod 10 : Ziffern \= 10
                Next
                Nibble(15) = If(Inch(K), 1, 0)
                Nibble(16) = 1
                For j As Integer = 0 To 7
                    g(j) = CByte(Umkehren((Nibble(2 * j + 2) << 4) Or Nibble(2 * j + 1), 8))
                Next
                Return g
        End Select
        Dim V As Long = Umkehren(T, 24)
        g(1) = &H55
        g(3) = CByte(V >> 16) : g(4) = CByte((V >> 8) And &HFF) : g(5) = CByte(V And &HFF)
        Select Case Adapter(K)
            Case "ANLOG" : g(0) = Modus(K)
            Case "BIN6" : g(0) = CByte(If(Z1(K), &H11, &H10))
            Case Else : g(0) = CByte(If(Z1(K), 2, 0) Or If(Z2(K), 1, 0))
        End Select
        Return g
    End Function

    ''' <summary>The device's reply to one request, Nothing where it sends none.</summary>
    Private Function Anfrage(ByVal d() As Byte) As Byte()
        Dim r As New List(Of Byte) From {d(0), 0}
        If d(0) = &H76 Or d(0) = &H91 Then
            For K As Integer = 1 To Math.Min(6, d.Length - 8)
                Ausgaenge(K) = d(If(K <= 4, K, K + 7))
                ' 1 on the zero line zeroes the channel: it reads 0 and counts from there
                If Ausgaenge(K) = 1 Then Null(K) = Wert(K)
            Next
        End If
        Select Case d(0)
            Case &H0
                r.AddRange({Minor, Major})
            Case &H2
                r.AddRange(Serie)
            Case &H46, &H48
                For K As Integer = 1 To 6
                    If d(0) = &H46 Then
                        r.Add(CByte(If(Typ(K) = "A"c, 24, If(Typ(K) = "B"c, 32, If(Typ(K) = "C"c, 64, 255)))))
                    Else
                        r.Add(CByte(If(Typ(K) = "A"c, 48, If(Typ(K) = "B"c, 28, If(Typ(K) = "C"c, 64, 0)))))
                    End If
                Next
                If d(0) = &H46 Then r.Add(6)
            Case &H81
                r.Add(CByte(If(WifiAn, &HAA, 0)))
            Case &H82, &H83
                WifiAn = d(0) = &H82
                WifiSchalten()
                r.Add(d(0))
            Case &H51
                r.Add(Skip)
            Case &H52
                Skip = d(2)
                r.RemoveAt(1)
            Case &H47, &H50, &H76
                r.RemoveAt(1)
            Case &HFF
                Skip = 0
                r.RemoveAt(1)
            Case &HAA
                UsbAus = True
                Return Nothing
            Case &H75, &H91
                Dim Cap As Integer = &HFF
                For K As Integer = 1 To 6
                    If Da(K) And Taste(K) Then Cap = Cap And Not (1 << (K - 1))
                Next
                r.Add(CByte(Cap))
                r.AddRange(New Byte(9) {})                       ' speed capture start/end, S1, S2: no tachometer
                For K As Integer = 1 To 6
                    r.Add(CByte(If(Da(K), 1, 0)))                ' channel read (triggered)
                Next
            Case &H77
                Dim g(6)() As Byte
                For K As Integer = 1 To 6
                    g(K) = Gruppe(K)
                Next
                For K As Integer = 1 To 6
                    If Major >= 3 Then r.AddRange(g(K)) Else r.AddRange(New ArraySegment(Of Byte)(g(K), 0, 6))
                Next
                If Major < 3 Then
                    For K As Integer = 1 To 6
                        r.AddRange(New ArraySegment(Of Byte)(g(K), 4, 4))
                    Next
                End If
            Case &H78 To &H7F, &H84                     ' the WiFi module and the flash (MPUSBAPI.Wifi.vb)
                WifiModul(d, r)
            Case Else
                Return Nothing
        End Select
        Return r.ToArray()
    End Function

    Public Function MPUSBGetDeviceCount(ByVal pVID_PID As String) As Integer
        SyncLock Sperre
            Return If(Angeschlossen() AndAlso String.Equals(pVID_PID, VID_PID, StringComparison.OrdinalIgnoreCase), 1, 0)
        End SyncLock
    End Function

    ''' <summary>A pipe handle of the attached device, -1 (INVALID_HANDLE_VALUE) if there is none.</summary>
    Public Function MPUSBOpen(ByVal instance As Integer, ByVal pVID_PID As String, ByVal pEP As String, ByVal dwDir As Integer, ByVal dwReserved As Integer) As Integer
        If instance <> 0 OrElse MPUSBGetDeviceCount(pVID_PID) = 0 Then Return -1
        SyncLock Sperre
            NaechsterHandle += 1
            Offen.Add(NaechsterHandle)
            Return NaechsterHandle
        End SyncLock
    End Function

    Public Function MPUSBClose(ByVal handle As Integer) As Integer
        SyncLock Sperre
            Return If(Offen.Remove(handle), 1, 0)
        End SyncLock
    End Function

    ''' <summary>Hands a request to the device; 1 on success, 0 when the handle or device is gone.</summary>
    Public Function MPUSBWrite(ByVal handle As Integer, ByVal pData() As Byte, ByVal dwLen As Integer, ByRef pLength As Integer, ByVal dwMilliseconds As Integer) As Integer
        SyncLock Sperre
            pLength = 0
            If Not Angeschlossen() OrElse Not Offen.Contains(handle) OrElse dwLen < 1 Then Return 0
            Dim d(Math.Max(dwLen, 3) - 1) As Byte
            Array.Copy(pData, d, dwLen)
            Antwort = Anfrage(d)
            pLength = dwLen
            Return 1
        End SyncLock
    End Function

    ''' <summary>
    ''' Takes up to dwLen bytes of the waiting reply into pData; without a reply it waits
    ''' dwMilliseconds and fails (0), as the driver does on a timeout.
    ''' </summary>
    Public Function MPUSBRead(ByVal handle As Integer, ByVal pData() As Byte, ByVal dwLen As Integer, ByRef pLength As Integer, ByVal dwMilliseconds As Integer) As Integer
        pLength = 0
        SyncLock Sperre
            If Angeschlossen() AndAlso Offen.Contains(handle) AndAlso Antwort IsNot Nothing Then
                pLength = Math.Min(dwLen, Antwort.Length)
                Array.Copy(Antwort, pData, pLength)
                Antwort = Nothing
                Return 1
            End If
        End SyncLock
        Threading.Thread.Sleep(dwMilliseconds)
        Return 0
    End Function

End Module
