Partial Module OpenSaveXML

    ''' <summary>
    ''' Writes the whole settings file in one forward pass: an XML declaration, a block of
    ''' diagnostic comments, and then a single Variable root with one child section per feature
    ''' area. Values are read from the shared modules Variable and STEUERFUNKTION, from myServer
    ''' and, for open windows, from the display forms; none of them is changed. Each setting becomes
    ''' an empty element with Type and Value attributes, plus Index and Index_m for array entries.
    ''' Nothing is validated or caught, so every array must already be sized and filled before the
    ''' call.
    ''' </summary>
    Public Sub XMLWriter(ByVal FilePath As String)
        ' This is used only as the Case label for True in the Loaded selects further down. It must
        ' stay True, or a loaded window would match neither case and get no position elements.
        Dim b3BinaerKanal As Boolean = True
        ' The default UnicodeEncoding is UTF-16 little-endian with a byte order mark. The writer
        ' emits that mark first, and the declaration from WriteStartDocument names the encoding as
        ' utf-16. Whatever reads the file back has to accept UTF-16 rather than assume UTF-8, and
        ' each character takes at least two bytes on disk.
        Dim oEncoder As New System.Text.UnicodeEncoding
        ' Constructing the writer with a path creates or truncates the file at once. The previous
        ' settings are gone before anything new is written.
        Dim oXmlWriter As New Xml.XmlTextWriter(FilePath, oEncoder)
        Dim strSprache As String = ""

        ' Any index other than "1" or "2" leaves the suffix empty, and the version line then has
        ' no language tag.
        Select Case Variable.Sprachindex
            Case "1"
                strSprache = "DE"
            Case "2"
                strSprache = "EN"
        End Select

        ' Den XmlWriter konfigurieren
        With oXmlWriter
            ' With Indentation 4, each nesting level is indented four spaces.
            .Formatting = Xml.Formatting.Indented
            .Indentation = 4
            ' Die Datei erzeugen
            .WriteStartDocument()

            ' These comments are diagnostics only; they sit before the root element and carry no
            ' settings.
            .WriteComment(Variable.MyNetworkProperties.ComputerName)
            ' Comments placed before the root element are legal in the XML prolog, so this
            ' diagnostic block does not disturb the element tree that follows. The ComputerName
            ' value comes first, as bare text with no label, followed by labelled lines for the
            ' operating system and the architecture.
            .WriteComment("OS : " & Environment.OSVersion.ToString)
            .WriteComment("Architecture: " & GetOSArchitecture())
            ' The language tag follows the version number directly, with no space between them.
            .WriteComment("GalnoRix V." & My.Application.Info.Version.ToString & strSprache & " - User Settings")
            ' Firmware version and serial number are written with no label. In the file they
            ' appear as two unlabelled comments directly after the version line, and only their
            ' position tells them apart.
            .WriteComment(Variable.strFirmwareVersion)
            .WriteComment(Variable.strSerialNr)
            ' This status, like USB, TCP client, Wifi and WifiSamplePause below, appears only as
            ' comment text. None of these fields is saved as an element under Variable, so a
            ' reader that looks only at elements will not find them. Each check writes exactly one
            ' of two fixed texts, and any flag value other than True takes the Else text.
            If Variable.EmulatorDisabled = True Then
                .WriteComment("Emulator Disabled")
            Else
                .WriteComment("Emulator Enabled")
            End If
            If Variable.USBOffen = True Then
                .WriteComment("USB connected")
            Else
                .WriteComment("USB disconnected")
            End If

            ' Adapters must not be Nothing. IPAdress, SubnetMask and DefaultGateway are read with
            ' the same index, so each needs at least as many entries as Adapters.
            If Variable.MyNetworkProperties.Adapters.Length > 0 Then
                ' An empty comment is written as "<!---->" and acts as a visual separator between
                ' diagnostic groups.
                .WriteComment("")
                .WriteComment("Network Adapters:")
                ' The loop index also indexes IPAdress, SubnetMask and DefaultGateway. The address
                ' lines printed for adapter i belong to that adapter only if those arrays are kept
                ' in the same order as Adapters.
                For i As Integer = 0 To Variable.MyNetworkProperties.Adapters.Length - 1
                    ' Numbering in the comment is 1-based: loop index 0 is shown as "1. ", index 1
                    ' as "2. ", and so on, followed by the adapter description. The name and
                    ' interface type follow on their own lines without a number.
                    .WriteComment((i + 1).ToString & ". " & Variable.MyNetworkProperties.Adapters(i).Description)
                    .WriteComment(Variable.MyNetworkProperties.Adapters(i).Name)
                    ' ToString of the interface type gives its text form. For an enum value that
                    ' is the member name, such as Ethernet, rather than the underlying number.
                    .WriteComment(Variable.MyNetworkProperties.Adapters(i).NetworkInterfaceType.ToString())

                    ' Each address may be Nothing for an adapter without that setting; it is then
                    ' shown as "- ".
                    If Variable.MyNetworkProperties.IPAdress(i) IsNot Nothing Then
                        ' Every adapter yields exactly six comments: three identifying lines, then
                        ' IP, SM and GW. A missing address still gets its placeholder line, so all
                        ' blocks have the same shape. For example, two adapters give twelve
                        ' comment lines between the two empty separators.
                        .WriteComment("IP: " & Variable.MyNetworkProperties.IPAdress(i))
                    Else
                        ' The placeholder ends in a space, not a dash. XmlTextWriter rejects
                        ' comment text that ends with "-" or contains "--", so the save would
                        ' throw here. The same rule applies to every string passed to
                        ' WriteComment, including computer name, firmware, serial and adapter
                        ' texts.
                        .WriteComment("IP: " & "- ")
                    End If
                    ' The mask and gateway lines follow the same rule as the IP line. A Nothing
                    ' entry is written as "SM: - " or "GW: - ", with the space at the end for the
                    ' same reason.
                    If Variable.MyNetworkProperties.SubnetMask(i) IsNot Nothing Then
                        .WriteComment("SM: " & Variable.MyNetworkProperties.SubnetMask(i))
                    Else
                        .WriteComment("SM: " & "- ")
                    End If
                    If Variable.MyNetworkProperties.DefaultGateway(i) IsNot Nothing Then
                        .WriteComment("GW: " & Variable.MyNetworkProperties.DefaultGateway(i))
                    Else
                        .WriteComment("GW: " & "- ")
                    End If

                Next
                ' The closing separator, like the opening one, is written only when Adapters is
                ' not empty. With no adapters, the comment after the USB line is the TCP client
                ' state, and no separator appears between them.
                .WriteComment("")
            End If

            If Variable.WifiTCPClientConnected = True Then
                .WriteComment("TCP Client connected")
            Else
                .WriteComment("TCP Client disconnected")
            End If
            If Variable.WifiConnected = True Then
                .WriteComment("Wifi connected")
            Else
                .WriteComment("Wifi disconnected")
            End If
            ' The pause value is formatted with ToString after its label. A value of 20, for
            ' example, gives the comment "WifiSamplePause: 20".
            .WriteComment("WifiSamplePause: " & Variable.WifiSamplePause.ToString)
            .WriteComment("")

            ' Each channel is tested against its own bit value: Ch1=1, Ch2=2, Ch3=64, Ch4=8,
            ' Ch5=16, Ch6=32. Example: SkipChannelinHW = 65 (64 + 1) prints "1" for Ch1 and Ch3
            ' and "0" for the rest.
            If (Variable.SkipChannelinHW And 1) = 1 Then
                .WriteComment("Skip Ch1: 1")
            Else
                .WriteComment("Skip Ch1: 0")
            End If
            If (Variable.SkipChannelinHW And 2) = 2 Then
                .WriteComment("Skip Ch2: 1")
            Else
                .WriteComment("Skip Ch2: 0")
            End If
            ' No bit 4 test is made for any channel. A mask of 4 alone therefore prints 0 for all
            ' six channels, while 64 alone prints 1 only for Ch3.
            If (Variable.SkipChannelinHW And 64) = 64 Then
                .WriteComment("Skip Ch3: 1")
            Else
                .WriteComment("Skip Ch3: 0")
            End If
            If (Variable.SkipChannelinHW And 8) = 8 Then
                .WriteComment("Skip Ch4: 1")
            Else
                .WriteComment("Skip Ch4: 0")
            End If
            If (Variable.SkipChannelinHW And 16) = 16 Then
                .WriteComment("Skip Ch5: 1")
            Else
                .WriteComment("Skip Ch5: 0")
            End If
            If (Variable.SkipChannelinHW And 32) = 32 Then
                .WriteComment("Skip Ch6: 1")
            Else
                .WriteComment("Skip Ch6: 0")
            End If

            .WriteComment("")
            ' Both arrays have indexes 0 to 6; index 0 is never used, so channel numbers map
            ' directly.
            Dim Connected(6) As Boolean
            Dim AdapterErrorCode(6) As String
            ' The comparison is exact, including the leading and trailing space. A type string
            ' with different padding or case is not treated as BIN6.
            If STEUERFUNKTION.typKanal1AB = " BIN6 " Then
                ' Mid is 1-based and takes characters 5 to 8 of the adapter status. Example:
                ' "xxxx1000" gives "1000", which counts as connected. A status shorter than 5
                ' characters gives an empty code and Connected False.
                AdapterErrorCode(1) = Mid(Variable.AdapterErrorCode(1), 5, 4)
                ' Mid returns fewer than four characters when the status is short. For example,
                ' "xxxx10" gives "10", which is not "1000", so the channel is reported as not
                ' connected and the short code is shown as it is.
                If AdapterErrorCode(1) = "1000" Then
                    Connected(1) = True
                Else
                    Connected(1) = False
                End If
                ' The same local entry is reused. It first holds the raw four-character code and
                ' is then replaced by the display text. For code "1000" it becomes " Connected:
                ' True Code: 1000", and the leading space keeps it apart from the type text it is
                ' appended to later.
                AdapterErrorCode(1) = " Connected: " & Connected(1).ToString & " Code: " & AdapterErrorCode(1)
            End If
            ' Channels 2 to 6 repeat these steps, each with its own type field and status entry.
            ' Each channel is decided on its own, so with any mix of BIN6 and other types, only
            ' the BIN6 lines get a suffix.
            If STEUERFUNKTION.typKanal2AB = " BIN6 " Then
                AdapterErrorCode(2) = Mid(Variable.AdapterErrorCode(2), 5, 4)
                If AdapterErrorCode(2) = "1000" Then
                    Connected(2) = True
                Else
                    Connected(2) = False
                End If
                AdapterErrorCode(2) = " Connected: " & Connected(2).ToString & " Code: " & AdapterErrorCode(2)
            End If
            If STEUERFUNKTION.typKanal3AB = " BIN6 " Then
                AdapterErrorCode(3) = Mid(Variable.AdapterErrorCode(3), 5, 4)
                If AdapterErrorCode(3) = "1000" Then
                    Connected(3) = True
                Else
                    Connected(3) = False
                End If
                AdapterErrorCode(3) = " Connected: " & Connected(3).ToString & " Code: " & AdapterErrorCode(3)
            End If
            If STEUERFUNKTION.typKanal4AB = " BIN6 " Then
                AdapterErrorCode(4) = Mid(Variable.AdapterErrorCode(4), 5, 4)
                If AdapterErrorCode(4) = "1000" Then
                    Connected(4) = True
                Else
                    Connected(4) = False
                End If
                AdapterErrorCode(4) = " Connected: " & Connected(4).ToString & " Code: " & AdapterErrorCode(4)
            End If
            If STEUERFUNKTION.typKanal5AB = " BIN6 " Then
                AdapterErrorCode(5) = Mid(Variable.AdapterErrorCode(5), 5, 4)
                If AdapterErrorCode(5) = "1000" Then
                    Connected(5) = True
                Else
                    Connected(5) = False
                End If
                AdapterErrorCode(5) = " Connected: " & Connected(5).ToString & " Code: " & AdapterErrorCode(5)
            End If
            If STEUERFUNKTION.typKanal6AB = " BIN6 " Then
                AdapterErrorCode(6) = Mid(Variable.AdapterErrorCode(6), 5, 4)
                If AdapterErrorCode(6) = "1000" Then
                    Connected(6) = True
                Else
                    Connected(6) = False
                End If
                AdapterErrorCode(6) = " Connected: " & Connected(6).ToString & " Code: " & AdapterErrorCode(6)
            End If

            ' Six device lines follow, one per channel, whatever the type. Only the BIN6 channels
            ' carry the connection suffix prepared above.
            .WriteComment("Devices:")
            ' AdapterErrorCode stays Nothing for channels that are not BIN6. VB string
            ' concatenation treats Nothing as "", so those lines end after the type text.
            .WriteComment("P1: " & STEUERFUNKTION.typKanal1AB & STEUERFUNKTION.typKanal1 & AdapterErrorCode(1))
            ' Example: if typKanal2AB is " BIN6 " and the status reads "xxxx1000", the comment
            ' starts "P2:  BIN6 " with two spaces. The label ends with a space and the type text
            ' begins with one. The line then continues with typKanal2 and " Connected: True Code:
            ' 1000".
            .WriteComment("P2: " & STEUERFUNKTION.typKanal2AB & STEUERFUNKTION.typKanal2 & AdapterErrorCode(2))
            .WriteComment("P3: " & STEUERFUNKTION.typKanal3AB & STEUERFUNKTION.typKanal3 & AdapterErrorCode(3))
            .WriteComment("P4: " & STEUERFUNKTION.typKanal4AB & STEUERFUNKTION.typKanal4 & AdapterErrorCode(4))
            .WriteComment("P5: " & STEUERFUNKTION.typKanal5AB & STEUERFUNKTION.typKanal5 & AdapterErrorCode(5))
            .WriteComment("P6: " & STEUERFUNKTION.typKanal6AB & STEUERFUNKTION.typKanal6 & AdapterErrorCode(6))


            ' Every settings section below nests inside this root. Its end is the second-to-last
            ' WriteEndElement before Close.
            .WriteStartElement("Variable")

            ' Main is the first child of the root. Each setting here is an element with attributes
            ' only, and XmlTextWriter closes it in the short form on its own indented line, e.g.
            ' <EnableShortCuts Type="Boolean" Value="True" />.
            .WriteStartElement("Main")
            ' In most places the element name is the name of the Variable field it reads, so an
            ' element name in the file leads straight to its source field.
            .WriteStartElement("strConfSavePath")
            ' Type is a text label for the reader; it does not change how Value is formatted.
            ' Booleans, for example, are written as "True" or "False".
            .WriteAttributeString("Type", "String")
            ' ToString throws if the field is Nothing, so every field saved this way, including
            ' per-channel string arrays, must be set before saving.
            .WriteAttributeString("Value", Variable.strConfSavePath.ToString)
            ' Each WriteStartElement in this method is paired with exactly one WriteEndElement,
            ' closing in reverse order. One missing or extra call shifts every later setting into
            ' the wrong parent and breaks the nesting that ends at the root.
            .WriteEndElement()

            .WriteStartElement("EnableShortCuts")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.EnableShortCuts.ToString)
            .WriteEndElement()

            ' Closes Main; Systemstatus opens next as its sibling under the root.
            .WriteEndElement()

            ' Systemstatus begins with two whole-byte masks. One Channel_N block per channel
            ' follows, each holding 14 elements: seven current settings followed by their seven
            ' Old or Temp copies in the same order.
            .WriteStartElement("Systemstatus")
            .WriteStartElement("SkipChannel")
            .WriteAttributeString("Type", "Byte")
            ' The mask is saved as one number, not bit by bit, so 65 is written as Value="65". The
            ' skip comments above decode only SkipChannelinHW, not this field.
            .WriteAttributeString("Value", Variable.SkipChannel.ToString)
            .WriteEndElement()
            .WriteStartElement("SkipChannelinHW")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.SkipChannelinHW.ToString)
            .WriteEndElement()
            ' Per-channel sections use channels 1 to 6. Each gets a Channel_N wrapper closed by
            ' the second WriteEndElement at the end of the loop body. The items inside repeat the
            ' channel number as Index.
            For i As Integer = 1 To 6
                ' The wrapper name carries the channel number, e.g. Channel_3. The names Channel_1
                ' to Channel_6 recur in Prozessor, Keyboard, Clipboard, File, Excel, Speech,
                ' Display, RPM, VirtualDisplay, CNC and Control_Panel. A reader must therefore
                ' look them up inside the right section, not across the whole file.
                .WriteStartElement("Channel_" & i.ToString)
                ' The wrapper already names the channel, but each entry also carries its own
                ' Index. An element can therefore be matched to its channel without looking at its
                ' parent.
                .WriteStartElement("optMm_checked")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                ' Each channel setting is saved together with its Old or Temp copy. The arrays for
                ' both must reach index 6.
                .WriteAttributeString("Value", Variable.optMm_checked(i).ToString)
                .WriteEndElement()

                .WriteStartElement("optInch_checked")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.optInch_checked(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ckbUnits_checkstate")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ckbUnits_checkstate(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ckbTz_text")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.ckbTz_text(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ckbTz_checkstate")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ckbTz_checkstate(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ckbUs_checkstate")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ckbUs_checkstate(i).ToString)
                .WriteEndElement()

                .WriteStartElement("RotaryEnabled")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.RotaryEnabled(i).ToString)
                .WriteEndElement()

                .WriteStartElement("optMm_checkedOld")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.optMm_checkedOld(i).ToString)
                .WriteEndElement()

                .WriteStartElement("optInch_checkedOld")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.optInch_checkedOld(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ckbUnits_checkstateOld")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ckbUnits_checkstateOld(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ckbTz_textOld")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.ckbTz_textOld(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ckbTz_checkstateOld")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ckbTz_checkstateOld(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ckbUs_checkstateOld")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ckbUs_checkstateOld(i).ToString)
                .WriteEndElement()

                .WriteStartElement("RotaryEnabledTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.RotaryEnabledTemp(i).ToString)
                .WriteEndElement()
                .WriteEndElement()
            Next
            ' Closes Systemstatus after Channel_6; ComPort opens next as its sibling.
            .WriteEndElement()

            ' ComPort holds only single values, so none of its children has an Index attribute.
            ' Raw strings are passed without ToString, while numbers and flags go through
            ' ToString.
            .WriteStartElement("ComPort")
            .WriteStartElement("frmComPortPort")
            .WriteAttributeString("Type", "String")
            ' A string passed without ToString may be Nothing. XmlTextWriter then writes an empty
            ' Value instead of throwing.
            .WriteAttributeString("Value", Variable.frmComPortPort)
            .WriteEndElement()
            .WriteStartElement("frmComPortBaudrate")
            .WriteAttributeString("Type", "Integer")
            ' Numbers are written as plain decimal text with no unit. A rate of 9600, for example,
            ' is stored as Value="9600".
            .WriteAttributeString("Value", Variable.frmComPortBaudrate.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortDatabits")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.frmComPortDatabits.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortParity")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.frmComPortParity.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortStopbits")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.frmComPortStopbits.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortFlowcontrol")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.frmComPortFlowcontrol.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortOpenOnStart")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.frmComPortOpenOnStart.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortSendString")
            .WriteAttributeString("Type", "String")
            ' XmlTextWriter escapes markup characters such as &, < and the double quote inside
            ' attribute values. A send string such as "a&b" is stored as a&amp;b and cannot break
            ' the element.
            .WriteAttributeString("Value", Variable.frmComPortSendString)
            .WriteEndElement()
            .WriteStartElement("frmComPortSendDataType")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.frmComPortSendDataType.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortSendOnStart")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.frmComPortSendOnStart.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortSendLoop")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.frmComPortSendLoop.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortWait4Data")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.frmComPortWait4Data.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortLoopTime")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.frmComPortLoopTime.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortPackageSize")
            .WriteAttributeString("Type", "Short")
            .WriteAttributeString("Value", Variable.frmComPortPackageSize.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortStartByteType")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.frmComPortStartByteType.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortStartByteString")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.frmComPortStartByteString)
            .WriteEndElement()
            .WriteStartElement("frmComPortMinusByteString")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.frmComPortMinusByteString)
            .WriteEndElement()
            .WriteStartElement("frmComPortPlusByteString")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.frmComPortPlusByteString)
            .WriteEndElement()
            .WriteStartElement("frmComPortEncoding")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.frmComPortEncoding.ToString)
            .WriteEndElement()
            .WriteStartElement("frmComPortMultiplikator")
            .WriteAttributeString("Type", "Decimal")
            .WriteAttributeString("Value", Variable.frmComPortMultiplikator.ToString)
            .WriteEndElement()

            .WriteEndElement()

            ' Wifi has no Channel_N wrappers. Single settings and arrays sit directly in the
            ' section, and array entries are told apart by an Index that starts at 0.
            ' Configuration values and status flags are saved side by side.
            .WriteStartElement("Wifi")
            .WriteStartElement("WifiClientIP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiClientIP)
            .WriteEndElement()
            .WriteStartElement("WifiClientPort")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.WifiClientPort.ToString)
            .WriteEndElement()
            .WriteStartElement("WifiClientAutoConnect")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiClientAutoConnect.ToString)
            .WriteEndElement()
            .WriteStartElement("WifiClientReAutoConnect")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiClientReAutoConnect.ToString)
            .WriteEndElement()
            .WriteStartElement("WifiEnabled")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiEnabled.ToString)
            .WriteEndElement()
            .WriteStartElement("WifiModuleReady")
            .WriteAttributeString("Type", "Boolean")
            ' Status flags are saved as ordinary Boolean settings, so the file records each flag's
            ' value at the moment of saving.
            .WriteAttributeString("Value", Variable.WifiModuleReady.ToString)
            .WriteEndElement()
            .WriteStartElement("WifiModuleConnectedToAP")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiModuleConnectedToAP.ToString)
            .WriteEndElement()
            .WriteStartElement("WifiModuleTCPConnected")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiModuleTCPConnected.ToString)
            .WriteEndElement()
            .WriteStartElement("WifiModuleTCPConnectedAP")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiModuleTCPConnectedAP.ToString)
            .WriteEndElement()
            ' This array has no Nothing check, unlike the Wifi arrays below, so it must exist when
            ' saving. Its indexes start at 0, while the channel arrays start at 1.
            For i As Integer = 0 To Variable.WifiInitResult.Length - 1
                ' Example: an array of three entries gives three WifiInitResult elements with
                ' Index 0, 1 and 2. An array of length zero gives none, and
                ' WifiModuleFirmwareVersion follows directly.
                .WriteStartElement("WifiInitResult")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.WifiInitResult(i).ToString)
                .WriteEndElement()
            Next

            .WriteStartElement("WifiModuleFirmwareVersion")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiModuleFirmwareVersion)
            .WriteEndElement()

            ' This pattern repeats for the Wifi arrays. An array that is Nothing gives one element
            ' with no Index and Value "Nothing". An array that exists gives one indexed element
            ' per entry, with "Nothing" for empty entries.
            If Variable.WifiModuleConnectedToAPInfo IsNot Nothing Then
                For i As Integer = 0 To Variable.WifiModuleConnectedToAPInfo.Length - 1
                    If Variable.WifiModuleConnectedToAPInfo(i) IsNot Nothing Then
                        ' Both branches write the same element name and Index, so every slot of
                        ' the array gets exactly one element. Only the Value differs, and the
                        ' literal text "Nothing" stands for an empty slot.
                        .WriteStartElement("WifiModuleConnectedToAPInfo")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "String")
                        .WriteAttributeString("Value", Variable.WifiModuleConnectedToAPInfo(i))
                        .WriteEndElement()
                    Else
                        .WriteStartElement("WifiModuleConnectedToAPInfo")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "String")
                        .WriteAttributeString("Value", "Nothing")
                        .WriteEndElement()
                    End If
                Next
            Else
                .WriteStartElement("WifiModuleConnectedToAPInfo")
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", "Nothing")
                .WriteEndElement()
            End If

            ' The client count is saved as a separate number. Nothing here ties it to the size of
            ' WifiMyClientsInfo below.
            .WriteStartElement("WifiStationNumberOfClients")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.WifiStationNumberOfClients.ToString)
            .WriteEndElement()

            If Variable.WifiMyClientsInfo IsNot Nothing Then
                ' GetLength(0) gives the number of rows. Each row produces one element per column,
                ' in row order. A 3 × 2 array gives six elements: (0,0), (0,1), (1,0), (1,1),
                ' (2,0), (2,1).
                For i As Integer = 0 To Variable.WifiMyClientsInfo.GetLength(0) - 1
                    ' The column counter is a Byte, so the second dimension must have 1 to 255
                    ' entries. An empty dimension gives a bound of -1, which does not fit a Byte
                    ' and throws.
                    For m As Byte = 0 To Variable.WifiMyClientsInfo.GetLength(1) - 1
                        If Variable.WifiMyClientsInfo(i, m) IsNot Nothing Then
                            .WriteStartElement("WifiMyClientsInfo")
                            .WriteAttributeString("Index", i.ToString)
                            ' Index_m carries the column, so each element of this two-dimensional
                            ' array is located by both attributes together.
                            .WriteAttributeString("Index_m", m.ToString)
                            .WriteAttributeString("Type", "String")
                            .WriteAttributeString("Value", Variable.WifiMyClientsInfo(i, m))
                            .WriteEndElement()
                        Else
                            .WriteStartElement("WifiMyClientsInfo")
                            .WriteAttributeString("Index", i.ToString)
                            .WriteAttributeString("Index_m", m.ToString)
                            .WriteAttributeString("Type", "String")
                            ' A missing entry is recorded with its coordinates instead of
                            ' "Nothing". Example: row 2, column 0 gives "2, 0 Is Nothing".
                            .WriteAttributeString("Value", i.ToString & ", " & m.ToString & " Is Nothing")
                            .WriteEndElement()
                        End If
                    Next
                Next
            Else
                .WriteStartElement("WifiMyClientsInfo")
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", "Nothing")
                .WriteEndElement()
            End If

            .WriteStartElement("WifiModuleMode")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.WifiModuleMode.ToString)
            .WriteEndElement()

            ' Same Nothing handling as the string arrays, but the attribute name written here is
            ' "Value " rather than "Value".
            If Variable.SteeringBytesInFlash IsNot Nothing Then
                For i As Integer = 0 To Variable.SteeringBytesInFlash.Length - 1
                    ' Entries are written with ToString and have no per-entry Nothing check,
                    ' unlike the string arrays around them. The array-level check above is the
                    ' only guard.
                    .WriteStartElement("SteeringBytesInFlash")
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Type", "Byte")
                    .WriteAttributeString("Value ", Variable.SteeringBytesInFlash(i).ToString)
                    .WriteEndElement()
                Next
            Else
                .WriteStartElement("SteeringBytesInFlash")
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value ", "Nothing")
                .WriteEndElement()
            End If

            If Variable.ATStringInFlash IsNot Nothing Then
                For i As Integer = 0 To Variable.ATStringInFlash.Length - 1
                    If Variable.ATStringInFlash(i) IsNot Nothing Then
                        .WriteStartElement("ATStringInFlash")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "String")
                        .WriteAttributeString("Value", Variable.ATStringInFlash(i))
                        .WriteEndElement()
                    Else
                        .WriteStartElement("ATStringInFlash")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "String")
                        .WriteAttributeString("Value", "Nothing")
                        .WriteEndElement()
                    End If
                Next
            Else
                .WriteStartElement("ATStringInFlash")
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", "Nothing")
                .WriteEndElement()
            End If

            .WriteStartElement("WifiSetupErrorCode")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.WifiSetupErrorCode.ToString)
            .WriteEndElement()
            If Variable.WifiAvailableAP IsNot Nothing Then
                For i As Integer = 0 To Variable.WifiAvailableAP.Length - 1
                    If Variable.WifiAvailableAP(i) IsNot Nothing Then
                        .WriteStartElement("WifiAvailableAP")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "String")
                        .WriteAttributeString("Value", Variable.WifiAvailableAP(i))
                        .WriteEndElement()
                    Else
                        .WriteStartElement("WifiAvailableAP")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "String")
                        .WriteAttributeString("Value", "Nothing")
                        .WriteEndElement()
                    End If
                Next
            Else
                .WriteStartElement("WifiAvailableAP")
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", "Nothing")
                .WriteEndElement()
            End If

            ' Two parallel groups are saved: WifiDHCP, WifiIP, WifiGateway and WifiMask, and then
            ' the same four with the _CUR suffix. Each element reads its own field, and the two
            ' groups are not compared.
            .WriteStartElement("WifiDHCP")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiDHCP.ToString)
            .WriteEndElement()

            .WriteStartElement("WifiIP")
            .WriteAttributeString("Type", "String")
            ' Address strings are written as stored, with no format check. An empty or Nothing
            ' field gives an empty Value.
            .WriteAttributeString("Value", Variable.WifiIP)
            .WriteEndElement()

            .WriteStartElement("WifiGateway")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiGateway)
            .WriteEndElement()

            .WriteStartElement("WifiMask")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiMask)
            .WriteEndElement()

            .WriteStartElement("WifiDHCP_CUR")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiDHCP_CUR.ToString)
            .WriteEndElement()

            .WriteStartElement("WifiIP_CUR")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiIP_CUR)
            .WriteEndElement()

            .WriteStartElement("WifiGateway_CUR")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiGateway_CUR)
            .WriteEndElement()

            .WriteStartElement("WifiMask_CUR")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiMask_CUR)
            .WriteEndElement()

            .WriteStartElement("WifiPort")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.WifiPort.ToString)
            .WriteEndElement()

            .WriteStartElement("WifiModuleMAC")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiModuleMAC)
            .WriteEndElement()

            .WriteStartElement("WifiAPMAC")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiAPMAC)
            .WriteEndElement()

            .WriteStartElement("WifiSSID")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiSSID)
            .WriteEndElement()

            .WriteStartElement("WifiPswd")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiPswd)
            .WriteEndElement()

            .WriteStartElement("WifiSTAAPChannel")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiSTAAPChannel)
            .WriteEndElement()

            .WriteStartElement("WifiSTAAPRSSI")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiSTAAPRSSI)
            .WriteEndElement()

            .WriteStartElement("WifiInitTime")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.WifiInitTime.ToString)
            .WriteEndElement()

            If Variable.WifiConnectedStations IsNot Nothing Then
                For i As Integer = 0 To Variable.WifiConnectedStations.Length - 1
                    If Variable.WifiConnectedStations(i) IsNot Nothing Then
                        .WriteStartElement("WifiConnectedStations")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "String")
                        .WriteAttributeString("Value", Variable.WifiConnectedStations(i))
                        .WriteEndElement()
                    Else
                        .WriteStartElement("WifiConnectedStations")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "String")
                        .WriteAttributeString("Value", "Nothing")
                        .WriteEndElement()
                    End If
                Next
            Else
                .WriteStartElement("WifiConnectedStations")
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", "Nothing")
                .WriteEndElement()
            End If

            ' The settings ending in AP form their own group and are saved in the same flat style
            ' as the ones above.
            .WriteStartElement("WifiIPAP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiIPAP)
            .WriteEndElement()

            .WriteStartElement("WifiGatewayAP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiGatewayAP)
            .WriteEndElement()

            .WriteStartElement("WifiMaskAP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiMaskAP)
            .WriteEndElement()

            .WriteStartElement("WifiDHCPServer")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiDHCPServer.ToString)
            .WriteEndElement()

            .WriteStartElement("WifiStartIP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiStartIP)
            .WriteEndElement()

            .WriteStartElement("WifiEndIP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiEndIP)
            .WriteEndElement()

            .WriteStartElement("WifiMACAP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiMACAP)
            .WriteEndElement()

            .WriteStartElement("WifiSSIDAP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiSSIDAP)
            .WriteEndElement()

            .WriteStartElement("WifiShowSSID")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.WifiShowSSID.ToString)
            .WriteEndElement()

            .WriteStartElement("WifiPswdAP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiPswdAP)
            .WriteEndElement()

            .WriteStartElement("WifiChannelAP")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.WifiChannelAP.ToString)
            .WriteEndElement()

            .WriteStartElement("WifiEcnAP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiEcnAP)
            .WriteEndElement()

            .WriteStartElement("WifiMaxConnAP")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.WifiMaxConnAP)
            .WriteEndElement()

            .WriteStartElement("WifiPortAP")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.WifiPortAP.ToString)
            .WriteEndElement()

            .WriteEndElement()

            ' Prozessor starts with one section-wide Byte, then six Channel_N blocks. Each block
            ' writes 20 current settings and then their 20 Temp copies in the same order:
            ' ProzessorEnable, Multiplikator, Offset, six KAA flags, AktualWerkzeugOffset and ten
            ' WerkzeugOffset values.
            .WriteStartElement("Prozessor")
            .WriteStartElement("ProzessorKonfKanal")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.ProzessorKonfKanal.ToString)
            .WriteEndElement()
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("ProzessorEnable")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.ProzessorEnable(i).ToString)
                .WriteEndElement()

                .WriteStartElement("Multiplikator")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                ' Double and Decimal ToString use the current culture. For example, 2.5 is written
                ' "2,5" under a culture with a decimal comma, so the file has to be read back with
                ' the same culture.
                .WriteAttributeString("Value", Variable.Multiplikator(i).ToString)
                .WriteEndElement()

                .WriteStartElement("Offset")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.Offset(i).ToString)
                .WriteEndElement()

                ' Six flags per channel, 36 in total. Index is the channel and Index_m the second
                ' index of KAA(i, m).
                For m As Byte = 1 To 6
                    .WriteStartElement("KAA")
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Index_m", m.ToString)
                    .WriteAttributeString("Type", "Boolean")
                    .WriteAttributeString("Value", Variable.KAA(i, m).ToString)
                    .WriteEndElement()
                Next

                .WriteStartElement("AktualWerkzeugOffset")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.AktualWerkzeugOffset(i).ToString)
                .WriteEndElement()

                ' Ten tool offsets per channel, indexes 1 to 10. The array must reach (6, 10).
                For m As Byte = 1 To 10
                    .WriteStartElement("WerkzeugOffset")
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Index_m", m.ToString)
                    .WriteAttributeString("Type", "Double")
                    .WriteAttributeString("Value", Variable.WerkzeugOffset(i, m).ToString)
                    .WriteEndElement()
                Next


                ' The Temp half starts here. It mirrors the current half element for element, so
                ' each Channel_N in this section holds 40 elements.
                .WriteStartElement("ProzessorEnableTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.ProzessorEnableTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("MultiplikatorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.MultiplikatorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("OffsetTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.OffsetTemp(i).ToString)
                .WriteEndElement()

                For m As Byte = 1 To 6
                    .WriteStartElement("KAATemp")
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Index_m", m.ToString)
                    .WriteAttributeString("Type", "Boolean")
                    .WriteAttributeString("Value", Variable.KAATemp(i, m).ToString)
                    .WriteEndElement()
                Next

                .WriteStartElement("AktualWerkzeugOffsetTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.AktualWerkzeugOffsetTemp(i).ToString)
                .WriteEndElement()

                For m As Byte = 1 To 10
                    .WriteStartElement("WerkzeugOffsetTemp")
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Index_m", m.ToString)
                    .WriteAttributeString("Type", "Double")
                    .WriteAttributeString("Value", Variable.WerkzeugOffsetTemp(i, m).ToString)
                    .WriteEndElement()
                Next
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' Keyboard has the same shape: one section-wide Byte, then per channel six current
            ' settings followed by their six Temp copies. The six are blnKeyboardEnable,
            ' blnGlobalEmulation, the prefix flag and text, and the suffix flag and text.
            .WriteStartElement("Keyboard")
            .WriteStartElement("KeyboardKonfKanal")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.KeyboardKonfKanal.ToString)
            .WriteEndElement()
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("blnKeyboardEnable")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnKeyboardEnable(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnGlobalEmulation")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnGlobalEmulation(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnKeyPrefixEnable")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnKeyPrefixEnable(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strKeyPrefix")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                ' The prefix text is escaped when written, so "<" is stored as &lt;. A conforming
                ' XML reader turns it back into the original character.
                .WriteAttributeString("Value", Variable.strKeyPrefix(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnKeySuffixEnable")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnKeySuffixEnable(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strKeySuffix")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strKeySuffix(i).ToString)
                .WriteEndElement()


                .WriteStartElement("blnKeyboardEnableTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnKeyboardEnableTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnGlobalEmulationTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnGlobalEmulationTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnKeyPrefixEnableTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnKeyPrefixEnableTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strKeyPrefixTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strKeyPrefixTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnKeySuffixEnableTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnKeySuffixEnableTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strKeySuffixTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strKeySuffixTemp(i).ToString)
                .WriteEndElement()
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' Clipboard has no section-wide value and only one flag per channel, but it still
            ' wraps that flag in Channel_N, so its layout matches the other per-channel sections.
            .WriteStartElement("Clipboard")
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("blnClipboardEnable")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnClipboardEnable(i).ToString)
                .WriteEndElement()
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' File starts with FileKonfKanal, labelled Short. Each channel then holds the output
            ' path, the enable flag, and the prefix and suffix settings: six values followed by
            ' their six Temp copies.
            .WriteStartElement("File")
            .WriteStartElement("FileKonfKanal")
            .WriteAttributeString("Type", "Short")
            .WriteAttributeString("Value", Variable.FileKonfKanal.ToString)
            .WriteEndElement()
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("strFileOutputPath")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                ' Paths are saved as full text. Backslashes and spaces need no escaping in an XML
                ' attribute and appear unchanged.
                .WriteAttributeString("Value", Variable.strFileOutputPath(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnFileEnable")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnFileEnable(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnFilePrefixEnable")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnFilePrefixEnable(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strFilePrefix")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strFilePrefix(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnFileSuffixEnable")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnFileSuffixEnable(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strFileSuffix")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strFileSuffix(i).ToString)
                .WriteEndElement()


                .WriteStartElement("strFileOutputPathTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strFileOutputPathTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnFileEnableTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnFileEnableTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnFilePrefixEnableTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnFilePrefixEnableTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strFilePrefixTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strFilePrefixTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnFileSuffixEnableTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnFileSuffixEnableTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strFileSuffixTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strFileSuffixTemp(i).ToString)
                .WriteEndElement()
                .WriteEndElement()
            Next
            .WriteEndElement()


            ' Excel begins with Aktiverkanal, the only setting value in this method read without a
            ' module qualifier. Six Channel_N blocks follow, each with 13 current settings
            ' (limits, limit colors and eight flags) and 13 Temp copies.
            .WriteStartElement("Excel")
            .WriteStartElement("Aktiverkanal")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Aktiverkanal.ToString)
            .WriteEndElement()
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("MaxWert")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.MaxWert(i).ToString)
                .WriteEndElement()
                .WriteStartElement("MinWert")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.MinWert(i).ToString)
                .WriteEndElement()
                .WriteStartElement("MaxWert_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                ' Color values go through ToString. If the field is a System.Drawing.Color, the
                ' text takes the form "Color [Red]" for a named color or "Color [A=255, R=255,
                ' G=0, B=0]" otherwise, and reading it back means parsing that form.
                .WriteAttributeString("Value", Variable.MaxWert_Color(i).ToString)
                .WriteEndElement()
                .WriteStartElement("MinWert_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.MinWert_Color(i).ToString)
                .WriteEndElement()

                ' The eight Boolean flags from blnMessindex to blnMinWertVoice are written in a
                ' fixed order, each with the channel as Index.
                .WriteStartElement("blnMessindex")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMessindex(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMesswert")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMesswert(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMesszeit")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMesszeit(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMessdatum")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMessdatum(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMaxWert")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMaxWert(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMinWert")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMinWert(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMaxWertVoice")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMaxWertVoice(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMinWertVoice")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMinWertVoice(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnExcelAktiviert")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnExcelAktiviert(i).ToString)
                .WriteEndElement()

                ' The Temp copies start here, in the same order as the current settings, with
                ' blnExcelAktiviertTemp last.
                .WriteStartElement("MaxWertTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.MaxWertTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("MinWertTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.MinWertTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("MaxWert_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.MaxWert_ColorTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("MinWert_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.MinWert_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnMessindexTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMessindexTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMesswertTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMesswertTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMesszeitTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMesszeitTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMessdatumTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMessdatumTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMaxWertTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMaxWertTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMinWertTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMinWertTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMaxWertVoiceTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMaxWertVoiceTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnMinWertVoiceTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnMinWertVoiceTemp(i).ToString)
                .WriteEndElement()
                .WriteStartElement("blnExcelAktiviertTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnExcelAktiviertTemp(i).ToString)
                .WriteEndElement()

                ' Closes Channel_N after 26 elements, 13 current and 13 Temp.
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' Speech, like Clipboard, holds one flag per channel inside the usual Channel_N
            ' wrapper.
            .WriteStartElement("Speech")
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("blnSprich")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnSprich(i).ToString)
                .WriteEndElement()
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' Display has the largest channel block: 21 appearance settings, their 21 Temp copies,
            ' three position elements whose source depends on DisplayLoaded, and the loaded flag.
            ' That makes 46 elements per channel.
            .WriteStartElement("Display")

            .WriteStartElement("DisplayKonfKanal")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.DisplayKonfKanal.ToString)
            .WriteEndElement()
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("DisplayFont")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DisplayFont(i).ToString)
                .WriteEndElement()

                .WriteStartElement("WithUnits")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.WithUnits(i).ToString)
                .WriteEndElement()

                .WriteStartElement("WithTitel")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.WithTitel(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strDisplayTitel")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strDisplayTitel(i).ToString)
                .WriteEndElement()

                .WriteStartElement("On_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.On_Color(i).ToString)
                .WriteEndElement()

                ' Each user color has its own alpha, saved as a separate Byte element next to it.
                ' On, OFF and Background each get an alpha and a color.
                .WriteStartElement("User_On_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.User_On_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_On_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.User_On_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("OFF_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.OFF_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_OFF_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.User_OFF_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_OFF_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.User_OFF_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("Background_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.Background_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_Background_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.User_Background_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("Blink_Luminance")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.Blink_Luminance(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_Background_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.User_Background_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("FarbSchema")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.FarbSchema(i).ToString)
                .WriteEndElement()

                .WriteStartElement("WithVelocity")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.WithVelocity(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VelocityUnits")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VelocityUnits(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VelocityDisplayInertia")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VelocityDisplayInertia(i).ToString)
                .WriteEndElement()

                .WriteStartElement("NullnaeheBlink")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.NullnaeheBlink(i).ToString)
                .WriteEndElement()

                .WriteStartElement("Nullbereich")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.Nullbereich(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DisplayFixPoint")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.DisplayFixPoint(i).ToString)
                .WriteEndElement()

                ' The Temp copies start here and repeat all 21 display settings in the same order.
                .WriteStartElement("DisplayFontTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DisplayFontTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("WithUnitsTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.WithUnitsTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("WithTitelTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.WithTitelTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strDisplayTitelTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strDisplayTitelTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("On_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.On_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_On_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.User_On_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_On_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.User_On_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("OFF_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.OFF_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_OFF_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.User_OFF_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_OFF_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.User_OFF_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("Background_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.Background_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_Background_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.User_Background_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("Blink_LuminanceTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.Blink_LuminanceTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("User_Background_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.User_Background_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("FarbSchemaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.FarbSchemaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("WithVelocityTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.WithVelocityTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VelocityUnitsTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VelocityUnitsTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VelocityDisplayInertiaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VelocityDisplayInertiaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("NullnaeheBlinkTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.NullnaeheBlinkTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("NullbereichTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.NullbereichTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DisplayFixPointTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.DisplayFixPointTemp(i).ToString)
                .WriteEndElement()

                ' There are two position sources. A display that is not loaded gets its stored
                ' Left/Top/Width. A loaded one is matched by Case b3BinaerKanal, which is True
                ' here, and its position comes from the live window. Height is not saved in either
                ' branch.
                Select Case Variable.DisplayLoaded(i)
                    ' A window that is not loaded contributes no live values. The stored Left, Top
                    ' and Width fields are copied through unchanged, whatever they currently hold.
                    Case False
                        .WriteStartElement("DisplayLeft")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.DisplayLeft(i).ToString)
                        .WriteEndElement()

                        .WriteStartElement("DisplayTop")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.DisplayTop(i).ToString)
                        .WriteEndElement()

                        .WriteStartElement("DisplayWidth")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.DisplayWidth(i).ToString)
                        .WriteEndElement()
                    Case b3BinaerKanal
                        .WriteStartElement("DisplayLeft")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        ' The inner Select picks the form for the channel, frmAnzK1 to frmAnzK6,
                        ' and since i runs from 1 to 6, one case always matches. Left and Top are
                        ' the window position and Width its size, written as whole numbers. A
                        ' window at x = 120 gives Value="120".
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmAnzK1.Left.ToString)
                            Case 2
                                .WriteAttributeString("Value", frmAnzK2.Left.ToString)
                            Case 3
                                .WriteAttributeString("Value", frmAnzK3.Left.ToString)
                            Case 4
                                .WriteAttributeString("Value", frmAnzK4.Left.ToString)
                            Case 5
                                .WriteAttributeString("Value", frmAnzK5.Left.ToString)
                            Case 6
                                .WriteAttributeString("Value", frmAnzK6.Left.ToString)
                        End Select
                        ' The Value is written inside the inner Select, after Index and Type, so
                        ' the attribute order matches the not-loaded branch.
                        .WriteEndElement()

                        .WriteStartElement("DisplayTop")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmAnzK1.Top.ToString)
                            Case 2
                                .WriteAttributeString("Value", frmAnzK2.Top.ToString)
                            Case 3
                                .WriteAttributeString("Value", frmAnzK3.Top.ToString)
                            Case 4
                                .WriteAttributeString("Value", frmAnzK4.Top.ToString)
                            Case 5
                                .WriteAttributeString("Value", frmAnzK5.Top.ToString)
                            Case 6
                                .WriteAttributeString("Value", frmAnzK6.Top.ToString)
                        End Select
                        .WriteEndElement()

                        .WriteStartElement("DisplayWidth")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmAnzK1.Width.ToString)
                            Case 2
                                .WriteAttributeString("Value", frmAnzK2.Width.ToString)
                            Case 3
                                .WriteAttributeString("Value", frmAnzK3.Width.ToString)
                            Case 4
                                .WriteAttributeString("Value", frmAnzK4.Width.ToString)
                            Case 5
                                .WriteAttributeString("Value", frmAnzK5.Width.ToString)
                            Case 6
                                .WriteAttributeString("Value", frmAnzK6.Width.ToString)
                        End Select
                        .WriteEndElement()

                End Select

                ' The loaded flag is written after the position, so the file records which source
                ' the position came from.
                .WriteStartElement("DisplayLoaded")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.DisplayLoaded(i).ToString)
                .WriteEndElement()
                ' Closes Channel_N. Each display block holds 21 current, 21 Temp, three position
                ' and one loaded element.
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' RPM follows the Display pattern under Drehzahl names: a section-wide Byte, 17
            ' appearance settings and their 17 Temp copies, and a position group chosen by
            ' DrehzahlLoaded. Hysterese, RPMInertia and RPMResolution with their Temp copies come
            ' next, and the loaded flag ends each block.
            .WriteStartElement("RPM")

            .WriteStartElement("DrehzahlKonfKanal")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.DrehzahlKonfKanal.ToString)
            .WriteEndElement()
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("DrehzahlTakteProUmdrehung")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.DrehzahlTakteProUmdrehung(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlMultiplikator")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.DrehzahlMultiplikator(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUnitFont")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlUnitFont(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlFont")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlFont(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlWithUnits")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.DrehzahlWithUnits(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlWithTitel")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.DrehzahlWithTitel(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strDrehzahlTitel")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strDrehzahlTitel(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlOn_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlOn_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_On_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlUser_On_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_On_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlUser_On_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlOFF_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlOFF_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_OFF_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlUser_OFF_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_OFF_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlUser_OFF_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlBackground_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlBackground_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_Background_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlUser_Background_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_Background_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlUser_Background_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlFarbSchema")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlFarbSchema(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlTakteProUmdrehungTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.DrehzahlTakteProUmdrehungTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlMultiplikatorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                ' The element is named DrehzahlMultiplikatorTemp, but its value is read from the
                ' field DrehMultiplikatorTemp, so here the element name and the field name differ.
                .WriteAttributeString("Value", Variable.DrehMultiplikatorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUnitFontTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlUnitFontTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlFontTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlFontTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlWithUnitsTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.DrehzahlWithUnitsTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlWithTitelTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.DrehzahlWithTitelTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strDrehzahlTitelTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strDrehzahlTitelTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlOn_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlOn_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_On_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlUser_On_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_On_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlUser_On_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlOFF_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlOFF_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_OFF_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlUser_OFF_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_OFF_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlUser_OFF_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlBackground_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlBackground_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_Background_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlUser_Background_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlUser_Background_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.DrehzahlUser_Background_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlFarbSchemaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.DrehzahlFarbSchemaTemp(i).ToString)
                .WriteEndElement()

                ' As with the display windows, saved values are written when not loaded and the
                ' window itself is read when loaded (b3BinaerKanal, True).
                Select Case Variable.DrehzahlLoaded(i)
                    Case False
                        .WriteStartElement("DrehzahlLeft")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.DrehzahlLeft(i).ToString)
                        .WriteEndElement()

                        .WriteStartElement("DrehzahlTop")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.DrehzahlTop(i).ToString)
                        .WriteEndElement()

                        .WriteStartElement("DrehzahlWidth")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.DrehzahlWidth(i).ToString)
                        .WriteEndElement()
                    Case b3BinaerKanal
                        .WriteStartElement("DrehzahlLeft")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmDreS1.Left.ToString)
                            Case 2
                                .WriteAttributeString("Value", frmDreS2.Left.ToString)
                            Case 3
                            Case 4
                            Case 5
                            Case 6
                        End Select
                        .WriteEndElement()

                        .WriteStartElement("DrehzahlTop")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmDreS1.Top.ToString)
                            Case 2
                                .WriteAttributeString("Value", frmDreS2.Top.ToString)
                            Case 3
                            Case 4
                            Case 5
                            Case 6
                        End Select
                        .WriteEndElement()

                        .WriteStartElement("DrehzahlWidth")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmDreS1.Width.ToString)
                            Case 2
                                .WriteAttributeString("Value", frmDreS2.Width.ToString)
                            Case 3
                            Case 4
                            Case 5
                            Case 6
                        End Select
                        .WriteEndElement()

                End Select

                ' These values come after the position group. Hysterese has no Temp copy;
                ' RPMInertia and RPMResolution are each followed directly by theirs.
                .WriteStartElement("Hysterese")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.Hysterese(i).ToString)
                .WriteEndElement()

                .WriteStartElement("RPMInertia")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.RPMInertia(i).ToString)
                .WriteEndElement()

                .WriteStartElement("RPMInertiaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.RPMInertiaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("RPMResolution")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.RPMResolution(i).ToString)
                .WriteEndElement()

                .WriteStartElement("RPMResolutionTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.RPMResolutionTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("DrehzahlLoaded")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.DrehzahlLoaded(i).ToString)
                .WriteEndElement()

                .WriteEndElement()
            Next
            .WriteEndElement()

            ' VirtualDisplay repeats the RPM appearance layout under VirtualDisplay names: a
            ' section-wide Byte, 15 appearance settings, Temp copies, a position group and the
            ' loaded flag. It has no Hysterese, inertia or resolution values.
            .WriteStartElement("VirtualDisplay")
            .WriteStartElement("VirtualDisplayKonfKanal")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.VirtualDisplayKonfKanal.ToString)
            .WriteEndElement()
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("VirtualDisplayUnitFont")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayUnitFont(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayFont")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayFont(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayWithUnits")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.VirtualDisplayWithUnits(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayWithTitel")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.VirtualDisplayWithTitel(i).ToString)
                .WriteEndElement()


                .WriteStartElement("strVirtualDisplayTitel")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strVirtualDisplayTitel(i).ToString)
                .WriteEndElement()


                .WriteStartElement("VirtualDisplayOn_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayOn_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_On_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_On_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_On_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_On_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayOFF_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayOFF_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_OFF_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_OFF_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_OFF_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_OFF_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayBackground_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayBackground_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_Background_Alpha")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_Background_Alpha(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_Background_Color")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_Background_Color(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayFarbSchema")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayFarbSchema(i).ToString)
                .WriteEndElement()


                .WriteStartElement("VirtualDisplayMultiplikatorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.DrehMultiplikatorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUnitFontTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayUnitFontTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayFontTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayFontTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayWithUnitsTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.VirtualDisplayWithUnitsTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayWithTitelTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.VirtualDisplayWithTitelTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("strVirtualDisplayTitelTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strVirtualDisplayTitelTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayOn_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayOn_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_On_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_On_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_On_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_On_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayOFF_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayOFF_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_OFF_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_OFF_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_OFF_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_OFF_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayBackground_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayBackground_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_Background_AlphaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_Background_AlphaTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayUser_Background_ColorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Color")
                .WriteAttributeString("Value", Variable.VirtualDisplayUser_Background_ColorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("VirtualDisplayFarbSchemaTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.VirtualDisplayFarbSchemaTemp(i).ToString)
                .WriteEndElement()

                ' Same saved-or-live rule as the display and RPM windows, keyed on
                ' VirtualDisplayLoaded.
                Select Case Variable.VirtualDisplayLoaded(i)
                    Case False
                        .WriteStartElement("VirtualDisplayLeft")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.VirtualDisplayLeft(i).ToString)
                        .WriteEndElement()

                        .WriteStartElement("VirtualDisplayTop")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.VirtualDisplayTop(i).ToString)
                        .WriteEndElement()

                        .WriteStartElement("VirtualDisplayWidth")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        .WriteAttributeString("Value", Variable.VirtualDisplayWidth(i).ToString)
                        .WriteEndElement()
                    Case b3BinaerKanal
                        .WriteStartElement("VirtualDisplayLeft")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmVirtualDisplay1.Left.ToString)
                            Case 2
                            Case 3
                            Case 4
                            Case 5
                            Case 6
                        End Select
                        .WriteEndElement()

                        .WriteStartElement("VirtualDisplayTop")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmVirtualDisplay1.Top.ToString)
                            Case 2
                            Case 3
                            Case 4
                            Case 5
                            Case 6
                        End Select
                        .WriteEndElement()

                        .WriteStartElement("VirtualDisplayWidth")
                        .WriteAttributeString("Index", i.ToString)
                        .WriteAttributeString("Type", "Integer")
                        Select Case i
                            Case 1
                                .WriteAttributeString("Value", frmVirtualDisplay1.Width.ToString)
                            Case 2
                            Case 3
                            Case 4
                            Case 5
                            Case 6
                        End Select
                        .WriteEndElement()
                End Select

                .WriteStartElement("VirtualDisplayLoaded")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.VirtualDisplayLoaded(i).ToString)
                .WriteEndElement()
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' CNC holds a single per-channel flag, blnZeroOnCapture, in the usual Channel_N
            ' wrapper.
            .WriteStartElement("CNC")
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("blnZeroOnCapture")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnZeroOnCapture(i).ToString)
                .WriteEndElement()

                .WriteEndElement()
            Next
            .WriteEndElement()

            ' Mach3 writes its current values first and then, from TCPModbusEnabledTemp on, the
            ' same set again as Temp copies. Both halves size their slave loops from
            ' myServer.MaxSlaves at the moment of saving, so the number of slave elements follows
            ' that value.
            .WriteStartElement("Mach3")
            .WriteStartElement("TCPModbusEnabled")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.TCPModbusEnabled.ToString)
            .WriteEndElement()

            .WriteStartElement("Mach3PC")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.Mach3PC.ToString)
            .WriteEndElement()

            .WriteStartElement("Mach3ActiveSlave")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.Mach3ActiveSlave.ToString)
            .WriteEndElement()

            ' The slave counter is a Byte. A MaxSlaves of 0 writes nothing, and 255 or more
            ' overflows the counter and aborts the save. Every per-slave array must reach index
            ' MaxSlaves.
            For m As Byte = 1 To Variable.myServer.MaxSlaves
                ' Slave settings carry only Index_m, the slave number, and sit directly in the
                ' Mach3 section without a wrapper element.
                .WriteStartElement("ChannelAssignmentX")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                ' Example: with MaxSlaves = 2, this loop writes five assignment elements and six
                ' warning flags per slave. That is 22 elements in total before the second slave
                ' loop begins.
                .WriteAttributeString("Value", Variable.ChannelAssignmentX(m).ToString)
                .WriteEndElement()

                .WriteStartElement("ChannelAssignmentY")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ChannelAssignmentY(m).ToString)
                .WriteEndElement()

                .WriteStartElement("ChannelAssignmentZ")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ChannelAssignmentZ(m).ToString)
                .WriteEndElement()

                .WriteStartElement("ChannelAssignment4")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ChannelAssignment4(m).ToString)
                .WriteEndElement()

                .WriteStartElement("SensorAssignment")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.SensorAssignment(m).ToString)
                .WriteEndElement()
                ' The warning array is indexed channel first, then slave: (i, m). The Index
                ' attribute holds the channel and Index_m holds the slave.
                For i As Integer = 1 To 6
                    ' Index_m is written before Index here, the reverse of every other two-index
                    ' element. Attribute order has no meaning in XML, so only tools that read the
                    ' raw text see the difference.
                    .WriteStartElement("Mach3WarningEnabled")
                    .WriteAttributeString("Index_m", m.ToString)
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Type", "Boolean")
                    .WriteAttributeString("Value", Variable.Mach3WarningEnabled(i, m).ToString)
                    .WriteEndElement()
                Next
            Next

            ' A second pass over the slaves writes deviation, warning time and description. All
            ' assignment and warning elements of every slave therefore come before the first
            ' Mach3MaxDeviation.
            For m As Byte = 1 To Variable.myServer.MaxSlaves
                .WriteStartElement("Mach3MaxDeviation")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.Mach3MaxDeviation(m).ToString)
                .WriteEndElement()

                .WriteStartElement("Mach3WarningTime")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.Mach3WarningTime(m).ToString)
                .WriteEndElement()

                .WriteStartElement("Mach3SlaveDescription")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "String")
                ' The description is passed without ToString, so an unset entry gives an empty
                ' Value instead of stopping the save.
                .WriteAttributeString("Value", Variable.Mach3SlaveDescription(m))
                .WriteEndElement()
            Next


            ' The Temp half starts here. It repeats the three single values and both slave loops
            ' in the same order and with the same counts.
            .WriteStartElement("TCPModbusEnabledTemp")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.TCPModbusEnabledTemp.ToString)
            .WriteEndElement()

            .WriteStartElement("Mach3PCTemp")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.Mach3PCTemp.ToString)
            .WriteEndElement()

            .WriteStartElement("Mach3ActiveSlaveTemp")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.Mach3ActiveSlaveTemp.ToString)
            .WriteEndElement()

            For m As Byte = 1 To Variable.myServer.MaxSlaves
                .WriteStartElement("ChannelAssignmentXTemp")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ChannelAssignmentXTemp(m).ToString)
                .WriteEndElement()

                .WriteStartElement("ChannelAssignmentYTemp")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ChannelAssignmentYTemp(m).ToString)
                .WriteEndElement()

                .WriteStartElement("ChannelAssignmentZTemp")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ChannelAssignmentZTemp(m).ToString)
                .WriteEndElement()

                .WriteStartElement("ChannelAssignment4Temp")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.ChannelAssignment4Temp(m).ToString)
                .WriteEndElement()

                .WriteStartElement("SensorAssignmentTemp")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.SensorAssignmentTemp(m).ToString)
                .WriteEndElement()
                For i As Integer = 1 To 6
                    .WriteStartElement("Mach3WarningEnabledTemp")
                    .WriteAttributeString("Index_m", m.ToString)
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Type", "Boolean")
                    .WriteAttributeString("Value", Variable.Mach3WarningEnabledTemp(i, m).ToString)
                    .WriteEndElement()
                Next
            Next

            For m As Byte = 1 To Variable.myServer.MaxSlaves
                .WriteStartElement("Mach3MaxDeviationTemp")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.Mach3MaxDeviationTemp(m).ToString)
                .WriteEndElement()

                .WriteStartElement("Mach3WarningTimeTemp")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.Mach3WarningTimeTemp(m).ToString)
                .WriteEndElement()


                .WriteStartElement("Mach3SlaveDescriptionTemp")
                .WriteAttributeString("Index_m", m.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.Mach3SlaveDescriptionTemp(m))
                .WriteEndElement()
            Next

            ' Closes Mach3 after both halves.
            .WriteEndElement()

            ' Control_Panel has two section-wide values, then 16 elements per channel. Most are
            ' current and Temp pairs written next to each other rather than in two separate
            ' halves.
            .WriteStartElement("Control_Panel")
            .WriteStartElement("CPKonfKanal")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.CPKonfKanal.ToString)
            .WriteEndElement()
            .WriteStartElement("CPAlpha")
            .WriteAttributeString("Type", "Decimal")
            .WriteAttributeString("Value", Variable.CPAlpha.ToString)
            .WriteEndElement()
            For i As Integer = 1 To 6
                .WriteStartElement("Channel_" & i.ToString)
                .WriteStartElement("blnAbsolute")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnAbsolute(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnAbsoluteTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnAbsoluteTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnDiameterMode")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnDiameterMode(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnDiameterModeTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnDiameterModeTemp(i).ToString)
                .WriteEndElement()

                ' blnAbsAll, blnZeroAll and blnCountDirectionChanged have no Temp copy, while
                ' mmUnitsTemp, CPMultiplikatorTemp and CPOffsetTemp appear only as Temp values.
                .WriteStartElement("blnAbsAll")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnAbsAll(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnZeroAll")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnZeroAll(i).ToString)
                .WriteEndElement()

                .WriteStartElement("blnCountDirectionChanged")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.blnCountDirectionChanged(i).ToString)
                .WriteEndElement()

                .WriteStartElement("mmUnitsTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.mmUnitsTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("CPMultiplikatorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.CPMultiplikatorTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("CPOffsetTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.CPOffsetTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("AbsoluteOffset")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.AbsoluteOffset(i).ToString)
                .WriteEndElement()

                .WriteStartElement("AbsoluteOffsetTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.AbsoluteOffsetTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("RelativeOffset")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.RelativeOffset(i).ToString)
                .WriteEndElement()

                .WriteStartElement("RelativeOffsetTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.RelativeOffsetTemp(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ValueToBeSet")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.ValueToBeSet(i).ToString)
                .WriteEndElement()

                .WriteStartElement("ValueToBeSetTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Decimal")
                .WriteAttributeString("Value", Variable.ValueToBeSetTemp(i).ToString)
                .WriteEndElement()
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' System wraps a single setting and nothing else.
            .WriteStartElement("System")
            .WriteStartElement("ConstantAbtastPause")
            ' This is the only element with the literal Index "none"; it is a single value, not an
            ' array entry.
            .WriteAttributeString("Index", "none")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.ConstantAbtastPause.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' PointCollection holds nine single values: HolesMode, UnitCoordinates, three current
            ' and three remembered channel assignments, and ExcellonScale.
            .WriteStartElement("PointCollection")
            .WriteStartElement("HolesMode")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.HolesMode.ToString)
            .WriteEndElement()

            .WriteStartElement("UnitCoordinates")
            .WriteAttributeString("Type", "Byte")
            .WriteAttributeString("Value", Variable.UnitCoordinates.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentPointX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentPointX.ToString)
            .WriteEndElement()
            .WriteStartElement("ChannelAssignmentPointY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentPointY.ToString)
            .WriteEndElement()
            .WriteStartElement("ChannelAssignmentPointZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentPointZ.ToString)
            .WriteEndElement()

            .WriteStartElement("RememberAssignmentPointX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.RememberAssignmentPointX.ToString)
            .WriteEndElement()
            .WriteStartElement("RememberAssignmentPointY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.RememberAssignmentPointY.ToString)
            .WriteEndElement()
            .WriteStartElement("RememberAssignmentPointZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.RememberAssignmentPointZ.ToString)
            .WriteEndElement()

            .WriteStartElement("ExcellonScale")
            .WriteAttributeString("Type", "Decimal")
            .WriteAttributeString("Value", Variable.ExcellonScale.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' Offsets holds the fixture names, the fixture values and ActualFixture, in that
            ' order.
            .WriteStartElement("Offsets")
            .WriteStartElement("FixtureNames")
            ' Names are written for all 256 slots, 0 to 255, whether used or not.
            For i As Integer = 0 To 255
                ' The entry element is named just N, and the slot number is in Index. Slot 7's
                ' name, for example, is the N element with Index="7".
                .WriteStartElement("N")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                ' FixtureNames(i) is passed without ToString, so an unnamed slot becomes an empty
                ' Value. The array must reach index 255.
                .WriteAttributeString("Value", Variable.FixtureNames(i))
                .WriteEndElement()
            Next
            .WriteEndElement()
            .WriteStartElement("Fixtures")
            ' There are 6 channels × 256 slots, so 1536 Fix elements. Index is the slot and
            ' Index_m the channel, matching the array order (m, i).
            For m As Byte = 1 To 6
                For i As Integer = 0 To 255
                    .WriteStartElement("Fix")
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Index_m", m.ToString)
                    .WriteAttributeString("Type", "Decimal")
                    ' The value is passed without ToString and converted implicitly. A Decimal is
                    ' formatted with the current culture, like the ToString calls elsewhere.
                    .WriteAttributeString("Value", Variable.Fixtures(m, i))
                    .WriteEndElement()
                Next
            Next
            ' Closes Fixtures; ActualFixture follows as a sibling inside Offsets.
            .WriteEndElement()

            .WriteStartElement("ActualFixture")
            .WriteAttributeString("Type", "Integer")
            ' ActualFixture is passed without ToString and converted implicitly to text, so 3
            ' becomes Value="3".
            .WriteAttributeString("Value", Variable.ActualFixture)
            .WriteEndElement()
            .WriteEndElement()

            ' ToolOffsets mirrors Offsets: 256 TN names, then a Tool container with 6 × 256
            ' values, then ActualTool and six channel assignment settings.
            .WriteStartElement("ToolOffsets")
            .WriteStartElement("ToolNames")
            For i As Integer = 0 To 255
                .WriteStartElement("TN")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                ' As with FixtureNames, ToolNames entries are passed without ToString, so an
                ' unnamed slot is saved as an empty Value. The array must reach index 255.
                .WriteAttributeString("Value", Variable.ToolNames(i))
                .WriteEndElement()
            Next
            .WriteEndElement()
            ' The container and its children share the name "Tool". A reader that looks for "Tool"
            ' elements by name finds the container as well as the 1536 entries.
            .WriteStartElement("Tool")
            For m As Byte = 1 To 6
                For i As Integer = 0 To 255
                    .WriteStartElement("Tool")
                    .WriteAttributeString("Index", i.ToString)
                    .WriteAttributeString("Index_m", m.ToString)
                    .WriteAttributeString("Type", "Decimal")
                    .WriteAttributeString("Value", Variable.Tool(m, i))
                    .WriteEndElement()
                Next
            Next
            .WriteEndElement()

            .WriteStartElement("ActualTool")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ActualTool)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentToolX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentToolX.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentToolY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentToolY.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentToolZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentToolZ.ToString)
            .WriteEndElement()

            .WriteStartElement("RememberAssignmentToolX")
            .WriteAttributeString("Type", "String")
            .WriteAttributeString("Value", Variable.RememberAssignmentToolX.ToString)
            .WriteEndElement()
            .WriteStartElement("RememberAssignmentToolY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.RememberAssignmentToolY.ToString)
            .WriteEndElement()
            .WriteStartElement("RememberAssignmentToolZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.RememberAssignmentToolZ.ToString)
            .WriteEndElement()
            ' Closes ToolOffsets after the six assignment settings.
            .WriteEndElement()

            ' LineHoleFunction stores LHx and LHy, then two groups of d, n and a values. Only LHn1
            ' and LHn2 are labelled Integer; the rest are labelled Double.
            .WriteStartElement("LineHoleFunction")
            .WriteStartElement("LHx")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.LHx.ToString)
            .WriteEndElement()

            .WriteStartElement("LHy")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.LHy.ToString)
            .WriteEndElement()

            .WriteStartElement("LHd1")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.LHd1.ToString)
            .WriteEndElement()

            .WriteStartElement("LHn1")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.LHn1.ToString)
            .WriteEndElement()

            .WriteStartElement("LHa1")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.LHa1.ToString)
            .WriteEndElement()

            .WriteStartElement("LHd2")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.LHd2.ToString)
            .WriteEndElement()

            .WriteStartElement("LHn2")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.LHn2.ToString)
            .WriteEndElement()

            .WriteStartElement("LHa2")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.LHa2.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' BoltHoleCircle stores seven single values. Only BHCn is labelled Integer; the others
            ' are labelled Double.
            .WriteStartElement("BoltHoleCircle")
            .WriteStartElement("BHCx")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.BHCx.ToString)
            .WriteEndElement()

            .WriteStartElement("BHCy")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.BHCy.ToString)
            .WriteEndElement()

            .WriteStartElement("BHCr")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.BHCr.ToString)
            .WriteEndElement()

            .WriteStartElement("BHCn")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.BHCn.ToString)
            .WriteEndElement()

            .WriteStartElement("BHCa1")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.BHCa1.ToString)
            .WriteEndElement()

            .WriteStartElement("BHCa2")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.BHCa2.ToString)
            .WriteEndElement()

            .WriteStartElement("BHCa3")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.BHCa3.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' ConeCalculator, MidPointFinder and CircleCenterFinder each hold only an X and a Y
            ' channel assignment.
            .WriteStartElement("ConeCalculator")
            .WriteStartElement("ChannelAssignmentCCX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentCCX.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentCCY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentCCY.ToString)
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("MidPointFinder")
            .WriteStartElement("ChannelAssignmentMPFX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentMPFX.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentMPFY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentMPFY.ToString)
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("CircleCenterFinder")
            .WriteStartElement("ChannelAssignmentCCFX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentCCFX.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentCCFY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentCCFY.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' AngleMeasurement holds three channel assignments, six MSATastereingabe flags and the
            ' two flags MSA3D and MSA3POINTS.
            .WriteStartElement("AngleMeasurement")
            .WriteStartElement("ChannelAssignmentMSAX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentMSAX.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentMSAY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentMSAY.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentMSAZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentMSAZ.ToString)
            .WriteEndElement()

            For i As Integer = 1 To 6
                ' These six entries sit directly in the section with only an Index, unlike the
                ' Channel_N-wrapped arrays further up.
                .WriteStartElement("MSATastereingabe")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.MSATastereingabe(i).ToString)
                .WriteEndElement()
            Next

            .WriteStartElement("MSA3D")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.MSA3D.ToString)
            .WriteEndElement()

            .WriteStartElement("MSA3POINTS")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.MSA3POINTS.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' LengthMeasurement matches AngleMeasurement but ends with a single flag, MSL3D.
            .WriteStartElement("LengthMeasurement")
            .WriteStartElement("ChannelAssignmentMSLX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentMSLX.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentMSLY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentMSLY.ToString)
            .WriteEndElement()

            .WriteStartElement("ChannelAssignmentMSLZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentMSLZ.ToString)
            .WriteEndElement()

            For i As Integer = 1 To 6
                .WriteStartElement("MSLTastereingabe")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.MSLTastereingabe(i).ToString)
                .WriteEndElement()
            Next

            .WriteStartElement("MSL3D")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.MSL3D.ToString)
            .WriteEndElement()

            .WriteEndElement()

            ' Pantograph consists of 16 single values and no arrays.
            .WriteStartElement("Pantograph")
            .WriteStartElement("PantographToolSize")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.PantographToolSize.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographSolidTool")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.PantographSolidTool.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographThickness")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.PantographThickness.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographDrawColor")
            .WriteAttributeString("Type", "Color")
            .WriteAttributeString("Value", Variable.PantographDrawColor.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographChannelAssignmentX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.PantographChannelAssignmentX.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographChannelAssignmentY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.PantographChannelAssignmentY.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographChannelAssignmentZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.PantographChannelAssignmentZ.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographShowDRO")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.PantographShowDRO.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographDrawOption")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.PantographDrawOption.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographDrawZLevel")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.PantographDrawZLevel.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographShowOffset")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.PantographShowOffset.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographOffsetX")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.PantographOffsetX.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographOffsetY")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.PantographOffsetY.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographFilter")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.PantographFilter.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographXScale")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.PantographXScale.ToString)
            .WriteEndElement()

            .WriteStartElement("PantographYScale")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.PantographYScale.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' Oberschlitten holds 11 single values: ChannelAssignmentOSA, OSAa, three flags, two
            ' ToBeSet Doubles, two ChannelToAddTo Integers and two AddTo flags.
            .WriteStartElement("Oberschlitten")
            .WriteStartElement("ChannelAssignmentOSA")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.ChannelAssignmentOSA.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAa")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.OSAa.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAvzz")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.OSAvzz.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAvzx")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.OSAvzx.ToString)
            .WriteEndElement()

            .WriteStartElement("OSA2Xx")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.OSA2Xx.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAToBeSetX")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.OSAToBeSetX.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAToBeSetZ")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.OSAToBeSetZ.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAChannelToAddToX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.OSAChannelToAddToX.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAChannelToAddToZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.OSAChannelToAddToZ.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAAddToX")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.OSAAddToX.ToString)
            .WriteEndElement()

            .WriteStartElement("OSAAddToZ")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.OSAAddToZ.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' AutoCapture has three single values, then three flag arrays: two of 11 entries and
            ' one of six.
            .WriteStartElement("AutoCapture")
            .WriteStartElement("CPTModus")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.CPTModus.ToString)
            .WriteEndElement()
            .WriteStartElement("CPTSeperator")
            .WriteAttributeString("Type", "String")
            ' The separator goes through ToString, so it must be set before saving. A value such
            ' as ";" is written unchanged, while "&" is stored as &amp;.
            .WriteAttributeString("Value", Variable.CPTSeperator.ToString)
            .WriteEndElement()
            .WriteStartElement("CPTCapturePerSec")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.CPTCapturePerSec.ToString)
            .WriteEndElement()
            ' Indexes 1 to 11, so both arrays must reach index 11, unlike the six-channel arrays.
            For i As Integer = 1 To 11
                ' Example: if CPTWriteColumn(4) is True, the fourth element reads Index="4"
                ' Type="Boolean" Value="True".
                .WriteStartElement("CPTWriteColumn")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.CPTWriteColumn(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 11
                .WriteStartElement("CPTUseAsTrigger")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.CPTUseAsTrigger(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("CPTSwitchEventEnabled")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.CPTSwitchEventEnabled(i).ToString)
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' IO writes each array in its own loop, so the file lists all six input descriptions,
            ' then all six output descriptions, and so on. The entries are grouped by setting
            ' rather than by channel and have no Channel_N wrapper.
            .WriteStartElement("IO")
            For i As Integer = 1 To 6
                .WriteStartElement("strIOInputDescription")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strIOInputDescription(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("strIOOutputDescription")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                .WriteAttributeString("Value", Variable.strIOOutputDescription(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOSwitchSpring")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOSwitchSpring(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOInvertOutput")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOInvertOutput(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputManual")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOOutputManual(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputER")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.IOOutputER(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputEZ")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.IOOutputEZ(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputLZ")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.IOOutputLZ(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputLR")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.IOOutputLR(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputRange")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.IOOutputRange(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputZTolerance")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.IOOutputZTolerance(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputValue")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.IOOutputValue(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IOOutputPort")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.IOOutputPort(i).ToString)
                .WriteEndElement()
            Next

            ' These six arrays use indexes 1 to 5 only.
            For i As Integer = 1 To 5
                .WriteStartElement("IOcefP1")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOcefP1(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 5
                .WriteStartElement("IOcefP2")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOcefP2(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 5
                .WriteStartElement("IOcefP3")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOcefP3(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 5
                .WriteStartElement("IOcefP4")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOcefP4(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 5
                .WriteStartElement("IOcefP5")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOcefP5(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 5
                .WriteStartElement("IOcefP6")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IOcefP6(i).ToString)
                .WriteEndElement()
            Next

            .WriteEndElement()

            ' Camera holds single values only. VideoCHCOLOR goes through ToString like the other
            ' Color settings.
            .WriteStartElement("Camera")
            .WriteStartElement("VideoBlackAndWhite")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.VideoBlackAndWhite.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoRotate180")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.VideoRotate180.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoFlip")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.VideoFlip.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoScaleX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoScaleX.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoScaleY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoScaleY.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoFollowCursor")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.VideoFollowCursor.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCHSIZE")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoCHSIZE.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCHTHICKNESS")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoCHTHICKNESS.ToString)
            .WriteEndElement()


            .WriteStartElement("VideoCHISCIRCLE")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoCHISCIRCLE.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCHIS120")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.VideoCHIS120.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCHFullScreen")
            .WriteAttributeString("Type", "Boolean")
            .WriteAttributeString("Value", Variable.VideoCHFullScreen.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCHAngle")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.VideoCHAngle.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCHCOLOR")
            .WriteAttributeString("Type", "Color")
            .WriteAttributeString("Value", Variable.VideoCHCOLOR.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCHFOCUS")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoCHFOCUS.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCHSTEPS")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoCHSTEPS.ToString)
            .WriteEndElement()


            .WriteStartElement("VideoScale")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.VideoScale.ToString)
            .WriteEndElement()

            .WriteStartElement("VideoCameraOffsetX")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.VideoCameraOffsetX.ToString)
            .WriteEndElement()
            .WriteStartElement("VideoCameraOffsetY")
            .WriteAttributeString("Type", "Double")
            .WriteAttributeString("Value", Variable.VideoCameraOffsetY.ToString)
            .WriteEndElement()
            .WriteStartElement("VideoChannelAssignmentX")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoChannelAssignmentX.ToString)
            .WriteEndElement()
            .WriteStartElement("VideoChannelAssignmentY")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoChannelAssignmentY.ToString)
            .WriteEndElement()
            .WriteStartElement("VideoChannelAssignmentZ")
            .WriteAttributeString("Type", "Integer")
            .WriteAttributeString("Value", Variable.VideoChannelAssignmentZ.ToString)
            .WriteEndElement()
            .WriteEndElement()

            ' AnalogAdapter, like IO, writes one loop per array: five current arrays, then four
            ' Temp arrays, because AnalogMode has no Temp copy.
            .WriteStartElement("AnalogAdapter")
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogMode")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "String")
                ' AnalogMode is passed without ToString, so an unset entry becomes an empty Value
                ' rather than stopping the save.
                .WriteAttributeString("Value", Variable.AnalogMode(i))
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogVREF")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.AnalogVREF(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogVDD")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.AnalogVDD(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogAmplification")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.AnalogAmplification(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogFormatindex")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.AnalogFormatindex(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogVREFTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.AnalogVREFTemp(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogVDDTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.AnalogVDDTemp(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogAmplificationTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.AnalogAmplificationTemp(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("AnalogFormatindexTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Byte")
                .WriteAttributeString("Value", Variable.AnalogFormatindexTemp(i).ToString)
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' QuadraturAdapter writes each array directly followed by its Temp copy, four pairs in
            ' all.
            .WriteStartElement("QuadraturAdapter")
            For i As Integer = 1 To 6
                .WriteStartElement("QAResolution")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.QAResolution(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("QAResolutionTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.QAResolutionTemp(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("QAZgesteuertesNullen")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.QAZgesteuertesNullen(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("QAZgesteuertesNullenTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.QAZgesteuertesNullenTemp(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("QANEGZgesteuertesNullen")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.QANEGZgesteuertesNullen(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("QANEGZgesteuertesNullenTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.QANEGZgesteuertesNullenTemp(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("QAUserResolution")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.QAUserResolution(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("QAUserResolutionTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.QAUserResolutionTemp(i).ToString)
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' BIN6Adapter holds one flag array and its Temp copy.
            .WriteStartElement("BIN6Adapter")
            For i As Integer = 1 To 6
                .WriteStartElement("BIN6ZgesteuertesNullen")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.BIN6ZgesteuertesNullen(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("BIN6ZgesteuertesNullenTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.BIN6ZgesteuertesNullenTemp(i).ToString)
                .WriteEndElement()
            Next

            .WriteEndElement()

            ' IgagingAdapter writes both current arrays first and then both Temp arrays.
            .WriteStartElement("IgagingAdapter")
            For i As Integer = 1 To 6
                .WriteStartElement("IgagingZ1gesteuertesNullen")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IgagingZ1gesteuertesNullen(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IgagingZ2gesteuertesNullen")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IgagingZ2gesteuertesNullen(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IgagingZ1gesteuertesNullenTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IgagingZ1gesteuertesNullenTemp(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("IgagingZ2gesteuertesNullenTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.IgagingZ2gesteuertesNullenTemp(i).ToString)
                .WriteEndElement()
            Next
            .WriteEndElement()

            ' RotaryEncoder pairs each array with its Temp copy: five pairs and 60 elements in
            ' all.
            .WriteStartElement("RotaryEncoder")

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryDMSEnabled")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.RotaryDMSEnabled(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryDMSEnabledTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.RotaryDMSEnabledTemp(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryResetEnabled")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.RotaryResetEnabled(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryResetEnabledTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Boolean")
                .WriteAttributeString("Value", Variable.RotaryResetEnabledTemp(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryResolution")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.RotaryResolution(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryResolutionTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.RotaryResolutionTemp(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryUserResolution")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.RotaryUserResolution(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryUserResolutionTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Double")
                .WriteAttributeString("Value", Variable.RotaryUserResolutionTemp(i).ToString)
                .WriteEndElement()
            Next

            For i As Integer = 1 To 6
                .WriteStartElement("RotaryFaktor")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.RotaryFaktor(i).ToString)
                .WriteEndElement()
            Next
            For i As Integer = 1 To 6
                .WriteStartElement("RotaryFaktorTemp")
                .WriteAttributeString("Index", i.ToString)
                .WriteAttributeString("Type", "Integer")
                .WriteAttributeString("Value", Variable.RotaryFaktorTemp(i).ToString)
                .WriteEndElement()
            Next
            .WriteEndElement()

            .WriteStartElement("ShortCuts")
            ' This marker element with Index 0 and Index_m 0 is always written and has no Type or
            ' Value, so ShortCuts is never empty even when no shortcut has a key.
            .WriteStartElement("UserShortCuts")
            ' 0.ToString is simply "0". The marker shares its element name with the real entries,
            ' so a reader collecting UserShortCuts elements has to skip Index 0, which no shortcut
            ' uses.
            .WriteAttributeString("Index", 0.ToString)
            .WriteAttributeString("Index_m", 0.ToString)
            .WriteEndElement()
            ' Shortcuts are numbered from 1. UserShortCuts must reach index NumberOfShortCuts, and
            ' each SCKeys array must reach index 255.
            For t As Integer = 1 To Variable.NumberOfShortCuts
                ' The key counter is a Byte, and a Byte loop with an upper bound of 255 overflows
                ' on its last increment. Running the counter from 0 to 254 and writing i + 1 still
                ' covers key indexes 1 to 255. The sum is Byte plus Integer, so it is computed as
                ' Integer and 254 + 1 cannot overflow.
                For i As Byte = 0 To 254
                    ' Only keys whose SCKeys entry is True get an element; a shortcut with no keys
                    ' set leaves no trace. Example: if shortcut 3 has SCKeys(65) True, the result
                    ' is UserShortCuts Index="3" Index_m="65".
                    If Variable.UserShortCuts(t).SCKeys(i + 1) Then
                        .WriteStartElement("UserShortCuts")
                        .WriteAttributeString("Index", t.ToString)
                        .WriteAttributeString("Index_m", (i + 1).ToString)
                        .WriteEndElement()
                    End If
                Next
            Next

            ' Closes ShortCuts.
            .WriteEndElement()

            ' This final WriteEndElement closes the Variable root opened before Main; the one just
            ' above closes ShortCuts. With the root closed, the Close below ends a complete
            ' document.
            .WriteEndElement()

            ' Close flushes the buffered text and releases the file. Nothing above catches
            ' exceptions, so if any write throws, this line is never reached. The file then holds
            ' a cut-off document and stays open until the writer is collected.
            .Close()
        End With
    End Sub
End Module
