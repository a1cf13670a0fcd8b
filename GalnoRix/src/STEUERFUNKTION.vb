' Decodes raw channel bytes, received into the shared buffers emf_A and emf_B, into display
' strings for up to six measuring channels. Each decoder handles one transmission format: three-
' or four-byte values, a sign and unit code word, and for some formats a status byte carrying
' zero-button bits and an error counter. Before each call the caller must set the byte counter (nA
' or nB) to the start of a channel's value and set einheitTypA to the unit. Each decoder maps that
' counter to a channel index and writes per-channel state such as DisplayDigits and button flags.
' Button handling compares the current bit with an _Old copy that is saved at the end of each
' call, so a reset fires once per edge and only if calls for a channel happen in sequence.
Partial Module STEUERFUNKTION
    ''' <summary>
    ''' Seven entries, indexes 0 to 6, which leaves one slot for each channel 1 to 6 plus index 0.
    ''' </summary>
    Public typKanal() As Byte = New Byte(6) {}
    Public typKanal1AB, typKanal2AB, typKanal3AB, typKanal4AB, typKanal5AB, typKanal6AB As String

    ''' <summary>
    ''' Each of the six per-channel type strings starts as "255" until it is assigned.
    ''' </summary>
    Public typKanal1 As String = "255"
    Public typKanal2 As String = "255"
    Public typKanal3 As String = "255"
    Public typKanal4 As String = "255"
    Public typKanal5 As String = "255"
    Public typKanal6 As String = "255"
    Public kanalfertig As String = ""
    Public emf_Capture As Byte = 255
    ''' <summary>
    ''' Declared with upper bound 64, so it holds 65 bytes (0..64). The A-family decoders read from
    ''' nA-3 up to nA+2, so for the last channel (nA = 35) they touch indexes 32 to 37.
    ''' </summary>
    Public emf_A(64) As Byte
    ''' <summary>
    ''' Declared with upper bound 25, so it holds 26 bytes. TypB reads nB to nB+3, so for the last
    ''' channel (nB = 22) it reads up to index 25, the last element.
    ''' </summary>
    Public emf_B(25) As Byte
    ''' <summary>
    ''' The decoders compare this string exactly with "mm", "inch" or "°". Any other text skips unit
    ''' scaling entirely.
    ''' </summary>
    Public einheitTypA As String 'ruft das Datenformat vom Kanal ab (inch oder mm)
    Public einheitTypB As String
    ''' <summary>
    ''' The decoders recognise only 5, 11, 17, 23, 29 and 35 (channel = (nA + 1) / 6). Any other
    ''' value leaves the channel index at 0.
    ''' </summary>
    Public nA As Short 'Kanalzähler für Dataformat
    ''' <summary>
    ''' TypB recognises only 2, 6, 10, 14, 18 and 22 (channel = (nB + 2) / 4). Any other value
    ''' leaves the channel index at 0.
    ''' </summary>
    Public nB As Short 'Kanalzähler für Dataformat
    ''' <summary>
    ''' TypB and TypBIN6 set this to the text "True" when the value arrives in mm and "False" when
    ''' it arrives in inch.
    ''' </summary>
    Public SetoptUnits As String
    Public OldestChannel(6) As Integer
    Public AllesOk As Byte 'Grüne Lampe
    Public KanalForceTimer As Long 'repeats to Force Data Channels to GalnoRix
    Public DisconnectTimer As Long
    Public DetectCaptureForce As Boolean = False
    Public TrafficTimer As Long
    Private USBhasbeenDisconnected As Boolean
    Private WifihasbeenDisconnected As Boolean

    Private WifiOnlinePicTimer As Long  ' Ausrufezeichen im WIFI Online Modus anzeigen (Offline Aufnahmen oder Error Log)
    Private WifiOnlinePicIndex As Byte

    ''' <summary>
    ''' Only delegates to Typ, so any setup happens there.
    ''' </summary>
    Public Sub Initialisieren()
        Call Typ()
    End Sub

    ''' <summary>
    ''' Builds the text for one type-B channel from four bytes at emf_B(nB). With Approx = 1, Units
    ''' chooses the mm text (True) or the inch text (False). With Approx = 0 the value is returned
    ''' in its transmitted unit. Any other Approx returns an empty string unless the channel has a
    ''' rotary assigned.
    ''' </summary>
    Public Function TypB(ByVal Approx As Byte, ByVal Units As Boolean) As String
        Dim Wert As String = "" 'mit +/- Zeichen
        Dim Wert1 As String 'ohne +/- Zeichen
        Dim Wert2 As String 'ohne +/- Zeichen
        Dim Rotary As String 'für Rotary
        Dim Zeichen As String
        Dim ZeichenRot As String
        Dim Vorzeichen As String = ""
        Dim WertCapture As String
        Dim Decimalpoint As String

        ' The four bytes are joined into one string. All later steps pick single characters from
        ' it and test them for "1", so it is handled as a string of bit characters.
        WertCapture = BinByte(emf_B(nB)) & BinByte(emf_B(nB + 1)) & BinByte(emf_B(nB + 2)) & BinByte(emf_B(nB + 3))
        WertCapture = ReverseIt(WertCapture, 35)
        Dim x As Integer
        ' The four-byte stride gives channel = (nB + 2) / 4, for example nB = 10 gives channel 3.
        Select Case nB
            Case 2
                x = 1 'X-Achse  Kanal a2
            Case 6
                x = 2 'Y-Achse Kanal a
            Case 10
                x = 3 'Z-Achse Kanal a
            Case 14
                x = 4 'Kanal 4
            Case 18
                x = 5 '
            Case 22
                x = 6 '
        End Select

        ' Seven digits is the default width. The rotary branch at the end may raise it to 8 or 11.
        Variable.DisplayDigits(x) = 7

        ' Characters 5 to 8 form the code word. Within it, character 4 is the sign, character 3 is
        ' the extra half-thousandth flag and character 2 selects mm.
        Dim KODWORT As String = Mid(WertCapture, 5, 4) '4Byte Kopfübertragung Massangaben
        If Mid(KODWORT, 4, 1) = "1" Then 'Bit 3 überträgt das Vorzeichen
            Vorzeichen = "-"
        Else
            Vorzeichen = ""
        End If

        ' The 0.0005 offset is added only in the inch branch. The mm branch ignores this flag.
        If Mid(KODWORT, 3, 1) = "1" Then
            Decimalpoint = "0.0005"
        Else
            Decimalpoint = "0"
        End If


        ' Characters 9 to 32 hold the magnitude, which BcdSplit turns into a digit string. The
        ' divisions that follow depend on VB converting between String and Double implicitly.
        WertCapture = Mid(WertCapture, 9, 24)
        WertCapture = BcdSplit(WertCapture)
        ' In mm the value counts hundredths. For example, a magnitude of 12345 gives 123.45 mm,
        ' and 123.45 / 25.4 = 4.8602… shown as about "4.8602 inch".
        If Mid(KODWORT, 2, 1) = "1" Then 'beim Typ B fix in mm übertragen
            SetoptUnits = "True"
            WertCapture = WertCapture / 100
            WertCapture = ValIP(WertCapture).ToString("####0.00")
            Zeichen = " mm"
            Wert1 = WertCapture & Zeichen
            Wert2 = Roundneu((WertCapture / 25.4), 4)
            Wert2 = ValIP(Wert2).ToString("####0.000#") & " inch"
        Else
            SetoptUnits = "False"
            ' In inch the value counts thousandths, plus 0.0005 when the flag is set. For example,
            ' 1234 with the flag gives 1.2345 inch, and 1.2345 × 25.4 = 31.356 gives "31.36 mm".
            WertCapture = WertCapture / 1000 + (ValIP(Decimalpoint))
            WertCapture = ValIP(WertCapture).ToString("####0.000#") 'Wert formatieren
            Zeichen = " inch"
            Wert2 = WertCapture & Zeichen
            Wert1 = Roundneu((WertCapture * 25.4), 2)
            Wert1 = ValIP(Wert1).ToString("####0.00") & " mm"
        End If

        ' The sign is kept apart from the magnitude and only prepended here, so both unit texts
        ' stay unsigned until one is chosen.
        Select Case Approx
            Case Is = 1
                If Units Then
                    Wert = Vorzeichen & Wert1
                End If
                If Not Units Then
                    Wert = Vorzeichen & Wert2
                End If
            Case Is = 0
                Wert = Vorzeichen & WertCapture & Zeichen
        End Select

        'Optional zusätzliche Information der Rotary für andere Typ
        Dim Zahl As Double

        'Graddivisions for MAX427
        ZeichenRot = " °"
        ' The angle is always computed from the mm text Wert1, whichever unit was transmitted or
        ' requested. It is used only if the channel has a rotary enabled.
        Zahl = ValIP(Wert1) * RotaryResolutionValue(x) * 100 * RotaryFaktor(x)
        Rotary = Zahl.ToString("####0.0000") & ZeichenRot
        ' When a rotary is assigned, the angle text replaces any length text chosen above. The
        ' sign is kept, and DisplayDigits widens to 11 for DMS display or 8 otherwise.
        If RotaryEnabled(x) Then     'Check ob die Rotary dem Device zugewiesen ist.
            If RotaryDMSEnabled(x) Then
                Variable.DisplayDigits(x) = 11
            Else
                Variable.DisplayDigits(x) = 8
            End If
            Wert = Vorzeichen & Rotary
        End If
        Return Wert
    End Function

    ''' <summary>
    ''' Decodes a three-byte type-A channel at emf_A(nA) into a signed value. It scales the value by
    ''' einheitTypA and formats it through the TypAFormat helpers.
    ''' </summary>
    Public Function TypA() As String
        Dim Wert As String = ""
        Dim Vorzeichen As String = ""
        Dim Wert1 As String
        Dim x As Integer

        Wert1 = BinByte(emf_A(nA)) & BinByte(emf_A(nA + 1)) & BinByte(emf_A(nA + 2))

        ' The six-byte stride gives channel = (nA + 1) / 6, for example nA = 17 gives channel 3.
        Select Case nA
            Case Is = 5
                x = 1 'X-Achse  Kanal a2
            Case Is = 11
                x = 2 'Y-Achse Kanal a
            Case Is = 17
                x = 3 'Z-Achse Kanal a
            Case Is = 23
                x = 4 'Kanal 4
            Case Is = 29
                x = 5 '
            Case Is = 35
                x = 6 '
        End Select
        ' A channel with a rotary enabled keeps whatever digit width it already had, unless the
        ' degree branch below sets it.
        If Not Variable.RotaryEnabled(x) Then
            Variable.DisplayDigits(x) = 7
        End If

        'Wert rückwärts lesen, alle Bit umdrehen und addieren um Nachkommastelle heraus zu finden
        Wert1 = ReverseIt(Wert1, 60) 'brauche nur 24Bit, die Komma frage ist aus dem Steuerbyte
        ' Only the first 24 characters after reversing carry the value.
        Wert1 = Mid(Wert1, 1, 24)

        ' A leading "1" means the bits are inverted and the value is positive. A leading "0"
        ' leaves the bits as they are and marks the value negative.
        If Mid(Wert1, 1, 1) = "1" Then 'ist Bit 32 aktiv dann alle Bits einzeln umdrehen
            Wert1 = Invert(Wert1) 'ergibt Wert und Nachkommastelle
        Else
            Vorzeichen = "-"
        End If

        'BinToDez
        Wert = BintoDez(Wert1)

        ' Each count is 0.001240234375 mm, which is exactly 25.4 times the inch step below. For
        ' example, 1000 counts give 1.240234375 mm.
        If einheitTypA = "mm" Then
            Wert = Roundneu(Wert * 0.001240234375, 13)
            Wert = TypAFormatmm(Wert)
        End If
        If einheitTypA = "inch" Then
            ' Each count is 0.000048828125 inch, so 1000 counts give 0.048828125 inch.
            Wert = Roundneu(Wert * 0.0000488281250000, 13)
            Wert = TypAFormatInch(Wert)
        End If
        ' Degrees use the mm step times the channel's rotary factor. The result is formatted with
        ' that channel's rotary resolution, and the digit width is 11 for DMS display or 8
        ' otherwise.
        If einheitTypA = "°" Then
            If Variable.RotaryDMSEnabled(x) Then
                Variable.DisplayDigits(x) = 11
            Else
                Variable.DisplayDigits(x) = 8
            End If
            Wert = Roundneu(Wert * 0.001240234375 * Variable.RotaryFaktor(x), 13)
            Wert = TypAFormatdeg(Wert, Variable.RotaryResolutionValue(x))
        End If

        ' If einheitTypA matches none of the three units, the unscaled decimal count is returned
        ' with its sign.
        Return Vorzeichen & Wert
    End Function

    ''' <summary>
    ''' Decodes a three-byte value at emf_A(nA) together with the status byte three positions
    ''' earlier. The status byte's first character is a zero button that can trigger a one-shot
    ''' channel reset.
    ''' </summary>
    Public Function TypBIN6(ByVal Approx As Byte, ByVal Units As Boolean) As String
        Dim Wert As String = "" 'mit +/- Zeichen
        Dim Wert1 As String 'ohne +/- Zeichen
        Dim Wert2 As String 'ohne +/- Zeichen
        Dim Rotary As String 'für Rotary
        Dim Zeichen As String
        Dim ZeichenRot As String
        Dim Vorzeichen As String = ""
        Dim WertCapture As String
        Dim KODWORT As String
        Dim AdapterError As String
        Dim x As Integer

        WertCapture = BinByte(emf_A(nA)) & BinByte(emf_A(nA + 1)) & BinByte(emf_A(nA + 2))
        WertCapture = ReverseIt(WertCapture, 35)
        ' The status byte sits three bytes before the value, so it is emf_A(2) for the first
        ' channel.
        AdapterError = BinByte(emf_A(nA - 3))
        AdapterError = ReverseIt(AdapterError, 35)

        Select Case nA 'Kanalzähler
            Case Is = 5
                x = 1 'X-Achse  Kanal a2
            Case Is = 11
                x = 2 'Y-Achse Kanal a
            Case Is = 17
                x = 3 'Z-Achse Kanal a
            Case Is = 23
                x = 4 'Kanal 4
            Case Is = 29
                x = 5 '
            Case Is = 35
                x = 6 '
        End Select


        ' The status text is kept per channel, so the button test below reads it back from
        ' AdapterErrorCode(x).
        AdapterErrorCode(x) = AdapterError

        'Bit Buttons
        If Mid(AdapterErrorCode(x), 1, 1) = "1" Then 'Buttons Zero
            BIN6Z_IN(x) = True

        Else

            ' The reset fires on the release edge: the bit is now "0" while the stored previous
            ' state was True, and only while controlled zeroing is armed. Arming is then cleared
            ' and the Done flag is set, so one press gives one reset.
            BIN6Z_IN(x) = False
            If BIN6ZgesteuertesNullen(x) Then
                If BIN6Z_IN_Old(x) = True Then
                    frmProzessor.Reset(x)
                    frmOffsets.FormUpdate()
                    BIN6ZgesteuertesNullenDone(x) = True
                    BIN6ZgesteuertesNullen(x) = False
                    Beep()
                End If
            End If
        End If

        If Not Variable.RotaryEnabled(x) Then
            Variable.DisplayDigits(x) = 7
        End If

        ' Here the code word is the first four characters. Character 4 is the sign and character 1
        ' is the unit ("0" = mm).
        KODWORT = Mid(WertCapture, 1, 4) '4Byte Kopfübertragung Massangaben
        If Mid(KODWORT, 4, 1) = "1" Then 'Bit 3 überträgt das Vorzeichen
            Vorzeichen = "-"
        Else
            Vorzeichen = ""
        End If

        ' The magnitude occupies the next 20 characters, 5 to 24, and is converted to a plain
        ' decimal count.
        WertCapture = Mid(WertCapture, 5, 20)
        WertCapture = BintoDez(WertCapture)

        ' In mm the count is hundredths, for example 12345 gives 123.45 mm. The inch text is then
        ' derived by dividing by 25.4.
        If Mid(KODWORT, 1, 1) = "0" Then 'beim Typ B fix in mm übertragen
            SetoptUnits = "True"
            WertCapture = WertCapture / 100
            WertCapture = ValIP(WertCapture).ToString("####0.00")
            Zeichen = " mm"
            Wert1 = WertCapture & Zeichen
            Wert2 = Roundneu((WertCapture / 25.4), 4)
            Wert2 = ValIP(Wert2).ToString("####0.000#") & " inch"
        Else
            SetoptUnits = "False"
            ' In inch the count is in steps of 1/2000. For example, 2469 gives 1.2345 inch, which
            ' converts to 31.36 mm.
            WertCapture = WertCapture / 2000
            WertCapture = ValIP(WertCapture).ToString("####0.000#")
            Zeichen = " inch"
            Wert2 = WertCapture & Zeichen
            Wert1 = Roundneu((WertCapture * 25.4), 2)
            Wert1 = ValIP(Wert1).ToString("####0.00") & " mm"
        End If

        Select Case Approx
            Case Is = 1
                If Units Then
                    Wert = Vorzeichen & Wert1
                End If
                If Not Units Then
                    Wert = Vorzeichen & Wert2
                End If
            Case Is = 0
                Wert = Vorzeichen & WertCapture & Zeichen
        End Select

        'Optional zusätzliche Information der Rotary für andere Typ
        Dim Zahl As Double

        'Graddivisions for MAX427
        ZeichenRot = " °"
        ' As in TypB, the angle is derived from the mm text and replaces the length text only when
        ' the channel's rotary is enabled.
        Zahl = ValIP(Wert1) * RotaryResolutionValue(x) * 100 * RotaryFaktor(x)
        Rotary = Zahl.ToString("####0.0000") & ZeichenRot
        If RotaryEnabled(x) Then     'Check ob die Rotary dem Device zugewiesen ist.
            If RotaryDMSEnabled(x) Then
                Variable.DisplayDigits(x) = 11
            Else
                Variable.DisplayDigits(x) = 8
            End If
            Wert = Vorzeichen & Rotary
        End If
        '====================
        BIN6Z_IN_Old(x) = BIN6Z_IN(x)

        ' BIN6Z_IN_Old was saved just before this line. Skipping that save would make the release
        ' edge fire again, or never, on the next call.
        Return Wert
    End Function

    ''' <summary>
    ''' Decodes a 21-bit signed value at emf_A(nA) with a status byte at nA-3. The status byte holds
    ''' an overflow counter and two zero buttons, each of which can trigger a reset on its press
    ''' edge.
    ''' </summary>
    Public Function Typ21BIT(ByVal Units As Boolean) As String
        Dim Wert As String = "" 'mit +/- Zeichen
        Dim Wert1 As String 'Einheit
        Dim WertCapture As String
        Dim AdapterError As String
        Dim x As Integer
        Dim Zahl As Double

        WertCapture = BinByte(emf_A(nA)) & BinByte(emf_A(nA + 1)) & BinByte(emf_A(nA + 2))
        WertCapture = ReverseIt(WertCapture, 35)
        AdapterError = BinByte(emf_A(nA - 3))
        AdapterError = ReverseIt(AdapterError, 35)

        Select Case nA 'Kanalzähler
            Case Is = 5
                x = 1 'X-Achse  Kanal a2
            Case Is = 11
                x = 2 'Y-Achse Kanal a
            Case Is = 17
                x = 3 'Z-Achse Kanal a
            Case Is = 23
                x = 4 'Kanal 4
            Case Is = 29
                x = 5 '
            Case Is = 35
                x = 6 '
        End Select

        AdapterErrorCode(x) = AdapterError

        ' The status characters from position 3 onward are read as a decimal error counter for the
        ' channel.
        IgagingErrorCounter(x) = BintoDez(Mid(AdapterErrorCode(x), 3, 8)) 'ÜberlaufCounter Fehlermeldung

        'Buttons Bit6
        If Mid(AdapterErrorCode(x), 2, 1) = "1" Then 'Buttons Zero 2
            ' Button Z1 (character 2) resets on the press edge: the bit is now "1" after being
            ' False, and only while Z1-controlled zeroing is armed. Arming is then cleared and
            ' Done is set.
            IgagingZ1_IN(x) = True
            If IgagingZ1gesteuertesNullen(x) Then
                If IgagingZ1_IN_Old(x) = False Then
                    frmProzessor.Reset(x)
                    frmOffsets.FormUpdate()
                    IgagingZ1gesteuertesNullenDone(x) = True
                    IgagingZ1gesteuertesNullen(x) = False
                    Beep()
                End If
            End If
        Else
            IgagingZ1_IN(x) = False
        End If

        'Buttons Bit 7
        If Mid(AdapterErrorCode(x), 1, 1) = "1" Then 'Buttons Zero 1
            ' Button Z2 (character 1) follows the same press-edge rule, with its own arming and
            ' Done flags.
            IgagingZ2_IN(x) = True
            If IgagingZ2gesteuertesNullen(x) Then
                If IgagingZ2_IN_Old(x) = False Then
                    frmProzessor.Reset(x)
                    frmOffsets.FormUpdate()
                    IgagingZ2gesteuertesNullenDone(x) = True
                    IgagingZ2gesteuertesNullen(x) = False
                    Beep()
                End If
            End If
        Else
            IgagingZ2_IN(x) = False
        End If

        Dim confirm As Double

        'TYP-A  3 BYTE
        WertCapture = Mid(WertCapture, 1, 24)
        WertCapture = BintoDez(WertCapture)
        confirm = WertCapture
        ' The first matching case wins. Counts up to 1048576 stay positive and anything larger has
        ' 2097152 subtracted, so 2097151 becomes -1.
        Select Case confirm
            Case Is <= 1048576 'Positiv
                Zahl = confirm
            Case Is > 1045876 'Negativ
                Zahl = (confirm - 2097152)
        End Select

        Select Case einheitTypA
            Case "mm"
                Wert1 = " mm"
                ' Each count is 0.009921875 mm, which is 25.4 / 2560, so 2560 counts give 25.40
                ' mm.
                Zahl = Zahl * 0.009921875 'metric
                Variable.IgagingFormat(x) = "####0.00"
                Wert = Zahl.ToString(Variable.IgagingFormat(x)) & Wert1
                Variable.DisplayDigits(x) = 7
            Case "inch"
                Wert1 = " inch"
                ' There are 2560 counts per inch, so 2560 counts give "1.0000 inch".
                Zahl = Zahl / 2560 'inch
                Variable.IgagingFormat(x) = "####0.0000"
                Wert = Zahl.ToString(Variable.IgagingFormat(x)) & Wert1
                Variable.DisplayDigits(x) = 8
            Case "°"
                Wert1 = " °"
                ' Degrees multiply the signed count by the rotary resolution and the rotary
                ' factor.
                Zahl = Zahl * Variable.RotaryResolutionValue(x) * Variable.RotaryFaktor(x)
                Variable.IgagingFormat(x) = "####0.0000"
                Wert = Zahl.ToString(Variable.IgagingFormat(x)) & Wert1
                If Variable.RotaryDMSEnabled(x) Then
                    Variable.DisplayDigits(x) = 11
                Else
                    Variable.DisplayDigits(x) = 8
                End If
        End Select

        '====================
        IgagingZ1_IN_Old(x) = IgagingZ1_IN(x)
        ' Both previous button states are saved only after the decode, so the edge checks on the
        ' next call compare against this call's bits.
        IgagingZ2_IN_Old(x) = IgagingZ2_IN(x)
        Return Wert
    End Function

    ''' <summary>
    ''' Decodes a 24-bit signed quadrature count at emf_A(nA) with a status byte at nA-3. It scales
    ''' the count by the channel's QAResolution setting and handles two zero buttons, one on the
    ''' press edge and one on the release edge.
    ''' </summary>
    Public Function TypQUAD(ByVal Units As Boolean) As String
        Dim Wert As String = "" 'mit +/- Zeichen
        Dim Wert1 As String 'Einheit
        Dim WertCapture As String
        Dim AdapterError As String
        Dim x As Integer
        Dim Zahl As Double

        WertCapture = BinByte(emf_A(nA)) & BinByte(emf_A(nA + 1)) & BinByte(emf_A(nA + 2))
        WertCapture = ReverseIt(WertCapture, 35)
        AdapterError = BinByte(emf_A(nA - 3))
        AdapterError = ReverseIt(AdapterError, 35)

        Select Case nA 'Kanalzähler
            Case Is = 5
                x = 1 'X-Achse  Kanal a2
            Case Is = 11
                x = 2 'Y-Achse Kanal a
            Case Is = 17
                x = 3 'Z-Achse Kanal a
            Case Is = 23
                x = 4 'Kanal 4
            Case Is = 29
                x = 5 '
            Case Is = 35
                x = 6 '
        End Select

        AdapterErrorCode(x) = AdapterError

        ' The status characters from position 3 onward form the channel's error counter.
        QAErrorCounter(x) = BintoDez(Mid(AdapterErrorCode(x), 3, 8)) 'ÜberlaufCounter Fehlermeldung

        'Buttons Bit6
        If Mid(AdapterErrorCode(x), 2, 1) = "1" Then 'Buttons Zero  "10000000"
            ' Bit 6 (character 2) resets the channel on the press edge, while the stored previous
            ' state is False, if QAZ zeroing is armed.
            QAZ_IN(x) = True
            'Bit6 für gesteuertes Nullen
            If QAZgesteuertesNullen(x) Then
                If QAZ_IN_Old(x) = False Then
                    frmProzessor.Reset(x)
                    frmOffsets.FormUpdate()
                    QAZgesteuertesNullenDone(x) = True
                    QAZgesteuertesNullen(x) = False
                    Beep()
                End If
            End If
        Else
            QAZ_IN(x) = False
        End If

        'Buttons Bit7
        If Mid(AdapterErrorCode(x), 1, 1) = "1" Then 'Buttons Zero -
            QANEGZ_IN(x) = True
        Else
            ' Bit 7 (character 1) resets on the release edge: the bit is now "0" after having been
            ' True, if QANEGZ zeroing is armed.
            QANEGZ_IN(x) = False
            If QANEGZgesteuertesNullen(x) Then
                If QANEGZ_IN_Old(x) = True Then
                    frmProzessor.Reset(x)
                    frmOffsets.FormUpdate()
                    QANEGZgesteuertesNullenDone(x) = True
                    QANEGZgesteuertesNullen(x) = False
                    Beep()
                End If
            End If

        End If


        Dim confirm As Double
        'TYP-A  3 BYTE
        WertCapture = Mid(WertCapture, 1, 24)
        WertCapture = BintoDez(WertCapture)
        confirm = WertCapture
        ' Counts up to 8388608 stay positive and larger ones have 16777216 subtracted, so 16777215
        ' becomes -1.
        Select Case confirm
            Case Is <= 8388608 'Positiv
                Zahl = confirm
            Case Is > 8388608 'Negativ
                Zahl = (confirm - 16777216)
        End Select

        Select Case einheitTypA
            Case "mm"
                Wert1 = " mm"
                ' Each mm divisor is counts per mm. For example, resolution 2 divides by 1000, so
                ' 5000 counts give "5.000 mm". Setting 14 and unlisted settings leave the text
                ' empty and DisplayDigits unchanged.
                Select Case QAResolution(x)
                    Case 0
                        Zahl = (Zahl / 10000)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 1
                        Zahl = (Zahl / 2000)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 2
                        Zahl = (Zahl / 1000)
                        Variable.QAFormat(x) = "####0.000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 3
                        Zahl = (Zahl / 200)
                        Variable.QAFormat(x) = "####0.000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 4
                        Zahl = (Zahl / 125)
                        Variable.QAFormat(x) = "####0.000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 5
                        Zahl = (Zahl / 100)
                        Variable.QAFormat(x) = "####0.000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 6
                        Zahl = (Zahl / 62.5)
                        Variable.QAFormat(x) = "####0.000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 7
                        Zahl = (Zahl / 50)
                        Variable.QAFormat(x) = "####0.000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 8
                        Zahl = (Zahl / 40)
                        Variable.QAFormat(x) = "####0.000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 9
                        Zahl = (Zahl / 25)
                        Variable.QAFormat(x) = "####0.000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 10
                        Zahl = (Zahl / 20)
                        Variable.QAFormat(x) = "####0.00"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 11
                        Zahl = (Zahl / 10)
                        Variable.QAFormat(x) = "####0.00"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 12
                        Zahl = (Zahl / 5)
                        Variable.QAFormat(x) = "####0.00"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 13
                        Zahl = (Zahl / 2.5)
                        Variable.QAFormat(x) = "####0.00"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 7
                    Case 15
                        ' The user resolution multiplies counts/1000. For example, 0.5 with 4000
                        ' counts gives 2.0000 mm, with four decimals because the factor is below
                        ' 1.
                        Zahl = Variable.QAUserResolution(x) * (Zahl / 1000)
                        Select Case Variable.QAUserResolution(x)
                            Case Is < 1
                                Variable.QAFormat(x) = "####0.0000"
                                Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                                Variable.DisplayDigits(x) = 8
                            Case Is < 10
                                Variable.QAFormat(x) = "####0.000"
                                Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                                Variable.DisplayDigits(x) = 7
                            Case Else
                                Variable.QAFormat(x) = "####0.00"
                                Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                                Variable.DisplayDigits(x) = 7
                        End Select
                End Select
            Case "inch"
                Wert1 = " inch"
                ' Every inch divisor is the mm divisor for the same setting times 25.4. For
                ' example, setting 0 uses 10000 × 25.4 = 254000, so 254000 counts give "1.000000
                ' inch".
                Select Case QAResolution(x)
                    Case 0
                        Zahl = (Zahl / 254000)
                        Variable.QAFormat(x) = "####0.000000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 9
                    Case 1
                        Zahl = (Zahl / 50800)
                        Variable.QAFormat(x) = "####0.000000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 9
                    Case 2
                        Zahl = (Zahl / 25400)
                        Variable.QAFormat(x) = "####0.00000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 3
                        Zahl = (Zahl / 5080)
                        Variable.QAFormat(x) = "####0.00000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 4
                        Zahl = (Zahl / 3175)
                        Variable.QAFormat(x) = "####0.00000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 5
                        Zahl = (Zahl / 2540)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 6
                        Zahl = (Zahl / 1587.5)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 7
                        Zahl = (Zahl / 1270)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 8
                        Zahl = (Zahl / 1016)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 9
                        Zahl = (Zahl / 635)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 10
                        Zahl = (Zahl / 508)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 11
                        Zahl = (Zahl / 254)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 12
                        Zahl = (Zahl / 127)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 13
                        Zahl = (Zahl / 63.5)
                        Variable.QAFormat(x) = "####0.0000"
                        Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                        Variable.DisplayDigits(x) = 8
                    Case 15
                        ' Same user factor as the mm case, divided by 25400 instead of 1000, so
                        ' the two units stay 25.4 apart.
                        Zahl = Variable.QAUserResolution(x) * (Zahl / 25400)
                        Select Case Variable.QAUserResolution(x)
                            Case Is < 1
                                Variable.QAFormat(x) = "####0.000000"
                                Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                                Variable.DisplayDigits(x) = 9
                            Case Is < 10
                                Variable.QAFormat(x) = "####0.00000"
                                Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                                Variable.DisplayDigits(x) = 8
                            Case Else
                                Variable.QAFormat(x) = "####0.0000"
                                Wert = Zahl.ToString(Variable.QAFormat(x)) & Wert1
                                Variable.DisplayDigits(x) = 8
                        End Select
                End Select
            ' The degree width is 8 by default and rises to 11 only when both a rotary and DMS
            ' display are enabled for the channel.
            Case "°"
                Wert1 = " °"
                Variable.QAFormat(x) = "####0.0000"
                Wert = (Zahl * Variable.RotaryResolutionValue(x) * Variable.RotaryFaktor(x)).ToString(Variable.QAFormat(x)) & Wert1
                Variable.DisplayDigits(x) = 8
                If Variable.RotaryEnabled(x) Then
                    If Variable.RotaryDMSEnabled(x) Then
                        Variable.DisplayDigits(x) = 11
                    End If
                End If
        End Select

        '====================
        QAZ_IN_Old(x) = QAZ_IN(x)
        ' The previous states for both buttons are stored last, after all edge checks have used
        ' the old values.
        QANEGZ_IN_Old(x) = QANEGZ_IN(x)
        Return Wert
    End Function

    ''' <summary>
    ''' Decodes a three-byte analog reading at emf_A(nA). The byte at nA-3 selects the scaling mode,
    ''' and the result is a number formatted with the channel's AnalogFormat and no unit suffix.
    ''' </summary>
    Public Function TypANLOG(ByVal Units As Boolean) As String
        Dim Wert As String = "" 'mit +/- Zeichen
        Dim Wert1 As String 'ohne +/- Zeichen
        Dim x As Integer
        Dim y As Double

        Wert1 = BinByte(emf_A(nA)) & BinByte(emf_A(nA + 1)) & BinByte(emf_A(nA + 2))

        Wert1 = ReverseIt(Wert1, 35)

        Select Case nA 'Kanalzähler
            Case Is = 5
                x = 1 'X-Achse  Kanal a2
            Case Is = 11
                x = 2 'Y-Achse Kanal a
            Case Is = 17
                x = 3 'Z-Achse Kanal a
            Case Is = 23
                x = 4 'Kanal 4
            Case Is = 29
                x = 5 '
            Case Is = 35
                x = 6 '
        End Select

        ' The mode byte is stored as its decimal text, which the Select below compares with "0" to
        ' "3".
        AnalogMode(x) = emf_A(nA - 3).ToString

        'TYP-A  3 BYTE
        Wert1 = Mid(Wert1, 1, 24)
        Wert1 = BintoDez(Wert1)
        ' The raw count is kept per channel in AnalogData, since CInt converts the decimal text to
        ' an Integer.
        AnalogData(x) = CInt(Wert1)

        'diverse codes Seite 24 TypeA
        Select Case AnalogMode(x)
            ' Mode 0 uses a fixed step per count. For example, 1023 counts × 0.002001955034 is
            ' about 2.048, then multiplied by the channel's amplification.
            Case "0" ' 10V
                y = AnalogData(x) * 0.002001955034 * AnalogAmplification(x) '
                Wert = y.ToString(AnalogFormat(x))
                Variable.DisplayDigits(x) = 7
            Case "1" ' GainVrefpin 1mV 2000 digits GainVrefpin
                ' Mode 1 spreads AnalogVREF over 1023 steps, so a count of 1023 yields exactly
                ' AnalogVREF times the amplification.
                y = AnalogData(x) * (AnalogVREF(x) / 1023) * AnalogAmplification(x) '
                Wert = y.ToString(AnalogFormat(x))
                Variable.DisplayDigits(x) = 7
            Case "2" ' 5V
                y = AnalogData(x) * 0.004003910068 * AnalogAmplification(x) '4mV 1000 digits
                Wert = y.ToString(AnalogFormat(x))
                Variable.DisplayDigits(x) = 7
            Case "3" ' Gain Vddpin 4,8mV 208 digits
                ' Mode 3 does the same with AnalogVDD as the full-scale value.
                y = AnalogData(x) * (AnalogVDD(x) / 1023) * AnalogAmplification(x) '
                Wert = y.ToString(AnalogFormat(x))
                Variable.DisplayDigits(x) = 7
        End Select

        ' Any mode other than "0" to "3" returns an empty string and leaves DisplayDigits as it
        ' was.
        Return Wert
    End Function

End Module
