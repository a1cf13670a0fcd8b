Partial Class MDIMain
    Inherits System.Windows.Forms.Form

    Private TaskbarWert As Boolean = True

    ''' <summary>
    ''' Mono creates the window anew when ShowInTaskbar changes while the window exists; that raises
    ''' Load again on a second window and never Shown, where the poll starts. The value is applied
    ''' only while the window does not exist yet; afterwards it is only kept.
    ''' </summary>
    Public Shadows Property ShowInTaskbar() As Boolean
        Get
            Return TaskbarWert
        End Get
        Set(ByVal value As Boolean)
            TaskbarWert = value
            If Not IsHandleCreated Then MyBase.ShowInTaskbar = value
        End Set
    End Property

    ''' <summary>
    ''' The poll and sample loops end only through ExitThread, as in InitialisierenSys; when the
    ''' program closes they must stop before the runtime ends their threads, which Mono does by
    ''' aborting them into their error message.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        ExitThread = True
        MyBase.OnFormClosed(e)
        Dim Ende As Date = Now.AddSeconds(3)
        Do While (USBThread.IsBusy Or SampleThread.IsBusy) And Now < Ende
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Sets up what the start and the poll loop read and nothing else sets: the shared memory for
    ''' Mach3, the shortcut table, the status strip names and pictures, the re-initialisation
    ''' triggers, the device constants, the network properties and the language.
    ''' </summary>
    Private Sub Form_Initialisieren()
        Initlanguage(CShort(Sprachindex))

        ' 1..6 Kanaltext, 7..8 Drehzahltext, 9..14 Capture-Status, 15..20 Befehlsbyte je Kanal
        MemoryShare1 = New clsMemMap("GalnoRixKanal1", 256)
        MemoryShare2 = New clsMemMap("GalnoRixKanal2", 256)
        MemoryShare3 = New clsMemMap("GalnoRixKanal3", 256)
        MemoryShare4 = New clsMemMap("GalnoRixKanal4", 256)
        MemoryShare5 = New clsMemMap("GalnoRixKanal5", 256)
        MemoryShare6 = New clsMemMap("GalnoRixKanal6", 256)
        MemoryShare7 = New clsMemMap("GalnoRixDrehzahl1", 256)
        MemoryShare8 = New clsMemMap("GalnoRixDrehzahl2", 256)
        MemoryShare9 = New clsMemMap("GalnoRixCapture1", 4)
        MemoryShare10 = New clsMemMap("GalnoRixCapture2", 4)
        MemoryShare11 = New clsMemMap("GalnoRixCapture3", 4)
        MemoryShare12 = New clsMemMap("GalnoRixCapture4", 4)
        MemoryShare13 = New clsMemMap("GalnoRixCapture5", 4)
        MemoryShare14 = New clsMemMap("GalnoRixCapture6", 4)
        MemoryShare15 = New clsMemMap("GalnoRixBefehl1", 4)
        MemoryShare16 = New clsMemMap("GalnoRixBefehl2", 4)
        MemoryShare17 = New clsMemMap("GalnoRixBefehl3", 4)
        MemoryShare18 = New clsMemMap("GalnoRixBefehl4", 4)
        MemoryShare19 = New clsMemMap("GalnoRixBefehl5", 4)
        MemoryShare20 = New clsMemMap("GalnoRixBefehl6", 4)

        ' Eintrag 0 bleibt leer, 1..46 sind die Tastenkürzel (ShortCut.vb: Tag / 10 und 40 + Kanal)
        NumberOfShortCuts = 46
        ReDim UserShortCuts(NumberOfShortCuts)
        For i As Integer = 0 To NumberOfShortCuts
            ReDim UserShortCuts(i).SCKeys(255)
        Next

        For Kanal As Integer = 1 To 6
            strProgressbarName(Kanal) = "lblProgressbar" & Kanal.ToString
            ' Drehzahl: 1 statt 0 (Teiler), bis eine Konfiguration geladen wird
            DrehzahlTakteProUmdrehung(Kanal) = 1
            DrehzahlMultiplikator(Kanal) = 1
            RPMResolution(Kanal) = 1
        Next
        ' Leere Texte statt Nothing: der Shared Memory schreibt OutputText und GlobalSensor vor dem
        ' ersten gelesenen Kanal, XMLWriter speichert die übrigen mit ToString, bevor ein Fenster sie setzt
        For Each Texte As String() In {OutputText, GlobalSensor, ckbTz_text, ckbTz_textOld, strDisplayTitel, strDisplayTitelTemp, strDrehzahlTitel, strDrehzahlTitelTemp, strVirtualDisplayTitel, strVirtualDisplayTitelTemp,
                strFileOutputPath, strFileOutputPathTemp, strFilePrefix, strFilePrefixTemp, strFileSuffix, strFileSuffixTemp, strKeyPrefix, strKeyPrefixTemp, strKeySuffix, strKeySuffixTemp, strIOInputDescription, strIOOutputDescription}
            For Kanal As Integer = 1 To 6
                Texte(Kanal) = String.Empty
            Next
        Next
        ' Einheit mm und Drehachsen-Multiplikator 1, bis eine Konfiguration geladen wird; die Formate
        ' der Analoganzeige "0", "0.0" .. "0.00000" (frmAnalog, Texte 35..40)
        For Kanal As Integer = 1 To 6
            optMm_checked(Kanal) = True
            optMm_checkedOld(Kanal) = True
            RotaryFaktor(Kanal) = 1
        Next
        For i As Integer = 0 To 5
            AnalogFormatSource(i) = Replace(strfrmAnalog(35 + i), ",", ".")
        Next
        CPTSeperator = ";"                                          ' Auto-Erfassung: CSV-Spaltentrennzeichen
        ' Startwerte, die die Fenster zeigen: Prozessorfaktor 1, Trennzeichen ".", Kanal 1 in der
        ' Datei- und Tastaturausgabe, Auto-Erfassung zeitgesteuert 1/s, Nullimpuls 200 ms in Ticks
        For Kanal As Integer = 1 To 6
            Multiplikator(Kanal) = 1
            MultiplikatorTemp(Kanal) = 1
            ckbTz_text(Kanal) = "."
        Next
        FileKonfKanal = 1
        KeyboardKonfKanal = 1
        CPTModus = 1
        CPTCapturePerSec = 1
        ZeroDauer = 2000000
        ' Excel: die Tabellenliste jedes Kanals (WorksheetListUpdate)
        For Kanal As Integer = 0 To 6
            ListWorksheet(Kanal) = New GenericList(Of String)
        Next
        For i As Integer = 0 To 3
            WifiOnline(i) = CType(Me.tsslblWifiStatus.Image, Bitmap)
        Next

        ' Output Ports: von Hand geschaltet (Relais in frmIO), bis "Ein" in frmIOOutputControl eine
        ' Ereignisregel einschaltet
        For Kanal As Integer = 1 To 6
            IOOutputManual(Kanal) = True
        Next

        InitTrigger = 20
        InitTriggerUp = 20
        DisconnectDauer = 10000000                                  ' 1 s in Ticks
        ' Mach3: ein Befehlscoil wirkt einmal je Puls; 1 s in Ticks wie der Feed Hold Puls (Mach3.CheckDeviation)
        Mach3EventDauer = 10000000
        ConstantDisconnection = 10
        ConstantZero = 10

        ' Com Port: die Vorgaben von OpenCOMPort, erste Codierung und Datenart, ohne Start- und
        ' Vorzeichenbytes ("None"), bis das Fenster oder eine Konfiguration sie setzt
        frmComPortBaudrate = 115200
        frmComPortDatabits = 8
        frmComPortStopbits = IO.Ports.StopBits.One
        frmComPortStartByteType = 1
        frmComPortSendDataType = 1
        frmComPortEncoding = 1
        frmComPortMultiplikator = 1
        frmComPortStartByteString = "None"
        frmComPortMinusByteString = "None"
        frmComPortPlusByteString = "None"

        WifiSamplePause = WifiSamplePauseGetRegistry()
        If WifiSamplePause = 255 Then WifiSamplePause = 15         ' kein gültiger Wert gespeichert

        ' Stellen der Kanalanzeigen, bis ein Decoder sie setzt: ein nie gelesener Kanal zeigt seine
        ' Striche; der Oberschlitten folgt Kanal 1, bis ihm ein Kanal zugeordnet wird
        For Kanal As Integer = 1 To 6
            DisplayDigits(Kanal) = 7
        Next
        ChannelAssignmentOSA = 1

        MyNetworkProperties = My.Forms.frmWiFiSettings.GetNetworkProperties()

        ' CNC: fünf Sekunden (in Ticks) zum Lesen einer Bohrdatei, Massstab 1, und für X, Y und Z der
        ' Punkte, Werkzeuge und Messungen die Kanäle 1, 2 und 3 (Listenindex 0, 1, 2), bis eine
        ' Konfiguration anderes lädt
        ExcellonProcessingTime = 50000000
        ExcellonScale = 1
        ChannelAssignmentPointY = 1 : ChannelAssignmentPointZ = 2
        ChannelAssignmentToolY = 1 : ChannelAssignmentToolZ = 2
        ChannelAssignmentCCY = 1 : ChannelAssignmentMPFY = 1 : ChannelAssignmentCCFY = 1
        ChannelAssignmentMSAY = 1 : ChannelAssignmentMSAZ = 2
        ChannelAssignmentMSLY = 1 : ChannelAssignmentMSLZ = 2
        ' TCP/IP Client: the client's own address and port until a settings file gives others
        WifiClientIP = myClient.IP
        WifiClientPort = myClient.Port
    End Sub

End Class
