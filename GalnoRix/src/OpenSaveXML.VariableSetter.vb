Imports System.Xml
Imports System.Xml.XPath
Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ErrorObject
Imports System.io.Ports

Partial Friend Module OpenSaveXML


    ''' <summary>
    '''     Variable zuweisung einzeln uebergeben
    ''' 
    ''' </summary>
    ''' <param name="VariableName">Variablenname an dem Initialisierung durchgefuehrt werden soll.</param>
    ''' <param name="Index">Instanz oder Kanal auf die die Initialisierung geschehen soll.</param>
    ''' <param name="Value">XML Input Value</param>
    ''' <param name="Index_m">Zweite Index variable fuer Matrizen</param>
    Friend Sub VariableSetzen(ByVal VariableName As String, ByVal Index As String, ByVal Value As String, Optional ByVal Index_m As String = "")
        ' Applies one named entry from a configuration file to the program's shared state. It is
        ' called once per entry, so everything before the Select runs again for every entry. A
        ' name with no matching Case is ignored without an error, but the windows below are still
        ' closed and WifiVariablesSetbyXML is still set. Index and Index_m arrive as text. Most
        ' cases convert them with CByte, which throws for text that is not a number or lies
        ' outside 0 to 255. These three arrays cover indices 0 to 6 and are created anew on each
        ' call. They only hold a window's loaded state as captured earlier in the same call.
        Dim blnDisplayLoaded(6) As Boolean
        ' Each of the three arrays is read only by its own Loaded case: blnDisplayLoaded by
        ' DisplayLoaded, blnDrehzahlLoaded by DrehzahlLoaded and blnVDLoaded by
        ' VirtualDisplayLoaded.
        Dim blnDrehzahlLoaded(6) As Boolean
        Dim blnVDLoaded(6) As Boolean

  
        ' The open dialog windows are closed on every call, whatever the entry, so none of them
        ' keeps showing values that the file replaces.
        If IsfrmOffsetsLoaded Then frmOffsets.Close()
        If IsfrmToolOffsetLoaded Then frmToolOffset.Close()

        If IsfrmCPLoaded Then frmCP.Close()
        If IsfrmMach3Loaded Then frmMach3.Close()
        If IsfrmComPortLoaded Then frmComPort.Close()
        If IsfrmCircleCenterFinderLoaded Then frmCircleCenterFinder.Close()
        If IsfrmAngleMeasurementLoaded Then frmAngleMeasurement.Close()
        If IsfrmLengthMeasurementLoaded Then frmLengthMeasurement.Close()
        ' This form is checked by its window handle instead of a loaded flag, so it is closed only
        ' once its handle exists.
        If frmWiFiSettings.IsHandleCreated Then frmWiFiSettings.Close()

        ' This flag is set on every call, not only for Wifi entries, so after any file is loaded
        ' it reads True.
        WifiVariablesSetbyXML = True

        'zu setzende Eigenschaft wird ermittelt
        Select Case VariableName



            ' This Case changes only the stored path and the main window title; no file is read or
            ' written here.
            Case "strConfSavePath"
                ' The path is stored before FileInfo is built; FileInfo throws ArgumentException
                ' for an empty path, so an empty entry stops the call after strConfSavePath has
                ' already changed.
                strConfSavePath = Value

                'Fuer die Anzeige
                Dim tmpMyFile As New System.IO.FileInfo(strConfSavePath)
                ' FileInfo is used here only to split the path. Name is the last segment, so a
                ' file "setup.xml" gives the title "GalnoRix Interface - setup.xml".
                NameOhnePath = tmpMyFile.Name
                If Not NameOhnePath = String.Empty Then
                    MDIMain.Text = "GalnoRix Interface" & " - " & NameOhnePath
                Else
                    ' If the path has no file name part, the title falls back to the bare program
                    ' name.
                    MDIMain.Text = "GalnoRix Interface"
                End If
            Case "EnableShortCuts"

                ' The shortcuts are reset before the menu handler can run, whether or not the
                ' enable state changes.
                ResetMyShortCuts()
                ' EnableShortCuts is not assigned here. The menu handler runs only when the
                ' current state differs from the file value, which is compared through implicit
                ' conversion.
                If Not EnableShortCuts = Value Then MDIMain.mnuEnableShortCuts_Click(Nothing, New EventArgs())
            Case "SkipChannel"
                SkipChannel = Value
                ' This records that SkipChannel came from a file, separately from its value.
                SkipChannelSet = True
            ' optMm_checked and optInch_checked are separate arrays, each filled from its own
            ' entry; nothing here makes one the opposite of the other, so a file has to carry
            ' both.
            Case "optMm_checked"
                ' These arrays receive Value through implicit conversion from String; for a
                ' Boolean element, "True", "False" and numeric text are accepted, with the same
                ' rules as CBool.
                optMm_checked(CByte(Index)) = Value
            Case "optInch_checked"
                optInch_checked(CByte(Index)) = Value
            Case "ckbUnits_checkstate"
                ' Val reads only the leading number and returns 0 for text that does not start
                ' with one. For example, "2" gives 2, "2x" gives 2 and "x" gives 0. Val always
                ' treats a dot as the decimal separator.
                ckbUnits_checkstate(CByte(Index)) = Val(Value)
            Case "ckbTz_text"
                ckbTz_text(CByte(Index)) = Value
            Case "ckbTz_checkstate"
                ckbTz_checkstate(CByte(Index)) = Val(Value)
            Case "ckbUs_checkstate"
                ckbUs_checkstate(CByte(Index)) = Val(Value)
            Case "RotaryEnabled"
                ' Only the flag is stored; unlike RotaryResolution further down, no form is
                ' updated from this entry.
                RotaryEnabled(CByte(Index)) = Value
            ' The Old entries are a second copy of the unit settings above; they are filled only
            ' from their own entries, never copied from the current values.
            Case "optMm_checkedOld"
                optMm_checkedOld(CByte(Index)) = Value
            Case "optInch_checkedOld"
                optInch_checkedOld(CByte(Index)) = Value
            Case "ckbUnits_checkstateOld"
                ckbUnits_checkstateOld(CByte(Index)) = Val(Value)
            Case "ckbTz_textOld"
                ckbTz_textOld(CByte(Index)) = Value
            Case "ckbTz_checkstateOld"
                ckbTz_checkstateOld(CByte(Index)) = Val(Value)
            Case "ckbUs_checkstateOld"
                ckbUs_checkstateOld(CByte(Index)) = Val(Value)
            ' Every Temp entry in this Select fills its own array from its own entry; none of them
            ' copies to or from the matching array without Temp.
            Case "RotaryEnabledTemp"
                RotaryEnabledTemp(CByte(Index)) = Value


                'ComPort
            Case "frmComPortPort"
                ' The ComPort values are only stored; the port is not touched until the
                ' frmComPortMultiplikator entry, so their order among themselves does not matter.
                frmComPortPort = Value
            Case "frmComPortBaudrate"
                frmComPortBaudrate = Value
            Case "frmComPortDatabits"
                frmComPortDatabits = Value
            Case "frmComPortParity"
                frmComPortParity = Value
            Case "frmComPortStopbits"
                frmComPortStopbits = Value
            Case "frmComPortFlowcontrol"
                frmComPortFlowcontrol = Value
            Case "frmComPortOpenOnStart"
                ' The stored value is later used as the condition in the frmComPortMultiplikator
                ' case, through implicit conversion to Boolean.
                frmComPortOpenOnStart = Value
            Case "frmComPortSendString"
                frmComPortSendString = Value
            Case "frmComPortSendDataType"
                frmComPortSendDataType = Value
            Case "frmComPortSendOnStart"
                frmComPortSendOnStart = Value
            Case "frmComPortSendLoop"
                frmComPortSendLoop = Value
            Case "frmComPortWait4Data"
                frmComPortWait4Data = Value
            Case "frmComPortLoopTime"
                frmComPortLoopTime = Value
            Case "frmComPortPackageSize"
                frmComPortPackageSize = Value
            Case "frmComPortStartByteType"
                frmComPortStartByteType = Value
            Case "frmComPortStartByteString"
                frmComPortStartByteString = Value
            Case "frmComPortMinusByteString"
                frmComPortMinusByteString = Value
            Case "frmComPortPlusByteString"
                frmComPortPlusByteString = Value
            Case "frmComPortEncoding"
                frmComPortEncoding = Value
            ' Within this entry the port is opened before the send, so with both flags set the
            ' data goes out on the port just opened; with only the send flag set, the send meets
            ' the port in whatever state it already has.
            Case "frmComPortMultiplikator"
                ' Besides storing the multiplier, this entry starts the port actions below using
                ' whatever ComPort values are stored at that moment. It has to come after the
                ' other frmComPort entries, or the port opens with the earlier settings.
                frmComPortMultiplikator = CDecIP(Value)
                ' This marks the ComPort settings as loaded from a file. The mark is set only when
                ' the multiplier entry is read.
                frmComPortSetbyFile = True
                ' The port is opened each time this entry is read while frmComPortOpenOnStart is
                ' set, not only once per program run.
                If frmComPortOpenOnStart Then frmComPort.OpenComPortWithParameters()

                ' The send runs through the form's button handler with MDIMain as the sender, so
                ' it uses the same code path as a click on the send button.
                If frmComPortSendOnStart Then frmComPort.cmdSend_Click(MDIMain, Nothing)


                ' Wifi Settings
                '######################################################################################################
            Case "WifiClientIP"
                ' The Wifi entries only store values; they take effect where other code reads
                ' these variables.
                WifiClientIP = Value
            Case "WifiClientPort"
                WifiClientPort = Value
            Case "WifiClientAutoConnect"
                WifiClientAutoConnect = Value
            Case "WifiClientReAutoConnect"
                WifiClientReAutoConnect = Value
            Case "WifiDHCP"
                WifiDHCP = Value
            Case "WifiIP"
                WifiIP = Value
            Case "WifiGateway"
                WifiGateway = Value
            Case "WifiMask"
                WifiMask = Value

                ' Wifi Current Settings
                '######################################################################################################
            Case "WifiDHCP_CUR"
                ' The _CUR entries are a second set beside WifiDHCP, WifiIP, WifiGateway and
                ' WifiMask; each set is filled only from its own entries.
                WifiDHCP_CUR = Value
            Case "WifiIP_CUR"
                WifiIP_CUR = Value
            Case "WifiGateway_CUR"
                WifiGateway_CUR = Value
            Case "WifiMask_CUR"
                WifiMask_CUR = Value


            Case "WifiPort"
                WifiPort = Value
            Case "WifiModuleMAC"
                WifiModuleMAC = Value
            Case "WifiAPMAC"
                WifiAPMAC = Value
            Case "WifiSSID"
                WifiSSID = Value
            Case "WifiPswd"
                WifiPswd = Value
            Case "WifiInitTime"
                WifiInitTime = Value
            Case "WifiIPAP"
                ' The AP group, from WifiIPAP to WifiPortAP, is a separate address set from the
                ' client set above, and the file fills the two independently.
                WifiIPAP = Value
            Case "WifiGatewayAP"
                WifiGatewayAP = Value
            Case "WifiMaskAP"
                WifiMaskAP = Value
            Case "WifiDHCPServer"
                ' WifiDHCPServer, WifiStartIP and WifiEndIP are each stored from their own entry;
                ' nothing here compares the start address with the end address.
                WifiDHCPServer = Value
            Case "WifiStartIP"
                WifiStartIP = Value
            Case "WifiEndIP"
                WifiEndIP = Value



            Case "WifiMACAP"
                WifiMACAP = Value
            Case "WifiSSIDAP"
                WifiSSIDAP = Value
            Case "WifiShowSSID"
                WifiShowSSID = Value
            Case "WifiPswdAP"
                WifiPswdAP = Value
            Case "WifiChannelAP"
                WifiChannelAP = Value
            Case "WifiPortAP"
                WifiPortAP = Value



                ' globale Variablen
                '######################################################################################################
            Case "ProzessorKonfKanal"
                ' Val turns text that is not a number into channel 0 instead of throwing.
                ProzessorKonfKanal = Val(Value)
            Case "ProzessorEnable"
                ProzessorEnable(CByte(Index)) = Value
            Case "Multiplikator"
                ' Multiplikator and Offset are stored as ValIP returns them; no displayed value is
                ' recomputed in this Case.
                Multiplikator(CByte(Index)) = ValIP(Value)
            Case "Offset"
                Offset(CByte(Index)) = ValIP(Value)
            Case "KAA"
                ' KAA takes Index first and Index_m second. An empty Index_m, the default, makes
                ' CByte throw.
                KAA(CByte(Index), CByte(Index_m)) = Value
            Case "AktualWerkzeugOffset"
                AktualWerkzeugOffset(CByte(Index)) = ValIP(Value)
            Case "WerkzeugOffset"
                ' WerkzeugOffset takes Index first and Index_m second, the same order as KAA, so
                ' it also needs a non-empty Index_m.
                WerkzeugOffset(CByte(Index), CByte(Index_m)) = ValIP(Value)

            Case "ProzessorEnableTemp"
                ProzessorEnableTemp(CByte(Index)) = Value
            Case "MultiplikatorTemp"
                MultiplikatorTemp(CByte(Index)) = ValIP(Value)
            Case "OffsetTemp"
                OffsetTemp(CByte(Index)) = ValIP(Value)
            Case "KAATemp"
                ' KAATemp uses the same index order as KAA and also needs Index_m.
                KAATemp(CByte(Index), CByte(Index_m)) = Value
            Case "AktualWerkzeugOffsetTemp"
                AktualWerkzeugOffsetTemp(CByte(Index)) = ValIP(Value)
            Case "WerkzeugOffsetTemp"
                WerkzeugOffsetTemp(CByte(Index), CByte(Index_m)) = ValIP(Value)

            Case "KeyboardKonfKanal"
                ' KeyboardKonfKanal and FileKonfKanal use Val like ProzessorKonfKanal, while
                ' DisplayKonfKanal, DrehzahlKonfKanal, VirtualDisplayKonfKanal and CPKonfKanal
                ' below take Value without Val.
                KeyboardKonfKanal = Val(Value)
            Case "blnKeyboardEnable"
                ' blnKeyboardEnable is never assigned directly here. The channel's menu handler
                ' runs only when the stored state differs from the file value, so the change takes
                ' the same path as a menu click. An Index outside 1 to 6 leaves everything
                ' unchanged.
                Select Case CByte(Index)

                    Case 1
                        ' The comparison converts Value only for the test; the handler, not this
                        ' line, changes blnKeyboardEnable, so the state afterwards is whatever the
                        ' handler leaves.
                        If Not blnKeyboardEnable(CByte(Index)) = Value Then MDIMain.mnuKeyKanal1_Click(Nothing, New EventArgs())
                    Case 2
                        If Not blnKeyboardEnable(CByte(Index)) = Value Then MDIMain.mnuKeyKanal2_Click(Nothing, New EventArgs())
                    Case 3
                        If Not blnKeyboardEnable(CByte(Index)) = Value Then MDIMain.mnuKeyKanal3_Click(Nothing, New EventArgs())
                    Case 4
                        If Not blnKeyboardEnable(CByte(Index)) = Value Then MDIMain.mnuKeyKanal4_Click(Nothing, New EventArgs())
                    Case 5
                        If Not blnKeyboardEnable(CByte(Index)) = Value Then MDIMain.mnuKeyKanal5_Click(Nothing, New EventArgs())
                    Case 6
                        If Not blnKeyboardEnable(CByte(Index)) = Value Then MDIMain.mnuKeyKanal6_Click(Nothing, New EventArgs())

                End Select
            Case "blnGlobalEmulation"
                ' Unlike blnKeyboardEnable, this flag and the prefix and suffix entries below are
                ' stored directly, without a menu handler.
                blnGlobalEmulation(CByte(Index)) = Value
            Case "blnKeyPrefixEnable"
                blnKeyPrefixEnable(CByte(Index)) = Value
            Case "strKeyPrefix"
                strKeyPrefix(CByte(Index)) = Value
            Case "blnKeySuffixEnable"
                blnKeySuffixEnable(CByte(Index)) = Value
            Case "strKeySuffix"
                strKeySuffix(CByte(Index)) = Value

            Case "blnKeyboardEnableTemp"
                ' The Temp copy of the enable flag is assigned directly; only the live flag goes
                ' through the menu handler.
                blnKeyboardEnableTemp(CByte(Index)) = Value
            Case "blnKeyPrefixEnableTemp"
                blnKeyPrefixEnableTemp(CByte(Index)) = Value
            Case "strKeyPrefixTemp"
                strKeyPrefixTemp(CByte(Index)) = Value
            Case "blnKeySuffixEnableTemp"
                blnKeySuffixEnableTemp(CByte(Index)) = Value
            Case "strKeySuffixTemp"
                strKeySuffixTemp(CByte(Index)) = Value

            Case "blnClipboardEnable"
                ' This follows the same rule as blnKeyboardEnable: the flag changes only through
                ' the channel's menu handler, and only for channels 1 to 6.
                Select Case CByte(Index)

                    Case 1
                        If Not blnClipboardEnable(CByte(Index)) = Value Then MDIMain.mnuClbKanal1_Click(Nothing, New EventArgs())
                    Case 2
                        If Not blnClipboardEnable(CByte(Index)) = Value Then MDIMain.mnuClbKanal2_Click(Nothing, New EventArgs())
                    Case 3
                        If Not blnClipboardEnable(CByte(Index)) = Value Then MDIMain.mnuClbKanal3_Click(Nothing, New EventArgs())
                    Case 4
                        If Not blnClipboardEnable(CByte(Index)) = Value Then MDIMain.mnuClbKanal4_Click(Nothing, New EventArgs())
                    Case 5
                        If Not blnClipboardEnable(CByte(Index)) = Value Then MDIMain.mnuClbKanal5_Click(Nothing, New EventArgs())
                    Case 6
                        If Not blnClipboardEnable(CByte(Index)) = Value Then MDIMain.mnuClbKanal6_Click(Nothing, New EventArgs())

                End Select

            Case "FileKonfKanal"
                FileKonfKanal = Val(Value)
            Case "strFileOutputPath"
                ' The output path is stored as text; unlike strConfSavePath, it is not passed to
                ' FileInfo, so an empty path is accepted here.
                strFileOutputPath(CByte(Index)) = Value
            Case "blnFileEnable"
                ' This follows the same rule as blnKeyboardEnable: the flag changes only through
                ' the channel's menu handler, and only for channels 1 to 6.
                Select Case CByte(Index)

                    Case 1
                        If Not blnFileEnable(CByte(Index)) = Value Then MDIMain.mnuFileKanal1_Click(Nothing, New EventArgs())
                    Case 2
                        If Not blnFileEnable(CByte(Index)) = Value Then MDIMain.mnuFileKanal2_Click(Nothing, New EventArgs())
                    Case 3
                        If Not blnFileEnable(CByte(Index)) = Value Then MDIMain.mnuFileKanal3_Click(Nothing, New EventArgs())
                    Case 4
                        If Not blnFileEnable(CByte(Index)) = Value Then MDIMain.mnuFileKanal4_Click(Nothing, New EventArgs())
                    Case 5
                        If Not blnFileEnable(CByte(Index)) = Value Then MDIMain.mnuFileKanal5_Click(Nothing, New EventArgs())
                    Case 6
                        If Not blnFileEnable(CByte(Index)) = Value Then MDIMain.mnuFileKanal6_Click(Nothing, New EventArgs())

                End Select

            Case "blnFilePrefixEnable"
                blnFilePrefixEnable(CByte(Index)) = Value
            Case "strFilePrefix"
                strFilePrefix(CByte(Index)) = Value
            Case "blnFileSuffixEnable"
                blnFileSuffixEnable(CByte(Index)) = Value
            Case "strFileSuffix"
                strFileSuffix(CByte(Index)) = Value


            Case "strFileOutputPathTemp"
                strFileOutputPathTemp(CByte(Index)) = Value
            Case "blnFileEnableTemp"
                blnFileEnableTemp(CByte(Index)) = Value


            Case "blnFilePrefixEnableTemp"
                blnFilePrefixEnableTemp(CByte(Index)) = Value
            Case "strFilePrefixTemp"
                strFilePrefixTemp(CByte(Index)) = Value
            Case "blnFileSuffixEnableTemp"
                blnFileSuffixEnableTemp(CByte(Index)) = Value
            Case "strFileSuffixTemp"
                strFileSuffixTemp(CByte(Index)) = Value




            Case "Aktiverkanal"
                ' This value is stored on ExcelSystem and not in a per-channel array, and Index is
                ' not used.
                ExcelSystem.Aktiverkanal = Value


            Case "MaxWert"
                ' MaxWert and MinWert are each stored from their own entry; nothing here compares
                ' the two.
                MaxWert(CByte(Index)) = CDecIP(Value)
            Case "MinWert"
                MinWert(CByte(Index)) = CDecIP(Value)
            Case "MaxWert_Color"
                ' str2Color reads the text that Color.ToString produces, such as "Color [A=255,
                ' R=0, G=128, B=0]" for an ARGB colour or "Color [Red]" for a named one.
                MaxWert_Color(CByte(Index)) = str2Color(Value)
            Case "MinWert_Color"
                MinWert_Color(CByte(Index)) = str2Color(Value)

            Case "blnMessindex"
                blnMessindex(CByte(Index)) = Value
            Case "blnMesswert"
                blnMesswert(CByte(Index)) = Value
            Case "blnMesszeit"
                blnMesszeit(CByte(Index)) = Value
            Case "blnMessdatum"
                blnMessdatum(CByte(Index)) = Value
            Case "blnMaxWert"
                blnMaxWert(CByte(Index)) = Value
            Case "blnMinWert"
                blnMinWert(CByte(Index)) = Value
            Case "blnMaxWertVoice"
                blnMaxWertVoice(CByte(Index)) = Value
            Case "blnMinWertVoice"
                blnMinWertVoice(CByte(Index)) = Value
            Case "blnExcelAktiviert"
                blnExcelAktiviert(CByte(Index)) = Value

            Case "MaxWertTemp"
                MaxWertTemp(CByte(Index)) = CDecIP(Value)
            Case "MinWertTemp"
                MinWertTemp(CByte(Index)) = CDecIP(Value)
            Case "MaxWert_ColorTemp"
                MaxWert_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "MinWert_ColorTemp"
                MinWert_ColorTemp(CByte(Index)) = str2Color(Value)

            Case "blnMessindexTemp"
                blnMessindexTemp(CByte(Index)) = Value
            Case "blnMesswertTemp"
                blnMesswertTemp(CByte(Index)) = Value
            Case "blnMesszeitTemp"
                blnMesszeitTemp(CByte(Index)) = Value

            Case "blnMessdatumTemp"
                blnMessdatumTemp(CByte(Index)) = Value
            Case "blnMaxWertTemp"
                blnMaxWertTemp(CByte(Index)) = Value
            Case "blnMinWertTemp"
                blnMinWertTemp(CByte(Index)) = Value
            Case "blnMaxWertVoiceTemp"
                blnMaxWertVoiceTemp(CByte(Index)) = Value
            Case "blnMinWertVoiceTemp"
                blnMinWertVoiceTemp(CByte(Index)) = Value
            Case "blnExcelAktiviertTemp"
                blnExcelAktiviertTemp(CByte(Index)) = Value

            Case "blnSprich"

                ' This follows the same rule as blnKeyboardEnable: the flag changes only through
                ' the channel's menu handler, and only for channels 1 to 6.
                Select Case CByte(Index)

                    Case 1
                        If Not blnSprich(CByte(Index)) = Value Then MDIMain.mnuSpeechKanal1_Click(Nothing, New EventArgs())
                    Case 2
                        If Not blnSprich(CByte(Index)) = Value Then MDIMain.mnuSpeechKanal2_Click(Nothing, New EventArgs())
                    Case 3
                        If Not blnSprich(CByte(Index)) = Value Then MDIMain.mnuSpeechKanal3_Click(Nothing, New EventArgs())
                    Case 4
                        If Not blnSprich(CByte(Index)) = Value Then MDIMain.mnuSpeechKanal4_Click(Nothing, New EventArgs())
                    Case 5
                        If Not blnSprich(CByte(Index)) = Value Then MDIMain.mnuSpeechKanal5_Click(Nothing, New EventArgs())
                    Case 6
                        If Not blnSprich(CByte(Index)) = Value Then MDIMain.mnuSpeechKanal6_Click(Nothing, New EventArgs())

                End Select

            Case "DisplayKonfKanal"
                ' The value is stored without an explicit conversion, so implicit conversion to
                ' the variable's type applies.
                DisplayKonfKanal = Value
            Case "DisplayFont"
                DisplayFont(CByte(Index)) = Value
            Case "WithUnits"
                WithUnits(CByte(Index)) = Value
            Case "WithTitel"
                ' WithTitel and strDisplayTitel come from separate entries, so a title text is
                ' kept even while WithTitel is off.
                WithTitel(CByte(Index)) = Value
            Case "strDisplayTitel"
                strDisplayTitel(CByte(Index)) = Value
            Case "On_Color"
                ' Each display colour comes as a preset colour, a user colour and a separate user
                ' alpha entry; all three are stored apart, and nothing here combines the alpha
                ' with the colour.
                On_Color(CByte(Index)) = str2Color(Value)
            Case "User_On_Alpha"
                User_On_Alpha(CByte(Index)) = Value
            Case "User_On_Color"
                User_On_Color(CByte(Index)) = str2Color(Value)
            Case "OFF_Color"
                OFF_Color(CByte(Index)) = str2Color(Value)
            Case "User_OFF_Alpha"
                User_OFF_Alpha(CByte(Index)) = Value
            Case "User_OFF_Color"
                User_OFF_Color(CByte(Index)) = str2Color(Value)
            Case "Background_Color"
                Background_Color(CByte(Index)) = str2Color(Value)
            Case "User_Background_Alpha"
                User_Background_Alpha(CByte(Index)) = Value
            Case "Blink_Luminance"
                Blink_Luminance(CByte(Index)) = Value
            Case "User_Background_Color"
                User_Background_Color(CByte(Index)) = str2Color(Value)
            Case "FarbSchema"
                FarbSchema(CByte(Index)) = Value
            Case "WithVelocity"
                WithVelocity(CByte(Index)) = Value
            Case "VelocityUnits"
                ' After the unit is stored, the tooltip is rebuilt from text 65 plus one unit text
                ' from 66 to 70. For example, unit 2 gives text 65 followed by text 68. A unit
                ' outside 0 to 4 leaves the previous tooltip in place. The Temp entry does not
                ' touch the tooltip.
                VelocityUnits(CByte(Index)) = Value

                'Tooltip setzen
                Select Case VelocityUnits(CByte(Index))
                    Case 0  '[Unit/s]
                        ' strfrmAnzKonfig(65) is the lead text shared by all five tooltips, so it
                        ' appears in each one whatever the unit.
                        VelocityToolTip(CByte(Index)) = strfrmAnzKonfig(65) & strfrmAnzKonfig(66)
                    Case 1  '[Unit/min]
                        VelocityToolTip(CByte(Index)) = strfrmAnzKonfig(65) & strfrmAnzKonfig(67)
                    Case 2  '[Unit/h]
                        VelocityToolTip(CByte(Index)) = strfrmAnzKonfig(65) & strfrmAnzKonfig(68)
                    Case 3  '[Unit/d]
                        VelocityToolTip(CByte(Index)) = strfrmAnzKonfig(65) & strfrmAnzKonfig(69)
                    Case 4  '[rpm]
                        VelocityToolTip(CByte(Index)) = strfrmAnzKonfig(65) & strfrmAnzKonfig(70)
                End Select
            Case "VelocityDisplayInertia"
                VelocityDisplayInertia(CByte(Index)) = Value
            Case "NullnaeheBlink"
                NullnaeheBlink(CByte(Index)) = Value
            Case "Nullbereich"
                Nullbereich(CByte(Index)) = ValIP(Value)
            Case "DisplayFixPoint"
                DisplayFixPoint(CByte(Index)) = Value
            Case "DisplayFontTemp"
                DisplayFontTemp(CByte(Index)) = Value
            Case "WithUnitsTemp"
                WithUnitsTemp(CByte(Index)) = Value
            Case "WithTitelTemp"
                WithTitelTemp(CByte(Index)) = Value

            Case "strDisplayTitelTemp"
                strDisplayTitelTemp(CByte(Index)) = Value
            Case "On_ColorTemp"
                On_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "User_On_AlphaTemp"
                User_On_AlphaTemp(CByte(Index)) = Value
            Case "User_On_ColorTemp"
                User_On_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "OFF_ColorTemp"
                OFF_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "User_OFF_AlphaTemp"
                User_OFF_AlphaTemp(CByte(Index)) = Value
            Case "User_OFF_ColorTemp"
                User_OFF_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "Background_ColorTemp"
                Background_ColorTemp(CByte(Index)) = str2Color(Value)

            Case "User_Background_AlphaTemp"
                User_Background_AlphaTemp(CByte(Index)) = Value

            Case "Blink_LuminanceTemp"
                Blink_LuminanceTemp(CByte(Index)) = Value
            Case "User_Background_ColorTemp"
                User_Background_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "FarbSchemaTemp"
                FarbSchemaTemp(CByte(Index)) = Value
            Case "WithVelocityTemp"
                WithVelocityTemp(CByte(Index)) = Value
            Case "VelocityUnitsTemp"
                VelocityUnitsTemp(CByte(Index)) = Value
            Case "VelocityDisplayInertiaTemp"
                VelocityDisplayInertiaTemp(CByte(Index)) = Value
            Case "NullnaeheBlinkTemp"
                NullnaeheBlinkTemp(CByte(Index)) = Value
            Case "NullbereichTemp"
                NullbereichTemp(CByte(Index)) = ValIP(Value)
            Case "DisplayFixPointTemp"
                DisplayFixPointTemp(CByte(Index)) = Value
            Case "DisplayLeft"
                ' CInt rounds a fraction to the nearest whole number, with halves going to the
                ' even number. For example, "10.5" gives 10 and "11.5" gives 12. Text that is not
                ' a number throws.
                DisplayLeftByOpen(CByte(Index)) = CInt(Value)
            ' Top and Width are converted with the same CInt rounding as Left.
            Case "DisplayTop"
                DisplayTopByOpen(CByte(Index)) = CInt(Value)
            Case "DisplayWidth"
                DisplayWidthByOpen(CByte(Index)) = CInt(Value)
            Case "DisplayLoaded"
                ' The loaded state is captured before any window is opened or closed in this call,
                ' so both tests below choose their branch from the state the window had on entry.
                ' Index is used here directly as the array index through implicit conversion, not
                ' through CByte.
                blnDisplayLoaded(Index) = DisplayLoaded(Index)
                ' When the file marks the window as closed, the branch depends on its state on
                ' entry: a closed window only has DisplayByOpen decided from the stored place,
                ' while an open one is moved there and closed.
                If Not CBool(Value) Then


                    ' No window has been touched yet at this point, so DisplayLoaded still equals
                    ' the copy taken just above.
                    Select Case DisplayLoaded(Index)
                        Case False
                            ' DisplayByOpen becomes True only when the stored Left, Top and Width
                            ' all differ from 0, 0 and 400. For example, Left 120, Top 0, Width
                            ' 500 gives False. And evaluates all three comparisons. DisplayLeft,
                            ' DisplayTop and DisplayWidth must be read before this entry for their
                            ' file values to count here.
                            If (DisplayLeftByOpen(CByte(Index)) <> 0 And DisplayTopByOpen(CByte(Index)) <> 0 And DisplayWidthByOpen(CByte(Index)) <> 400) Then
                                DisplayByOpen(CByte(Index)) = True
                            Else
                                DisplayByOpen(CByte(Index)) = False
                            End If

                        Case True
                            ' An Index outside 1 to 6 matches no Case, so the window stays open.
                            Select Case CByte(Index)

                                Case 1
                                    ' The position and width are applied before Close, so anything
                                    ' the form reads while closing sees the file's values rather
                                    ' than the current ones.
                                    With frmAnzK1
                                        .Left = DisplayLeftByOpen(1)
                                        .Top = DisplayTopByOpen(1)
                                        .Width = DisplayWidthByOpen(1)
                                        .Close()
                                    End With
                                Case 2
                                    With frmAnzK2
                                        .Left = DisplayLeftByOpen(2)
                                        .Top = DisplayTopByOpen(2)
                                        .Width = DisplayWidthByOpen(2)
                                        .Close()
                                    End With

                                Case 3
                                    With frmAnzK3
                                        .Left = DisplayLeftByOpen(3)
                                        .Top = DisplayTopByOpen(3)
                                        .Width = DisplayWidthByOpen(3)
                                        .Close()
                                    End With

                                Case 4
                                    With frmAnzK4
                                        .Left = DisplayLeftByOpen(4)
                                        .Top = DisplayTopByOpen(4)
                                        .Width = DisplayWidthByOpen(4)
                                        .Close()
                                    End With
                                Case 5
                                    With frmAnzK5
                                        .Left = DisplayLeftByOpen(5)
                                        .Top = DisplayTopByOpen(5)
                                        .Width = DisplayWidthByOpen(5)
                                        .Close()
                                    End With
                                Case 6
                                    With frmAnzK6
                                        .Left = DisplayLeftByOpen(6)
                                        .Top = DisplayTopByOpen(6)
                                        .Width = DisplayWidthByOpen(6)
                                        .Close()
                                    End With
                            End Select
                    End Select
                End If


                ' This is a second test on the same Value. Only one of the two blocks runs,
                ' because Value is either True or False.
                If CBool(Value) Then
                    Select Case blnDisplayLoaded(Index)

                        Case False
                            ' DisplayByOpen is set before the menu handler runs, so the handler
                            ' already sees it when it opens the window.
                            DisplayByOpen(CByte(Index)) = True
                            ' An Index outside 1 to 6 matches no Case here, so no menu handler
                            ' runs.
                            Select Case CByte(Index)

                                Case 1
                                    ' The window is opened through the channel's menu handler,
                                    ' called with no sender, so it is created the same way as from
                                    ' the menu.
                                    MDIMain.mnuKanal1_Click(Nothing, New EventArgs())
                                Case 2
                                    MDIMain.mnuKanal2_Click(Nothing, New EventArgs())

                                Case 3
                                    MDIMain.mnuKanal3_Click(Nothing, New EventArgs())

                                Case 4
                                    MDIMain.mnuKanal4_Click(Nothing, New EventArgs())
                                Case 5
                                    MDIMain.mnuKanal5_Click(Nothing, New EventArgs())
                                Case 6
                                    MDIMain.mnuKanal6_Click(Nothing, New EventArgs())
                            End Select
                        Case True
                            Select Case CByte(Index)

                                Case 1
                                    ' For a window that is already open, it is moved and redrawn
                                    ' rather than opened a second time.
                                    With frmAnzK1
                                        .Left = DisplayLeftByOpen(1)
                                        .Top = DisplayTopByOpen(1)
                                        .Width = DisplayWidthByOpen(1)
                                        .DisplayUpdate()
                                    End With
                                Case 2
                                    With frmAnzK2
                                        .Left = DisplayLeftByOpen(2)
                                        .Top = DisplayTopByOpen(2)
                                        .Width = DisplayWidthByOpen(2)
                                        .DisplayUpdate()
                                    End With

                                Case 3
                                    With frmAnzK3
                                        .Left = DisplayLeftByOpen(3)
                                        .Top = DisplayTopByOpen(3)
                                        .Width = DisplayWidthByOpen(3)
                                        .DisplayUpdate()
                                    End With

                                Case 4
                                    With frmAnzK4
                                        .Left = DisplayLeftByOpen(4)
                                        .Top = DisplayTopByOpen(4)
                                        .Width = DisplayWidthByOpen(4)
                                        .DisplayUpdate()
                                    End With
                                Case 5
                                    With frmAnzK5
                                        .Left = DisplayLeftByOpen(5)
                                        .Top = DisplayTopByOpen(5)
                                        .Width = DisplayWidthByOpen(5)
                                        .DisplayUpdate()
                                    End With
                                Case 6
                                    With frmAnzK6
                                        .Left = DisplayLeftByOpen(6)
                                        .Top = DisplayTopByOpen(6)
                                        .Width = DisplayWidthByOpen(6)
                                        .DisplayUpdate()
                                    End With
                            End Select
                    End Select


                End If
            Case "DrehzahlKonfKanal"
                DrehzahlKonfKanal = Value
            Case "DrehzahlTakteProUmdrehung"
                DrehzahlTakteProUmdrehung(CByte(Index)) = Value
            Case "DrehzahlMultiplikator"
                DrehzahlMultiplikator(CByte(Index)) = CDblIP(Value)
            Case "DrehzahlUnitFont"
                DrehzahlUnitFont(CByte(Index)) = Value
            Case "DrehzahlFont"
                DrehzahlFont(CByte(Index)) = Value
            Case "DrehzahlWithUnits"
                DrehzahlWithUnits(CByte(Index)) = Value
            Case "DrehzahlWithTitel"
                DrehzahlWithTitel(CByte(Index)) = Value
            Case "strDrehzahlTitel"
                strDrehzahlTitel(CByte(Index)) = Value
            Case "DrehzahlOn_Color"
                DrehzahlOn_Color(CByte(Index)) = str2Color(Value)
            Case "DrehzahlUser_On_Alpha"
                DrehzahlUser_On_Alpha(CByte(Index)) = Value
            Case "DrehzahlUser_On_Color"
                DrehzahlUser_On_Color(CByte(Index)) = str2Color(Value)
            Case "DrehzahlOFF_Color"
                DrehzahlOFF_Color(CByte(Index)) = str2Color(Value)
            Case "DrehzahlUser_OFF_Alpha"
                DrehzahlUser_OFF_Alpha(CByte(Index)) = Value
            Case "DrehzahlUser_OFF_Color"
                DrehzahlUser_OFF_Color(CByte(Index)) = str2Color(Value)
            Case "DrehzahlBackground_Color"
                DrehzahlBackground_Color(CByte(Index)) = str2Color(Value)
            Case "DrehzahlUser_Background_Alpha"
                DrehzahlUser_Background_Alpha(CByte(Index)) = Value
            Case "DrehzahlUser_Background_Color"
                DrehzahlUser_Background_Color(CByte(Index)) = str2Color(Value)
            Case "DrehzahlFarbSchema"
                DrehzahlFarbSchema(CByte(Index)) = Value

            Case "DrehzahlTakteProUmdrehungTemp"
                DrehzahlTakteProUmdrehungTemp(CByte(Index)) = Value
            Case "DrehzahlUnitFontTemp"
                DrehzahlUnitFontTemp(CByte(Index)) = Value
            Case "DrehzahlFontTemp"
                DrehzahlFontTemp(CByte(Index)) = Value
            Case "DrehzahlWithUnitsTemp"
                DrehzahlWithUnitsTemp(CByte(Index)) = Value
            Case "DrehzahlWithTitelTemp"
                DrehzahlWithTitelTemp(CByte(Index)) = Value

            Case "strDrehzahlTitelTemp"
                strDrehzahlTitelTemp(CByte(Index)) = Value
            Case "DrehzahlOn_ColorTemp"
                DrehzahlOn_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "DrehzahlUser_On_AlphaTemp"
                DrehzahlUser_On_AlphaTemp(CByte(Index)) = Value
            Case "DrehzahlUser_On_ColorTemp"
                DrehzahlUser_On_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "DrehzahlOFF_ColorTemp"
                DrehzahlOFF_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "DrehzahlUser_OFF_AlphaTemp"
                DrehzahlUser_OFF_AlphaTemp(CByte(Index)) = Value
            Case "DrehzahlUser_OFF_ColorTemp"
                DrehzahlUser_OFF_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "DrehzahlBackground_ColorTemp"
                DrehzahlBackground_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "DrehzahlUser_Background_AlphaTemp"
                DrehzahlUser_Background_AlphaTemp(CByte(Index)) = Value
            Case "DrehzahlUser_Background_ColorTemp"
                DrehzahlUser_Background_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "DrehzahlFarbSchemaTemp"
                DrehzahlFarbSchemaTemp(CByte(Index)) = Value
            Case "DrehzahlLeft"
                ' These stored positions are read by the DrehzahlLoaded entry, so they must come
                ' before it to take effect.
                DrehzahlLeftByOpen(CByte(Index)) = CInt(Value)
            Case "DrehzahlTop"
                DrehzahlTopByOpen(CByte(Index)) = CInt(Value)
            Case "DrehzahlWidth"
                DrehzahlWidthByOpen(CByte(Index)) = CInt(Value)
            Case "Hysterese"
                Hysterese(CByte(Index)) = CDecIP(Value)

            Case "RPMInertia"
                ' RPMInertia goes through CInt with no lower limit, so "-3" stays -3, unlike
                ' RPMResolution below, which is raised to 1.
                RPMInertia(CByte(Index)) = CInt(Value)

            Case "RPMInertiaTemp"
                RPMInertiaTemp(CByte(Index)) = CInt(Value)
            Case "RPMResolution"
                ' Resolutions below 1 are stored as 1. For example, "0" or "-5" become 1, while
                ' "3" stays 3. CInt still throws for text that is not a number.
                If CInt(Value) < 1 Then
                    RPMResolution(CByte(Index)) = 1
                Else
                    RPMResolution(CByte(Index)) = CInt(Value)
                End If
            Case "DrehzahlLoaded"
                ' This follows the same rules as DisplayLoaded. Only channels 1 and 2 have a
                ' window here, and the Cases for 3 to 6 do nothing.
                blnDrehzahlLoaded(Index) = DrehzahlLoaded(Index)
                If Not CBool(Value) Then


                    Select Case DrehzahlLoaded(Index)
                        Case False
                            If (DrehzahlLeftByOpen(CByte(Index)) <> 0 And DrehzahlTopByOpen(CByte(Index)) <> 0 And DrehzahlWidthByOpen(CByte(Index)) <> 400) Then
                                DrehzahlByOpen(CByte(Index)) = True
                            Else
                                DrehzahlByOpen(CByte(Index)) = False
                            End If

                        Case True
                            Select Case CByte(Index)

                                Case 1
                                    With frmDreS1
                                        .Left = DrehzahlLeftByOpen(1)
                                        .Top = DrehzahlTopByOpen(1)
                                        .Width = DrehzahlWidthByOpen(1)
                                        .Close()
                                    End With
                                Case 2
                                    With frmDreS2
                                        .Left = DrehzahlLeftByOpen(2)
                                        .Top = DrehzahlTopByOpen(2)
                                        .Width = DrehzahlWidthByOpen(2)
                                        .Close()
                                    End With

                                ' For channels 3 to 6 nothing is moved or closed, even when
                                ' DrehzahlLoaded marks a window as open.
                                Case 3

                                Case 4

                                Case 5

                                Case 6

                            End Select
                    End Select
                End If


                If CBool(Value) Then
                    Select Case blnDrehzahlLoaded(Index)

                        Case False
                            ' For channels 3 to 6, DrehzahlByOpen still becomes True even though
                            ' no window is opened for them.
                            DrehzahlByOpen(CByte(Index)) = True
                            Select Case CByte(Index)

                                Case 1
                                    MDIMain.mnuSensor1_Click(Nothing, New EventArgs())
                                Case 2
                                    MDIMain.mnuSensor2_Click(Nothing, New EventArgs())

                                Case 3
                                Case 4
                                Case 5
                                Case 6
                            End Select
                        Case True
                            Select Case CByte(Index)

                                Case 1
                                    With frmDreS1
                                        .Left = DrehzahlLeftByOpen(1)
                                        .Top = DrehzahlTopByOpen(1)
                                        .Width = DrehzahlWidthByOpen(1)
                                        .DisplayUpdate()
                                    End With
                                Case 2
                                    With frmDreS2
                                        .Left = DrehzahlLeftByOpen(2)
                                        .Top = DrehzahlTopByOpen(2)
                                        .Width = DrehzahlWidthByOpen(2)
                                        .DisplayUpdate()

                                    End With

                                Case 3

                                Case 4

                                Case 5

                                Case 6

                            End Select
                    End Select


                End If

            Case "VirtualDisplayKonfKanal"
                VirtualDisplayKonfKanal = Value
            Case "VirtualDisplayUnitFont"
                VirtualDisplayUnitFont(CByte(Index)) = Value
            Case "VirtualDisplayFont"
                VirtualDisplayFont(CByte(Index)) = Value
            Case "VirtualDisplayWithUnits"
                VirtualDisplayWithUnits(CByte(Index)) = Value
            Case "VirtualDisplayWithTitel"
                VirtualDisplayWithTitel(CByte(Index)) = Value
            Case "strVirtualDisplayTitel"
                strVirtualDisplayTitel(CByte(Index)) = Value
            Case "VirtualDisplayOn_Color"
                VirtualDisplayOn_Color(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayUser_On_Alpha"
                VirtualDisplayUser_On_Alpha(CByte(Index)) = Value
            Case "VirtualDisplayUser_On_Color"
                VirtualDisplayUser_On_Color(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayOFF_Color"
                VirtualDisplayOFF_Color(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayUser_OFF_Alpha"
                VirtualDisplayUser_OFF_Alpha(CByte(Index)) = Value
            Case "VirtualDisplayUser_OFF_Color"
                VirtualDisplayUser_OFF_Color(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayBackground_Color"
                VirtualDisplayBackground_Color(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayUser_Background_Alpha"
                VirtualDisplayUser_Background_Alpha(CByte(Index)) = Value
            Case "VirtualDisplayUser_Background_Color"
                VirtualDisplayUser_Background_Color(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayFarbSchema"
                VirtualDisplayFarbSchema(CByte(Index)) = Value

            Case "VirtualDisplayUnitFontTemp"
                VirtualDisplayUnitFontTemp(CByte(Index)) = Value
            Case "VirtualDisplayFontTemp"
                VirtualDisplayFontTemp(CByte(Index)) = Value
            Case "VirtualDisplayWithUnitsTemp"
                VirtualDisplayWithUnitsTemp(CByte(Index)) = Value
            Case "VirtualDisplayWithTitelTemp"
                VirtualDisplayWithTitelTemp(CByte(Index)) = Value

            Case "strVirtualDisplayTitelTemp"
                strVirtualDisplayTitelTemp(CByte(Index)) = Value
            Case "VirtualDisplayOn_ColorTemp"
                VirtualDisplayOn_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayUser_On_AlphaTemp"
                VirtualDisplayUser_On_AlphaTemp(CByte(Index)) = Value
            Case "VirtualDisplayUser_On_ColorTemp"
                VirtualDisplayUser_On_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayOFF_ColorTemp"
                VirtualDisplayOFF_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayUser_OFF_AlphaTemp"
                VirtualDisplayUser_OFF_AlphaTemp(CByte(Index)) = Value
            Case "VirtualDisplayUser_OFF_ColorTemp"
                VirtualDisplayUser_OFF_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayBackground_ColorTemp"
                VirtualDisplayBackground_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayUser_Background_AlphaTemp"
                VirtualDisplayUser_Background_AlphaTemp(CByte(Index)) = Value
            Case "VirtualDisplayUser_Background_ColorTemp"
                VirtualDisplayUser_Background_ColorTemp(CByte(Index)) = str2Color(Value)
            Case "VirtualDisplayFarbSchemaTemp"
                VirtualDisplayFarbSchemaTemp(CByte(Index)) = Value

            Case "VirtualDisplayLeft"
                ' These stored positions are read by the VirtualDisplayLoaded entry, so they must
                ' come before it to take effect.
                VirtualDisplayLeftByOpen(CByte(Index)) = CInt(Value)
            Case "VirtualDisplayTop"
                VirtualDisplayTopByOpen(CByte(Index)) = CInt(Value)
            Case "VirtualDisplayWidth"
                VirtualDisplayWidthByOpen(CByte(Index)) = CInt(Value)
            Case "VirtualDisplayLoaded"
                ' This follows the same rules as DisplayLoaded. Only channel 1 has a virtual
                ' display window; for channels 2 to 6 only the stored flags change.
                blnVDLoaded(Index) = VirtualDisplayLoaded(Index)
                If Not CBool(Value) Then


                    Select Case VirtualDisplayLoaded(Index)
                        Case False
                            If (VirtualDisplayLeftByOpen(CByte(Index)) <> 0 And VirtualDisplayTopByOpen(CByte(Index)) <> 0 And VirtualDisplayWidthByOpen(CByte(Index)) <> 400) Then
                                VirtualDisplayByOpen(CByte(Index)) = True
                            Else
                                VirtualDisplayByOpen(CByte(Index)) = False
                            End If

                        Case True
                            Select Case CByte(Index)

                                Case 1
                                    With frmVirtualDisplay1
                                        .Left = VirtualDisplayLeftByOpen(1)
                                        .Top = VirtualDisplayTopByOpen(1)
                                        .Width = VirtualDisplayWidthByOpen(1)
                                        .Close()
                                    End With
                                Case 2

                                Case 3

                                Case 4

                                Case 5

                                Case 6

                            End Select
                    End Select
                End If


                If CBool(Value) Then
                    Select Case blnVDLoaded(Index)

                        Case False
                            ' For channels 2 to 6, VirtualDisplayByOpen still becomes True even
                            ' though no window is opened for them.
                            VirtualDisplayByOpen(CByte(Index)) = True
                            Select Case CByte(Index)

                                Case 1
                                    MDIMain.mnuVD1_Click(Nothing, New EventArgs())
                                Case 2
                                Case 3
                                Case 4
                                Case 5
                                Case 6
                            End Select
                        Case True
                            Select Case CByte(Index)

                                Case 1
                                    With frmVirtualDisplay1
                                        .Left = VirtualDisplayLeftByOpen(1)
                                        .Top = VirtualDisplayTopByOpen(1)
                                        .Width = VirtualDisplayWidthByOpen(1)
                                        .DisplayUpdate()
                                    End With
                                Case 2
                                Case 3
                                Case 4
                                Case 5
                                Case 6
                            End Select
                    End Select


                End If


            Case "blnZeroOnCapture"
                ' This follows the same rule as blnKeyboardEnable: the flag changes only through
                ' the channel's menu handler, and only for channels 1 to 6.
                Select Case CByte(Index)
                    Case 1

                        If Not blnZeroOnCapture(CByte(Index)) = Value Then MDIMain.mnuZeroOnCaptureK1_Click(Nothing, New EventArgs())

                    Case 2
                        If Not blnZeroOnCapture(CByte(Index)) = Value Then MDIMain.mnuZeroOnCaptureK2_Click(Nothing, New EventArgs())
                    Case 3
                        If Not blnZeroOnCapture(CByte(Index)) = Value Then MDIMain.mnuZeroOnCaptureK3_Click(Nothing, New EventArgs())
                    Case 4
                        If Not blnZeroOnCapture(CByte(Index)) = Value Then MDIMain.mnuZeroOnCaptureK4_Click(Nothing, New EventArgs())
                    Case 5
                        If Not blnZeroOnCapture(CByte(Index)) = Value Then MDIMain.mnuZeroOnCaptureK5_Click(Nothing, New EventArgs())
                    Case 6
                        If Not blnZeroOnCapture(CByte(Index)) = Value Then MDIMain.mnuZeroOnCaptureK6_Click(Nothing, New EventArgs())

                End Select

            Case "TCPModbusEnabled"

                ' Only the flag is stored here; no Modbus server is started or stopped by this
                ' Case.
                TCPModbusEnabled = Value

            Case "Mach3PC"

                Mach3PC = Value

            Case "Mach3ActiveSlave"

                Mach3ActiveSlave = Value

            Case "ChannelAssignmentX"
                ' These per-slave assignments are indexed by Index_m alone, and Index is not used.
                ChannelAssignmentX(CByte(Index_m)) = Value
            Case "ChannelAssignmentY"
                ChannelAssignmentY(CByte(Index_m)) = Value
            Case "ChannelAssignmentZ"
                ChannelAssignmentZ(CByte(Index_m)) = Value
            Case "ChannelAssignment4"
                ChannelAssignment4(CByte(Index_m)) = Value
            Case "SensorAssignment"
                SensorAssignment(CByte(Index_m)) = Value

            Case "Mach3WarningEnabled"
                ' This is the only non-Temp Mach3 array in this group that takes both indices,
                ' with Index first and Index_m second.
                Mach3WarningEnabled(CByte(Index), CByte(Index_m)) = Value
            Case "Mach3MaxDeviation"
                Mach3MaxDeviation(CByte(Index_m)) = CDecIP(Value)
            Case "Mach3WarningTime"
                Mach3WarningTime(CByte(Index_m)) = CDecIP(Value)
            Case "Mach3SlaveDescription"
                Mach3SlaveDescription(CByte(Index_m)) = Value

            Case "TCPModbusEnabledTemp"

                TCPModbusEnabledTemp = Value

            Case "Mach3PCTemp"

                Mach3PCTemp = Value

            Case "Mach3ActiveSlaveTemp"

                Mach3ActiveSlaveTemp = Value

            Case "ChannelAssignmentXTemp"
                ChannelAssignmentXTemp(CByte(Index_m)) = Value
            Case "ChannelAssignmentYTemp"
                ChannelAssignmentYTemp(CByte(Index_m)) = Value
            Case "ChannelAssignmentZTemp"
                ChannelAssignmentZTemp(CByte(Index_m)) = Value
            Case "ChannelAssignment4Temp"
                ChannelAssignment4Temp(CByte(Index_m)) = Value
            Case "SensorAssignmentTemp"
                SensorAssignmentTemp(CByte(Index_m)) = Value

            Case "Mach3WarningEnabledTemp"
                Mach3WarningEnabledTemp(CByte(Index), CByte(Index_m)) = Value
            Case "Mach3MaxDeviationTemp"
                Mach3MaxDeviationTemp(CByte(Index_m)) = CDecIP(Value)
            Case "Mach3WarningTimeTemp"
                Mach3WarningTimeTemp(CByte(Index_m)) = CDecIP(Value)
            Case "Mach3SlaveDescriptionTemp"
                Mach3SlaveDescriptionTemp(CByte(Index_m)) = Value
            Case "CPKonfKanal"
                CPKonfKanal = Value
            Case "CPAlpha"
                ' CPAlpha is a single value with no index, so Index is not used.
                CPAlpha = CDecIP(Value)
            Case "blnAbsolute"
                blnAbsolute(CByte(Index)) = Value
            Case "blnAbsoluteTemp"
                blnAbsoluteTemp(CByte(Index)) = Value
            Case "blnDiameterMode"
                blnDiameterMode(CByte(Index)) = Value
            Case "blnDiameterModeTemp"
                blnDiameterModeTemp(CByte(Index)) = Value
            Case "blnAbsAll"                ' nur Variable
                blnAbsAll(CByte(Index)) = Value
            Case "blnZeroAll"               ' nur Variable
                blnZeroAll(CByte(Index)) = Value
            Case "blnCountDirectionChanged"               ' nur Variable
                blnCountDirectionChanged(CByte(Index)) = Value

            Case "mmUnitsTemp"
                mmUnitsTemp(CByte(Index)) = Value
            Case "CPMultiplikatorTemp"
                CPMultiplikatorTemp(CByte(Index)) = CDecIP(Value)
            Case "CPOffsetTemp"
                CPOffsetTemp(CByte(Index)) = CDecIP(Value)

            Case "AbsoluteOffset"
                AbsoluteOffset(CByte(Index)) = CDecIP(Value)
            Case "AbsoluteOffsetTemp"
                AbsoluteOffsetTemp(CByte(Index)) = CDecIP(Value)
            Case "RelativeOffset"
                RelativeOffset(CByte(Index)) = CDecIP(Value)
            Case "RelativeOffsetTemp"
                RelativeOffsetTemp(CByte(Index)) = CDecIP(Value)
            Case "ValueToBeSet"
                ValueToBeSet(CByte(Index)) = CDecIP(Value)
            Case "ValueToBeSetTemp"
                ValueToBeSetTemp(CByte(Index)) = CDecIP(Value)
            Case "HolesMode"
                HolesMode = Value
            Case "UnitCoordinates"
                UnitCoordinates = Value
            Case "ChannelAssignmentPointX"
                ' ChannelAssignmentPointX, Y and Z take Value without an explicit conversion,
                ' whereas the Tool, CC, MPF, CCF, MSA, MSL and Pantograph assignments below use
                ' CInt and round a fraction as described for DisplayLeft.
                ChannelAssignmentPointX = Value
            Case "ChannelAssignmentPointY"
                ChannelAssignmentPointY = Value
            Case "ChannelAssignmentPointZ"
                ChannelAssignmentPointZ = Value
            Case "RememberAssignmentPointX"
                RememberAssignmentPointX = Value
            Case "RememberAssignmentPointY"
                RememberAssignmentPointY = Value
            Case "RememberAssignmentPointZ"
                RememberAssignmentPointZ = Value
            Case "ExcellonScale"
                ExcellonScale = ValIP(Value)
            Case "N"
                ' The short entry name "N" carries a fixture name; "TN" below carries a tool name.
                FixtureNames(CByte(Index)) = Value
            Case "Fix"
                ' Fixtures takes Index_m as its first index and Index as its second, the reverse
                ' of KAA and WerkzeugOffset.
                Fixtures(CByte(Index_m), CByte(Index)) = CDecIP(Value)
            Case "ActualFixture"
                ' ActualFixture is stored as given; nothing here compares it with the fixtures
                ' loaded by the Fix entries.
                ActualFixture = CInt(Value)
            Case "TN"
                ToolNames(CByte(Index)) = Value
            Case "Tool"
                ' Tool takes Index_m as its first index and Index as its second, the same order as
                ' Fixtures.
                Tool(CByte(Index_m), CByte(Index)) = CDecIP(Value)
            Case "ActualTool"
                ActualTool = CInt(Value)
            Case "ChannelAssignmentToolX"
                ChannelAssignmentToolX = CInt(Value)
            Case "ChannelAssignmentToolY"
                ChannelAssignmentToolY = CInt(Value)
            Case "ChannelAssignmentToolZ"
                ChannelAssignmentToolZ = CInt(Value)
            Case "RememberAssignmentToolX"
                RememberAssignmentToolX = CInt(Value)
            Case "RememberAssignmentToolY"
                RememberAssignmentToolY = CInt(Value)
            Case "RememberAssignmentToolZ"
                RememberAssignmentToolZ = CInt(Value)

            Case "LHx"
                ' The LH group holds two sets, d1, n1, a1 and d2, n2, a2; the counts n1 and n2 go
                ' through CInt and the others through CDblIP.
                LHx = CDblIP(Value)
            Case "LHy"
                LHy = CDblIP(Value)
            Case "LHd1"
                LHd1 = CDblIP(Value)
            Case "LHn1"
                LHn1 = CInt(Value)
            Case "LHa1"
                LHa1 = CDblIP(Value)
            Case "LHd2"
                LHd2 = CDblIP(Value)
            Case "LHn2"
                LHn2 = CInt(Value)
            Case "LHa2"
                LHa2 = CDblIP(Value)

            Case "BHCx"
                BHCx = CDblIP(Value)
            Case "BHCy"
                BHCy = CDblIP(Value)
            Case "BHCr"
                BHCr = CDblIP(Value)
            Case "BHCn"
                ' BHCn is the only whole number in this group; the other BHC values use CDblIP.
                BHCn = CInt(Value)
            Case "BHCa1"
                BHCa1 = CDblIP(Value)
            Case "BHCa2"
                BHCa2 = CDblIP(Value)
            Case "BHCa3"
                BHCa3 = CDblIP(Value)
            Case "ChannelAssignmentCCX"
                ChannelAssignmentCCX = CInt(Value)
            Case "ChannelAssignmentCCY"
                ChannelAssignmentCCY = CInt(Value)
            Case "ChannelAssignmentMPFX"
                ChannelAssignmentMPFX = CInt(Value)
            Case "ChannelAssignmentMPFY"
                ChannelAssignmentMPFY = CInt(Value)
            Case "ChannelAssignmentCCFX"
                ChannelAssignmentCCFX = CInt(Value)
            Case "ChannelAssignmentCCFY"
                ChannelAssignmentCCFY = CInt(Value)
            Case "ChannelAssignmentMSAX"
                ChannelAssignmentMSAX = CInt(Value)
            Case "ChannelAssignmentMSAY"
                ChannelAssignmentMSAY = CInt(Value)
            Case "ChannelAssignmentMSAZ"
                ChannelAssignmentMSAZ = CInt(Value)
            Case "MSATastereingabe"
                ' MSATastereingabe is stored through implicit conversion, while MSLTastereingabe
                ' below uses CBool.
                MSATastereingabe(CByte(Index)) = Value
            Case "MSA3D"
                ' CBool accepts "True" or "False" and numeric text, where zero gives False and any
                ' other number gives True. Other text throws.
                MSA3D = CBool(Value)
            Case "MSA3POINTS"
                MSA3POINTS = CBool(Value)
            Case "ChannelAssignmentMSLX"
                ChannelAssignmentMSLX = CInt(Value)
            Case "ChannelAssignmentMSLY"
                ChannelAssignmentMSLY = CInt(Value)
            Case "ChannelAssignmentMSLZ"
                ChannelAssignmentMSLZ = CInt(Value)
            Case "MSLTastereingabe"
                MSLTastereingabe(CByte(Index)) = CBool(Value)
            Case "MSL3D"
                MSL3D = CBool(Value)
            Case "PantographToolSize"
                ' PantographToolSize and PantographThickness go through CInt, so 2.5 gives 2 and
                ' 3.5 gives 4.
                PantographToolSize = CInt(Value)
            Case "PantographSolidTool"
                PantographSolidTool = CBool(Value)
            Case "PantographThickness"
                PantographThickness = CInt(Value)
            Case "PantographDrawColor"
                ' In str2Color, the text "Color [Empty]" gives Color.Empty, and text without "=",
                ' such as "Color [Blue]", goes through Color.FromName.
                PantographDrawColor = str2Color(Value)
            Case "PantographChannelAssignmentX"
                PantographChannelAssignmentX = CInt(Value)
            Case "PantographChannelAssignmentY"
                PantographChannelAssignmentY = CInt(Value)
            Case "PantographChannelAssignmentZ"
                PantographChannelAssignmentZ = CInt(Value)
            Case "PantographShowDRO"
                PantographShowDRO = CBool(Value)
            Case "PantographDrawOption"
                PantographDrawOption = CInt(Value)
            Case "PantographDrawZLevel"
                PantographDrawZLevel = CDblIP(Value)
            Case "PantographShowOffset"
                PantographShowOffset = CBool(Value)
            Case "PantographOffsetX"
                PantographOffsetX = CDblIP(Value)
            Case "PantographOffsetY"
                PantographOffsetY = CDblIP(Value)
            Case "PantographFilter"
                PantographFilter = CDblIP(Value)
            Case "PantographXScale"
                PantographXScale = CDblIP(Value)
            Case "PantographYScale"
                PantographYScale = CDblIP(Value)
            Case "ChannelAssignmentOSA"
                ChannelAssignmentOSA = CInt(Value)
            Case "OSAa"
                OSAa = CDblIP(Value)
            Case "OSAvzz"
                OSAvzz = CBool(Value)
            Case "OSAvzx"
                OSAvzx = CBool(Value)
            Case "OSA2Xx"
                OSA2Xx = CBool(Value)
            Case "OSAToBeSetX"
                OSAToBeSetX = CDblIP(Value)
            Case "OSAToBeSetZ"
                OSAToBeSetZ = CDblIP(Value)

            Case "OSAChannelToAddToX"
                ' The channel to add to and the OSAAddToX and OSAAddToZ flags come from separate
                ' entries, and either may be read first.
                OSAChannelToAddToX = CInt(Value)
            Case "OSAChannelToAddToZ"
                OSAChannelToAddToZ = CInt(Value)

            Case "OSAAddToX"
                OSAAddToX = CBool(Value)
            Case "OSAAddToZ"
                OSAAddToZ = CBool(Value)
            Case "CPTSeperator"
                ' The separator is kept as the raw text, so a multi-character or empty entry is
                ' stored unchanged.
                CPTSeperator = Value
            Case "CPTModus"
                CPTModus = CInt(Value)
            Case "CPTCapturePerSec"
                CPTCapturePerSec = CDblIP(Value)
            Case "CPTWriteColumn"
                CPTWriteColumn(CByte(Index)) = CBool(Value)
            Case "CPTUseAsTrigger"
                CPTUseAsTrigger(CByte(Index)) = CBool(Value)
            Case "CPTSwitchEventEnabled"
                CPTSwitchEventEnabled(CByte(Index)) = CBool(Value)
            Case "ConstantAbtastPause"                      ' Bezeichnung ist missverständlich: Pause zwischen 2 Abtastungen in Millisekunden(ms)
                ' CByte limits the delay to 0 to 255 ms. A larger or negative value throws an
                ' OverflowException instead of being clipped.
                ConstantAbtastPause = CByte(Value)          ' gemeint ist hier: Verzögerungszeit, in Millisekunden(ms), bus GalnoRix von einem Capture-Comand zum anfordern des Sensors abzusenden.
            Case "IOSwitchSpring"
                IOSwitchSpring(CByte(Index)) = CBool(Value)
            Case "IOInvertOutput"
                IOInvertOutput(CByte(Index)) = CBool(Value)
                ' The output is flagged for refresh every time this entry is read, even when the
                ' inversion is unchanged. Index is used directly through implicit conversion.
                IOOutputRefresh(Index) = True
            Case "strIOInputDescription"
                strIOInputDescription(CByte(Index)) = Value
            Case "strIOOutputDescription"
                strIOOutputDescription(CByte(Index)) = Value
            Case "IOOutputManual"
                IOOutputManual(CByte(Index)) = CBool(Value)
            Case "IOOutputER"
                IOOutputER(CByte(Index)) = CInt(Value)
            Case "IOOutputEZ"
                IOOutputEZ(CByte(Index)) = CInt(Value)
            Case "IOOutputLZ"
                IOOutputLZ(CByte(Index)) = CInt(Value)
            Case "IOOutputLR"
                IOOutputLR(CByte(Index)) = CInt(Value)
            Case "IOOutputRange"
                ' CDbl follows the current culture's decimal separator, unlike Val, which always
                ' expects a dot. The same applies to the other CDbl cases below.
                IOOutputRange(CByte(Index)) = CDbl(Value)
            Case "IOOutputZTolerance"
                IOOutputZTolerance(CByte(Index)) = CDbl(Value)
            Case "IOOutputValue"
                IOOutputValue(CByte(Index)) = CDbl(Value)
            Case "IOOutputPort"
                IOOutputPort(CByte(Index)) = CInt(Value)
            Case "IOcefP1"
                IOcefP1(CByte(Index)) = CBool(Value)
            Case "IOcefP2"
                IOcefP2(CByte(Index)) = CBool(Value)
            Case "IOcefP3"
                IOcefP3(CByte(Index)) = CBool(Value)
            Case "IOcefP4"
                IOcefP4(CByte(Index)) = CBool(Value)
            Case "IOcefP5"
                IOcefP5(CByte(Index)) = CBool(Value)
            Case "IOcefP6"
                IOcefP6(CByte(Index)) = CBool(Value)

            Case "VideoBlackAndWhite"

                VideoBlackAndWhite = CBool(Value)
            Case "VideoRotate180"

                VideoRotate180 = CBool(Value)
            Case "VideoFlip"

                VideoFlip = CBool(Value)
            Case "VideoScaleX"

                ' VideoScaleX and VideoScaleY are whole numbers through CInt, while VideoScale
                ' further down goes through CDblIP.
                VideoScaleX = CInt(Value)
            Case "VideoScaleY"

                VideoScaleY = CInt(Value)
            Case "VideoFollowCursor"

                VideoFollowCursor = CBool(Value)
            Case "VideoCHSIZE"

                VideoCHSIZE = CInt(Value)
            Case "VideoCHTHICKNESS"

                VideoCHTHICKNESS = CInt(Value)
            Case "VideoCHISCIRCLE"

                ' VideoCHISCIRCLE goes through CInt, unlike its neighbours VideoCHIS120 and
                ' VideoCHFullScreen, which use CBool, so its entry needs numeric text.
                VideoCHISCIRCLE = CInt(Value)
            Case "VideoCHIS120"

                VideoCHIS120 = CBool(Value)
            Case "VideoCHFullScreen"

                VideoCHFullScreen = CBool(Value)
            Case "VideoCHAngle"

                VideoCHAngle = CDblIP(Value)
            Case "VideoCHCOLOR"

                VideoCHCOLOR = str2Color(Value)
            Case "VideoCHFOCUS"

                VideoCHFOCUS = CInt(Value)
            Case "VideoCHSTEPS"

                VideoCHSTEPS = CInt(Value)
            Case "VideoScale"

                VideoScale = CDblIP(Value)
            Case "VideoCameraOffsetX"

                VideoCameraOffsetX = CDblIP(Value)
            Case "VideoCameraOffsetY"

                VideoCameraOffsetY = CDblIP(Value)
            Case "VideoChannelAssignmentX"
                VideoChannelAssignmentX = Value
            Case "VideoChannelAssignmentY"
                VideoChannelAssignmentY = Value
            Case "VideoChannelAssignmentZ"
                VideoChannelAssignmentZ = Value
            Case "AnalogVREF" ' Externe Referenz Spannung des AD_Wandlers
                AnalogVREF(CByte(Index)) = CDbl(Value)
            Case "AnalogVDD"  ' Versorgungsspannung des Messverstaerkers
                AnalogVDD(CByte(Index)) = CDbl(Value)
            Case "AnalogAmplification"  ' Verstärkungsfactor
                AnalogAmplification(CByte(Index)) = CDbl(Value)
            Case "AnalogFormatindex"  ' Formatbezeichnung
                ' CByte limits the format index to 0 to 255 and throws for anything outside that
                ' range.
                AnalogFormatindex(CByte(Index)) = CByte(Value)
                ' AnalogFormat is refreshed from AnalogFormatSource in the same entry, so the live
                ' format follows the index at once; the Temp index below updates no format.
                AnalogFormat(CByte(Index)) = AnalogFormatSource(AnalogFormatindex(CByte(Index)))

            Case "AnalogVREFTemp" ' Externe Referenz Spannung des AD_Wandlers
                AnalogVREFTemp(CByte(Index)) = CDbl(Value)
            Case "AnalogVDDTemp"  ' Versorgungsspannung des Messverstaerkers
                AnalogVDDTemp(CByte(Index)) = CDbl(Value)
            Case "AnalogAmplificationTemp"  ' Verstärkungsfactor
                AnalogAmplificationTemp(CByte(Index)) = CDbl(Value)
            Case "AnalogFormatindexTemp"  ' Formatbezeichnung
                ' CByte limits the format index to 0 to 255 and throws for anything outside that
                ' range.
                AnalogFormatindexTemp(CByte(Index)) = CByte(Value)
            Case "QAResolution"
                QAResolution(CByte(Index)) = CInt(Value)
            Case "QAZgesteuertesNullen"
                QAZgesteuertesNullen(CByte(Index)) = CBool(Value)
            Case "QANEGZgesteuertesNullen"
                QANEGZgesteuertesNullen(CByte(Index)) = CBool(Value)

            Case "QAResolutionTemp"
                QAResolutionTemp(CByte(Index)) = CInt(Value)
            Case "QAZgesteuertesNullenTemp"
                QAZgesteuertesNullenTemp(CByte(Index)) = CBool(Value)
            Case "QANEGZgesteuertesNullenTemp"
                QANEGZgesteuertesNullenTemp(CByte(Index)) = CBool(Value)
            Case "QAUserResolution"
                QAUserResolution(CByte(Index)) = CDblIP(Value)
            Case "QAUserResolutionTemp"
                QAUserResolutionTemp(CByte(Index)) = CDblIP(Value)
            Case "BIN6ZgesteuertesNullen"
                BIN6ZgesteuertesNullen(CByte(Index)) = CBool(Value)
            Case "BIN6ZgesteuertesNullenTemp"
                BIN6ZgesteuertesNullenTemp(CByte(Index)) = CBool(Value)

            Case "IgagingZ1gesteuertesNullen"
                IgagingZ1gesteuertesNullen(CByte(Index)) = CBool(Value)
            Case "IgagingZ1gesteuertesNullenTemp"
                IgagingZ1gesteuertesNullenTemp(CByte(Index)) = CBool(Value)
            Case "IgagingZ2gesteuertesNullen"
                IgagingZ2gesteuertesNullen(CByte(Index)) = CBool(Value)
            Case "IgagingZ2gesteuertesNullenTemp"
                IgagingZ2gesteuertesNullenTemp(CByte(Index)) = CBool(Value)
            ' Unlike RotaryEnabled and the Temp entry, this Case passes the new resolution and its
            ' channel to frmRotary right away.
            Case "RotaryResolution"
                RotaryResolution(CByte(Index)) = CInt(Value)
                'UpDate Rotary Form
                frmRotary.SetRotaryResolutionValue(RotaryResolution(CByte(Index)), CByte(Index))
            Case "RotaryResolutionTemp"
                RotaryResolutionTemp(CByte(Index)) = CInt(Value)
            Case "RotaryResetEnabled"
                RotaryResetEnabled(CByte(Index)) = CBool(Value)
            Case "RotaryResetEnabledTemp"
                RotaryResetEnabledTemp(CByte(Index)) = CBool(Value)
            Case "RotaryUserResolution"
                RotaryUserResolution(CByte(Index)) = CDblIP(Value)
            Case "RotaryUserResolutionTemp"
                RotaryUserResolutionTemp(CByte(Index)) = CDblIP(Value)
            Case "RotaryFaktor"
                RotaryFaktor(CByte(Index)) = CDblIP(Value)
            Case "RotaryFaktorTemp"
                RotaryFaktorTemp(CByte(Index)) = CDblIP(Value)
            Case "RotaryDMSEnabled"
                RotaryDMSEnabled(CByte(Index)) = CBool(Value)
            Case "RotaryDMSEnabledTemp"
                RotaryDMSEnabledTemp(CByte(Index)) = CBool(Value)
            Case "UserShortCuts"
                ' Value is not read. Each entry sets the key flag named by Index and Index_m to
                ' True, so keys that are absent from the file keep whatever state they had before.
                UserShortCuts(CByte(Index)).SCKeys(CByte(Index_m)) = True


        End Select

        ' The rank matrix is built on the first call that reaches this point, whatever entry that
        ' call carried. Nothing here resets RangMatrixIsCalculated, so later calls skip the work.
        If Not RangMatrixIsCalculated Then
            'Rang Matrix anlegen
            RangMatrix = RankMaker()
            ' The flag is set only after RankMaker returns, so if RankMaker throws, a later call
            ' tries again.
            RangMatrixIsCalculated = True
        End If


    End Sub





End Module
