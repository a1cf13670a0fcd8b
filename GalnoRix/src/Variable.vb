Option Explicit On

''' <summary>
''' Shared state for all forms, grouped by the form that mainly uses it. In Visual Basic a bound of
''' (6) is an upper bound, so each per-channel array has seven slots, 0 through 6. The KonfKanal
''' selectors start at 1. Many settings come as a live array plus a Temp array of the same shape.
''' When resizing one, resize its twin too, or an index-by-index copy between them will run past the
''' shorter bound. Arrays declared with an empty bound start as Nothing and must be sized before
''' use.
''' </summary>
Module Variable

#Region "frmAnzKonfig"
    ''' <summary>
    ''' Boolean fields with no initializer start False, the same as the fields here written with =
    ''' False, so the two styles give the same start state.
    ''' </summary>
    Public IsfrmAnzKonfigLoaded As Boolean

    ''' <summary>
    ''' Starts at 1, so slot 0 of the per-channel arrays is never picked by this default.
    ''' </summary>
    Public DisplayKonfKanal As Byte = 1
    ''' <summary>
    ''' Seven flags, one for each channel slot from 0 through 6, all False at start. Slot 0 exists
    ''' even though DisplayKonfKanal does not point at it by default.
    ''' </summary>
    Public DisplayLoaded(6) As Boolean

    ''' <summary>
    ''' The elements of a String array start as Nothing, not as an empty string. Concatenation with
    ''' &amp; treats Nothing as empty, but calling Length or Trim on an unassigned slot throws
    ''' NullReferenceException.
    ''' </summary>
    Public GlobalKanalAngepasst(6) As String
    Public DisplayFont(6) As Byte
    ''' <summary>
    ''' Arrays are reference types. DisplayFontTemp = DisplayFont would make both names point to one
    ''' array, so an edit to the Temp copy would change the live setting at once. Copying slot by
    ''' slot, or with Array.Copy or Clone, keeps the two apart.
    ''' </summary>
    Public DisplayFontTemp(6) As Byte

    ''' <summary>
    ''' The live, Temp and Old arrays have the same shape. Visual Basic's = on strings treats
    ''' Nothing as equal to "", so an unassigned strDisplayTitel slot compares equal to an empty
    ''' strDisplayTitelOld slot, while String.Equals(Nothing, "") returns False.
    ''' </summary>
    Public strDisplayTitel(6) As String
    Public strDisplayTitelTemp(6) As String
    Public strDisplayTitelOld(6) As String

    Public WithTitel(6) As Boolean
    Public WithTitelTemp(6) As Boolean
    Public WithUnits(6) As Boolean
    Public WithUnitsTemp(6) As Boolean

    ''' <summary>
    ''' WithVelocity pairs with WithVelocityTemp, and VelocityUnits with VelocityUnitsTemp, at seven
    ''' slots each. VelocityToolTip and the measurement arrays below have no Temp twin.
    ''' </summary>
    Public WithVelocity(6) As Boolean
    Public WithVelocityTemp(6) As Boolean
    Public VelocityUnits(6) As Byte
    Public VelocityUnitsTemp(6) As Byte
    Public VelocityToolTip(6) As String
    ''' <summary>
    ''' Eleven samples per channel, 0 through 10. The value at (k, i) belongs with the time at the
    ''' same position in VelocityMeasuredTimes, so both arrays must keep identical bounds.
    ''' </summary>
    Public VelocityMeasuredValues(6, 10) As Double
    ''' <summary>
    ''' Long is 64 bits, so it holds values far beyond Integer's limit of 2,147,483,647. Narrowing
    ''' this array to Integer would make large values throw OverflowException under default
    ''' checking.
    ''' </summary>
    Public VelocityMeasuredTimes(6, 10) As Long
    Public VelocityMeasureFlag(6) As Integer
    Public blnVelocityProcessed(6) As Boolean
    Public VelocityValue(6) As Double
    Public VelocityUpdate(6) As Boolean
    Public VelocitySlowmodeUpdate(6) As Byte
    ''' <summary>
    ''' VelocityDisplayInertia and its Temp twin are Bytes, so a value above 255 has to be clamped
    ''' before it is stored. CByte(256) throws OverflowException.
    ''' </summary>
    Public VelocityDisplayInertia(6) As Byte
    Public VelocityDisplayInertiaTemp(6) As Byte

    Public FarbSchema(6) As Byte
    Public FarbSchemaTemp(6) As Byte

    'Farben für Segmentansteuerung
    Public On_Color(6) As Color
    ''' <summary>
    ''' Color is a structure whose default is Color.Empty, with alpha 0, not opaque black. Every
    ''' slot of these color arrays holds Color.Empty until it is assigned. Alpha is kept separately
    ''' as a Byte from 0 to 255.
    ''' </summary>
    Public On_ColorTemp(6) As Color
    ''' <summary>
    ''' Color.FromArgb takes an alpha from 0 to 255, which is exactly the Byte range. Any stored
    ''' alpha can therefore be passed to it without a range check.
    ''' </summary>
    Public On_Alpha(6) As Byte
    Public On_AlphaTemp(6) As Byte
    ''' <summary>
    ''' To test whether a color slot was never assigned, use IsEmpty or compare it with Color.Empty.
    ''' Color.FromArgb(0, 0, 0, 0) has the same channel values but does not equal Color.Empty,
    ''' because Color equality also compares how the value was made.
    ''' </summary>
    Public OFF_Color(6) As Color
    Public OFF_ColorTemp(6) As Color
    Public OFF_Alpha(6) As Byte
    Public OFF_AlphaTemp(6) As Byte
    Public Background_Color(6) As Color
    Public Background_ColorTemp(6) As Color
    Public Background_Alpha(6) As Byte
    Public Background_AlphaTemp(6) As Byte

    ''' <summary>
    ''' A second full set of twelve color and alpha arrays with the User_ prefix, again with Temp
    ''' twins. It is separate from the twelve arrays above, so writing one set never changes the
    ''' other.
    ''' </summary>
    Public User_On_Color(6) As Color
    Public User_On_ColorTemp(6) As Color
    Public User_On_Alpha(6) As Byte
    Public User_On_AlphaTemp(6) As Byte
    Public User_OFF_Color(6) As Color
    Public User_OFF_ColorTemp(6) As Color
    Public User_OFF_Alpha(6) As Byte
    Public User_OFF_AlphaTemp(6) As Byte
    Public User_Background_Color(6) As Color
    Public User_Background_ColorTemp(6) As Color
    Public User_Background_Alpha(6) As Byte
    Public User_Background_AlphaTemp(6) As Byte

    Public Blink_Luminance(6) As Byte
    Public Blink_LuminanceTemp(6) As Byte
    ''' <summary>
    ''' NullnaeheBlink pairs with NullnaeheBlinkTemp, and Nullbereich with NullbereichTemp.
    ''' Nullbereich is Double and starts at 0.0 in every slot.
    ''' </summary>
    Public NullnaeheBlink(6) As Boolean
    Public NullnaeheBlinkTemp(6) As Boolean
    Public Nullbereich(6) As Double
    Public NullbereichTemp(6) As Double

    Public DisplayBlink(6) As Boolean
    Public ChannelConnected(6) As Boolean
    ''' <summary>
    ''' DisplayBlinkTimeFlag is a Long, like most TimeFlag fields in this module.
    ''' Mach3WarningTimeFlag is Decimal instead, so a value moved there changes type.
    ''' </summary>
    Public DisplayBlinkTimeFlag(6) As Long

    ''' <summary>
    ''' DisplayValue and OldDisplayValue are Doubles. = between Doubles compares exact values, so
    ''' two results that differ only by rounding count as different, and NaN never equals itself.
    ''' </summary>
    Public DisplayValue(6) As Double
    Public OldDisplayValue(6) As Double

    ''' <summary>
    ''' Seventeen Integers, 0 through 16, not tied to the channel slots. DrehzahlCustom_Colors,
    ''' VirtualDisplayCustom_Colors and the two Excel custom color arrays are separate arrays of the
    ''' same size.
    ''' </summary>
    Public Custom_Colors(16) As Integer
    Public DisplayWidth(6) As Integer
    Public DisplayLeft(6) As Integer
    Public DisplayTop(6) As Integer
    Public DisplayByOpen(6) As Boolean
    Public DisplayWidthByOpen(6) As Integer
    Public DisplayLeftByOpen(6) As Integer
    Public DisplayTopByOpen(6) As Integer
    Public DisplayUpdateRequest(6) As Boolean

    ''' <summary>
    ''' DisplayDigits is an Integer per channel slot that starts at 0. DisplayFixPoint has a Temp
    ''' twin, but DisplayDigits does not.
    ''' </summary>
    Public DisplayDigits(6) As Integer
    Public DisplayFixPoint(6) As Boolean
    Public DisplayFixPointTemp(6) As Boolean

#End Region

#Region "frmProzessor"

    Public IsfrmProzessorLoaded As Boolean = False

    ''' <summary>
    ''' Both start at 1, so ProzessorKonfKanal equals ProzessorKonfKanalOld until one of them is
    ''' assigned. A comparison of the two finds no change at start.
    ''' </summary>
    Public ProzessorKonfKanal As Byte = 1
    Public ProzessorKonfKanalOld As Byte = 1

    Public ProzessorInputstring(6) As String
    Public ProzessorOutputstring(6) As String

    Public ProzessorEnable(6) As Boolean
    Public ProzessorEnableTemp(6) As Boolean
    ''' <summary>
    ''' Multiplikator starts at 0.0 in every slot, not 1.0, and so does MultiplikatorTemp. A value
    ''' multiplied by an unassigned slot becomes 0.
    ''' </summary>
    Public Multiplikator(6) As Double
    Public MultiplikatorTemp(6) As Double
    Public Offset(6) As Double
    Public OffsetTemp(6) As Double
    Public ProzessorResult(6) As Double
    Public ProzessorResultohneWerkzeugOffset(6) As Double
    Public ProzessorResultohneKanalSummierung(6) As Double
    ''' <summary>
    ''' A separate String array that starts as Nothing in every slot. It does not follow the Double
    ''' array ProzessorResultohneWerkzeugOffset unless it is assigned.
    ''' </summary>
    Public strProzessorResultohneWerkzeugOffset(6) As String

    Public NPGlobalKanal(6) As String
    Public NPGlobalKanalOld(6) As String

    ''' <summary>
    ''' Seven by seven, 49 Booleans, with both indices running 0 through 6. KAATemp has the same
    ''' shape, and Array.Copy between the two copies all 49 in row order because both have rank 2.
    ''' </summary>
    Public KAA(6, 6) As Boolean
    Public KAATemp(6, 6) As Boolean
    Public RangMatrix(6) As Byte

#End Region

#Region "frmComWorks"

    ''' <summary>
    ''' AktualWerkzeugOffset holds one Double per channel slot, while WerkzeugOffset below holds
    ''' eleven per slot. They are different arrays, and this module derives neither from the other.
    ''' </summary>
    Public AktualWerkzeugOffset(6) As Double
    Public AktualWerkzeugOffsetTemp(6) As Double

#End Region

#Region "frmKeyKonfig"

    ''' <summary>
    ''' Eleven offsets per channel slot, 0 through 10, and the Temp twin has the same shape.
    ''' </summary>
    Public WerkzeugOffset(6, 10) As Double
    ''' <summary>
    ''' Array.Copy(WerkzeugOffset, WerkzeugOffsetTemp, WerkzeugOffset.Length) copies all 77 values,
    ''' 7 times 11, in row order, since both arrays have rank 2 and the same bounds.
    ''' </summary>
    Public WerkzeugOffsetTemp(6, 10) As Double

    Public KeyFormUpdateBusy As Boolean
    ''' <summary>
    ''' KeyboardKonfKanal is an Int16 with no initializer, unlike the Byte selectors written with =
    ''' 1. It starts at 0, the slot those selectors skip by default.
    ''' </summary>
    Public KeyboardKonfKanal As Int16
    Public LastFocus As Byte

    Public blnKeyboardEnable(6) As Boolean
    Public blnKeyboardEnableTemp(6) As Boolean
    Public blnGlobalEmulation(6) As Boolean
    Public blnGlobalEmulationTemp(6) As Boolean
    Public blnKeyPrefixEnable(6) As Boolean
    Public blnKeyPrefixEnableTemp(6) As Boolean
    ''' <summary>
    ''' strKeyPrefix and strKeySuffix start as Nothing. Joining them into a string with &amp; treats
    ''' Nothing as empty, so an unassigned prefix or suffix adds no characters.
    ''' </summary>
    Public strKeyPrefix(6) As String
    Public strKeyPrefixTemp(6) As String
    Public blnKeySuffixEnable(6) As Boolean
    Public blnKeySuffixEnableTemp(6) As Boolean
    Public strKeySuffix(6) As String
    Public strKeySuffixTemp(6) As String
    Public strKeyData(6) As String
    ''' <summary>
    ''' Two elements, indices 0 and 1; ControlArray below has the same size.
    ''' </summary>
    Public OutputArray(1) As Int16
    ''' <summary>
    ''' ControlArray holds Booleans and OutputArray holds Int16 values. Index k lines up between
    ''' them only because both run 0 through 1.
    ''' </summary>
    Public ControlArray(1) As Boolean
    ''' <summary>
    ''' TargetHwnd is an Integer array, while WriteToWindowHwnd near the end of this module is an
    ''' IntPtr. Moving a value between the two takes an explicit conversion.
    ''' </summary>
    Public TargetHwnd(6) As Integer
    Public KeyMessungsIndex(6) As Integer

    Public frmToolTipTextLoaded As Boolean

    Public HandleGueltig As Boolean
    Public FoundWindowHandle As Integer
    Public HandleOld As Integer
    Public Antwort As Integer
    Public IsAsciiField As Boolean

    Public blnKeyKonfLoaded As Boolean

    ''' <summary>
    ''' Int16 holds -32768 through 32767. Assigning a larger value throws OverflowException under
    ''' default checking.
    ''' </summary>
    Public TextfeldArt(6) As Int16

    ''' <summary>
    ''' These nine update-request flags all start False, and nothing in this module sets or clears
    ''' them.
    ''' </summary>
    Public optKanalKeyUpdateRequest As Boolean
    Public lblTargetHandleUpdateRequest As Boolean
    Public chkEnableKanalUpdateRequest As Boolean
    Public chkGlobalEmulationUpdateRequest As Boolean
    Public chkPrefixUpdateRequest As Boolean
    Public chkSuffixUpdateRequest As Boolean
    Public txtPrefixUpdateRequest As Boolean
    Public txtSuffixUpdateRequest As Boolean
    Public KeybeschriftungUpdateRequest As Boolean

    Public KeyboardOutputBusy As Boolean

#End Region

#Region "frmExcel"

    Public IsfrmExcelLoaded As Boolean

    ''' <summary>
    ''' BeforeCloseTime, BeforeCloseTimeOld and Zeitdifferenz are all Longs. Subtracting two Longs
    ''' gives a Long, so a difference of the first two fits Zeitdifferenz with no conversion.
    ''' </summary>
    Public BeforeCloseTime As Long
    Public BeforeCloseTimeOld As Long
    Public Zeitdifferenz As Long

    ''' <summary>
    ''' AnzahlWorkbooks is Int16, so storing a count above 32767 throws OverflowException.
    ''' </summary>
    Public AnzahlWorkbooks As Int16
    ''' <summary>
    ''' Both flags start True, while the other Booleans in this region start False.
    ''' </summary>
    Public ExcelCloseCancel As Boolean = True
    Public frmExcelClose As Boolean = True
    Public frmExcelHidden As Boolean

    Public ExcelCloseRequest As Boolean

    ''' <summary>
    ''' Decimal stores base-10 values exactly, so 0.1 is held without the binary rounding of the
    ''' Double arrays in this module. Converting between Decimal and Double can round.
    ''' </summary>
    Public DataKanal(6) As Decimal
    ''' <summary>
    ''' MaxWert and MinWert start at 0 in every slot, and so do their Temp twins. Until assigned,
    ''' the upper and lower values are equal.
    ''' </summary>
    Public MaxWert(6) As Decimal
    Public MaxWertTemp(6) As Decimal
    Public MinWert(6) As Decimal
    Public MinWertTemp(6) As Decimal

    ''' <summary>
    ''' Four Color arrays that start at Color.Empty, with alpha 0. Unlike the display colors, they
    ''' have no separate alpha arrays.
    ''' </summary>
    Public MaxWert_Color(6) As Color
    Public MaxWert_ColorTemp(6) As Color
    Public MinWert_Color(6) As Color
    Public MinWert_ColorTemp(6) As Color

    ''' <summary>
    ''' This list is created when the module initializes, ListWorksheet below at the start
    ''' (MDIMain.Form_Initialisieren).
    ''' </summary>
    Public ListWorkbook As New GenericList(Of String)
    Public ArbeitsWorkbook(6) As String
    Public ArbeitsWorkbookOld(6) As String
    Public WbNameMayBeChanged As Boolean
    Public lblWbUpdateRequest As Boolean
    ''' <summary>
    ''' The worksheet names of each channel's workbook; MDIMain.Form_Initialisieren creates the lists.
    ''' </summary>
    Public ListWorksheet(6) As GenericList(Of String)
    ''' <summary>
    ''' Holds one name per channel slot, while ListWorkbook is a single list for all slots. Reading
    ''' ListWorksheet(k) before its list is created throws NullReferenceException.
    ''' </summary>
    Public ArbeitsWorksheet(6) As String
    Public ArbeitsWorksheetOld(6) As String

    ''' <summary>
    ''' Fourteen update-request flags for this region, each starting False. Nothing in this module
    ''' sets or clears them.
    ''' </summary>
    Public lblShtUpdateRequest As Boolean
    Public lblZeileUpdateRequest As Boolean
    Public clbElementsUpdateRequest As Boolean
    Public lblSpaltenZoUpdateRequest As Boolean
    Public lblMessungUpdateRequest As Boolean
    Public lblMaxColorUpdateRequest As Boolean
    Public lblMinColorUpdateRequest As Boolean
    Public txtMaxWertUpdateRequest As Boolean
    Public txtMinWertUpdateRequest As Boolean
    Public chkMaxWertUpdateRequest As Boolean
    Public chkMinWertUpdateRequest As Boolean
    Public chkMaxWertVoiceUpdateRequest As Boolean
    Public chkMinWertVoiceUpdateRequest As Boolean
    Public chkExcelAktiviertUpdateRequest As Boolean

    ''' <summary>
    ''' Nine pairs of Boolean arrays. Each live array has a Temp twin of seven slots, and all start
    ''' False.
    ''' </summary>
    Public blnMessindex(6) As Boolean
    Public blnMessindexTemp(6) As Boolean
    Public blnMesswert(6) As Boolean
    Public blnMesswertTemp(6) As Boolean
    Public blnMesszeit(6) As Boolean
    Public blnMesszeitTemp(6) As Boolean
    Public blnMessdatum(6) As Boolean
    Public blnMessdatumTemp(6) As Boolean
    ''' <summary>
    ''' blnMaxWert and blnMinWert are Boolean arrays, separate from the Decimal arrays MaxWert and
    ''' MinWert. The names differ only by the bln prefix.
    ''' </summary>
    Public blnMaxWert(6) As Boolean
    Public blnMaxWertTemp(6) As Boolean
    Public blnMinWert(6) As Boolean
    Public blnMinWertTemp(6) As Boolean
    Public blnMaxWertVoice(6) As Boolean
    Public blnMaxWertVoiceTemp(6) As Boolean
    Public blnMinWertVoice(6) As Boolean
    Public blnMinWertVoiceTemp(6) As Boolean
    Public blnExcelAktiviert(6) As Boolean
    Public blnExcelAktiviertTemp(6) As Boolean

    Public Excel_Custom_Max_Colors(16) As Integer
    Public Excel_Custom_Min_Colors(16) As Integer

    Public blnTalkthreadBusy(6) As Boolean
    Public strTalkstring(6) As String
#End Region

#Region "frmComPuffer"
    Public blnClipboardEnable(6) As Boolean
#End Region

#Region "frmFileKonfig"

    ''' <summary>
    ''' FileFormUpdateBusy is a different field from blnFileFormUpdateBusy below. Setting one leaves
    ''' the other unchanged.
    ''' </summary>
    Public FileFormUpdateBusy As Boolean
    ''' <summary>
    ''' Like KeyboardKonfKanal, FileKonfKanal is an Int16 with no initializer. It starts at 0, while
    ''' the Byte selectors start at 1.
    ''' </summary>
    Public FileKonfKanal As Int16
    Public FileLastFocus As Byte

    ''' <summary>
    ''' strFileOutputPath and its Temp twin start as Nothing in every slot. Passing Nothing as the
    ''' path to the StreamWriter constructor throws ArgumentNullException.
    ''' </summary>
    Public strFileOutputPath(6) As String
    Public strFileOutputPathTemp(6) As String

    Public blnFileEnable(6) As Boolean
    Public blnFileEnableTemp(6) As Boolean
    Public blnFilePrefixEnable(6) As Boolean
    Public blnFilePrefixEnableTemp(6) As Boolean
    Public strFilePrefix(6) As String
    Public strFilePrefixTemp(6) As String
    Public blnFileSuffixEnable(6) As Boolean
    Public blnFileSuffixEnableTemp(6) As Boolean
    Public strFileSuffix(6) As String
    Public strFileSuffixTemp(6) As String
    Public strFileData(6) As String
    Public FileMessungsIndex(6) As Integer

    Public blnFileKonfLoaded As Boolean
    Public blnFileFormUpdateBusy As Boolean

    Public optKanalFileUpdateRequest As Boolean
    Public txtFilePathUpdateRequest As Boolean
    Public chkEnableFileKanalUpdateRequest As Boolean
    Public chkFilePrefixUpdateRequest As Boolean
    Public chkFileSuffixUpdateRequest As Boolean
    Public txtFilePrefixUpdateRequest As Boolean
    Public txtFileSuffixUpdateRequest As Boolean

    ''' <summary>
    ''' Each slot stays Nothing until a writer is opened for that channel. A StreamWriter buffers,
    ''' so text is only certain to reach the file after Flush or Close.
    ''' </summary>
    Public IntoFileWriter(6) As System.IO.StreamWriter

    Public FilebeschriftungUpdateRequest As Boolean
    Public ST2FMeldungAngezeigt As Boolean
    Public FileOutputBusy As Boolean
    Public FileKonfigCalled As Boolean

    ''' <summary>
    ''' Despite their names, ConstantZero, ConstantDisconnection and ConstantAbtastPause are
    ''' ordinary Byte fields, not Const. Any code can change them, and each starts at 0.
    ''' </summary>
    Public ConstantZero As Byte
    Public ConstantDisconnection As Byte
    Public ConstantAbtastPause As Byte

#End Region

#Region "frmSystemStatus"
    Public IsfrmSystemstatusLoaded As Boolean

    Public frmSystemstatusHidden As Boolean
    Public frmSystemstatusLeft As Integer
    Public frmSystemstatusTop As Integer

    ''' <summary>
    ''' GlobalKanal and GlobalKanalOld are Strings, while GlobalUnitsKanal and its Old twin are
    ''' Int16. Each current array has an Old array of the same shape.
    ''' </summary>
    Public GlobalKanal(6) As String
    Public GlobalUnitsKanal(6) As Int16
    Public GlobalKanalOld(6) As String
    Public GlobalUnitsKanalOld(6) As Int16
    Public OutputText(6) As String
    Public OutputTextOld(6) As String

    Public ckbTz_text(6) As String
    Public ckbTz_textOld(6) As String

    ''' <summary>
    ''' The checkstate and enabled arrays are Bytes, while the optMm and optInch arrays are
    ''' Booleans. Each has an Old twin of the same type and size.
    ''' </summary>
    Public ckbTz_checkstate(6) As Byte
    Public ckbTz_checkstateOld(6) As Byte

    Public ckbUs_checkstate(6) As Byte
    Public ckbUs_checkstateOld(6) As Byte

    Public ckbUnits_checkstate(6) As Byte
    Public ckbUnits_checkstateOld(6) As Byte
    Public ckbUnits_enabled(6) As Byte
    Public ckbUnits_enabledOld(6) As Byte
    Public optMm_checked(6) As Boolean
    Public optMm_checkedOld(6) As Boolean
    Public optInch_checked(6) As Boolean
    Public optInch_checkedOld(6) As Boolean
    Public optMm_enabled(6) As Boolean
    Public optMm_enabledOld(6) As Boolean
    Public optInch_enabled(6) As Boolean
    Public optInch_enabledOld(6) As Boolean

    Public DeviceDisconnectedShown As Boolean
    Public EmfangenBusy As Boolean
    Public TrafficManagerBusy As Boolean
    Public ProgressChangedBusy As Boolean
    Public WerteaktualisierenBusy As Boolean

    Public ProcessorProcessed(6) As Boolean
    Public EmfangenRequest As Boolean
    ''' <summary>
    ''' Six separate Byte fields rather than one array, so code cannot loop over K1Getriggert
    ''' through K6Getriggert by index. The six TrigTimeFlag Longs below follow the same pattern.
    ''' </summary>
    Public K1Getriggert As Byte
    Public K2Getriggert As Byte
    Public K3Getriggert As Byte
    Public K4Getriggert As Byte
    Public K5Getriggert As Byte
    Public K6Getriggert As Byte
    Public kanalForced As Byte
    Public K1TrigTimeFlag As Long
    Public K2TrigTimeFlag As Long
    Public K3TrigTimeFlag As Long
    Public K4TrigTimeFlag As Long
    Public K5TrigTimeFlag As Long
    Public K6TrigTimeFlag As Long
    Public Debug1 As Long
    Public Debug2 As Long
    Public Debug3 As Long
    Public Debug4 As Long
    Public Debug5 As Long
    Public Debug6 As Long
    ''' <summary>
    ''' A Byte holds 0 to 255. With Visual Basic's default overflow checking, adding past 255 raises
    ''' OverflowException instead of wrapping. This applies to every Byte counter in this module.
    ''' </summary>
    Public kanalForcedCounter(6) As Byte
    Public LastCallTimeFlag As Long
    Public DisconnectDauer As Long
    Public Leerlaeufe As Long

    ''' <summary>
    ''' Only four Request fields and four TimeFlag fields exist, for Zero1 through Zero4, while the
    ''' Command fields go up to Zero6Command.
    ''' </summary>
    Public ZeroBusy As Boolean
    Public Zero1Request As Boolean
    Public Zero2Request As Boolean
    Public Zero3Request As Boolean
    Public Zero4Request As Boolean
    Public Zero1Command As Byte
    Public Zero2Command As Byte
    Public Zero3Command As Byte
    Public Zero4Command As Byte
    Public Zero5Command As Byte
    Public Zero6Command As Byte
    Public ZeroDauer As Long
    Public Zero1TimeFlag As Long
    Public Zero2TimeFlag As Long
    Public Zero3TimeFlag As Long
    Public Zero4TimeFlag As Long

    Public TypBusy As Boolean
    Public TypRequest As Boolean

    Public InitialisierenSysBusy As Boolean
    Public InitialisierenSysRequest As Boolean

    Public PacketBusy As Boolean

    Public WifiPacketBusy As Boolean

    Public ExitThread As Boolean

    ''' <summary>
    ''' intReport and intReportAlt are Integers that both start at 0, so they are equal until one is
    ''' assigned. strReport is Nothing until assigned.
    ''' </summary>
    Public intReport As Integer
    Public intReportAlt As Integer

    Public strReport As String

    ''' <summary>
    ''' USB.IsUSBconnected reads this flag. While it is False, as it is at start, the probe reopens
    ''' both pipes and closes them again. While it is True, the pipes stay open after the probe.
    ''' </summary>
    Public USBOffen As Boolean

    Public ckbEnablePXUpdate As Boolean

    Public IsAdapter(6) As Boolean
    ''' <summary>
    ''' Three bytes per channel slot, indices 0 through 2, for 21 Bytes in all. The first index runs
    ''' over the same seven slots as the other per-channel arrays.
    ''' </summary>
    Public AdapterVersionBytes(6, 2) As Byte
    Public AdapterInitialized(6) As Boolean
    Public AdapterTypeUpdate(6) As Boolean
    Public AdapterSystemstatusUpdate(6) As Boolean
    Public AdapterType(6) As String
    Public AdapterErrorCode(6) As String

    Public SkipChannel As Byte
    Public SkipChannelinHW As Byte
    Public SkipChannelRead As Boolean
    Public SkipChannelSet As Boolean

    Public ReceiveError As Boolean
#End Region

#Region "Aktualisierungsteiler"

    ''' <summary>
    ''' A Byte separate from Aktualisierungsteiler in the Form-ComPort region. The two do not share
    ''' a value.
    ''' </summary>
    Public AktualisierungsteilerDrehzahl As Byte
    Public blnDrehRoutineBusy As Boolean

#End Region

#Region "frmDreKonfig"

    Public IsfrmDreKonfigLoaded As Boolean

    Public DrehzahlKonfKanal As Byte = 1
    Public DrehzahlLoaded(6) As Boolean

    Public GlobalSensor(6) As String
    Public GlobalSensorAngepasst(6) As String
    Public DrehzahlFont(6) As Byte
    Public DrehzahlFontTemp(6) As Byte
    Public DrehzahlUnitFont(6) As Byte
    Public DrehzahlUnitFontTemp(6) As Byte

    Public strDrehzahlTitel(6) As String
    Public strDrehzahlTitelTemp(6) As String
    Public strDrehzahlTitelOld(6) As String

    Public DrehzahlWithTitel(6) As Boolean
    Public DrehzahlWithTitelTemp(6) As Boolean
    Public DrehzahlWithUnits(6) As Boolean
    Public DrehzahlWithUnitsTemp(6) As Boolean

    Public DrehzahlFarbSchema(6) As Byte
    Public DrehzahlFarbSchemaTemp(6) As Byte

    'Drehzahl Farben
    Public DrehzahlOn_Color(6) As Color
    ''' <summary>
    ''' These twelve color and alpha arrays mirror the On, OFF and Background arrays of the display
    ''' region. They start at Color.Empty and alpha 0 and are not linked to those arrays.
    ''' </summary>
    Public DrehzahlOn_ColorTemp(6) As Color
    Public DrehzahlOn_Alpha(6) As Byte
    Public DrehzahlOn_AlphaTemp(6) As Byte
    Public DrehzahlOFF_Color(6) As Color
    Public DrehzahlOFF_ColorTemp(6) As Color
    Public DrehzahlOFF_Alpha(6) As Byte
    Public DrehzahlOFF_AlphaTemp(6) As Byte
    Public DrehzahlBackground_Color(6) As Color
    Public DrehzahlBackground_ColorTemp(6) As Color
    Public DrehzahlBackground_Alpha(6) As Byte
    Public DrehzahlBackground_AlphaTemp(6) As Byte

    Public DrehzahlUser_On_Color(6) As Color
    Public DrehzahlUser_On_ColorTemp(6) As Color
    Public DrehzahlUser_On_Alpha(6) As Byte
    Public DrehzahlUser_On_AlphaTemp(6) As Byte
    Public DrehzahlUser_OFF_Color(6) As Color
    Public DrehzahlUser_OFF_ColorTemp(6) As Color
    Public DrehzahlUser_OFF_Alpha(6) As Byte
    Public DrehzahlUser_OFF_AlphaTemp(6) As Byte
    Public DrehzahlUser_Background_Color(6) As Color
    Public DrehzahlUser_Background_ColorTemp(6) As Color
    Public DrehzahlUser_Background_Alpha(6) As Byte
    Public DrehzahlUser_Background_AlphaTemp(6) As Byte

    ''' <summary>
    ''' DrehzahlTakteProUmdrehung and its Temp twin start at 0. In Visual Basic, / on Integers
    ''' returns a Double, so dividing by an unassigned slot gives Infinity or NaN instead of an
    ''' exception. Only \ and Mod throw DivideByZeroException.
    ''' </summary>
    Public DrehzahlTakteProUmdrehung(6) As Integer
    Public DrehzahlTakteProUmdrehungTemp(6) As Integer
    Public DrehzahlCustom_Colors(16) As Integer
    Public DrehzahlWidth(6) As Integer
    Public DrehzahlLeft(6) As Integer
    Public DrehzahlTop(6) As Integer
    Public DrehzahlByOpen(6) As Boolean
    Public DrehzahlWidthByOpen(6) As Integer
    Public DrehzahlLeftByOpen(6) As Integer
    Public DrehzahlTopByOpen(6) As Integer
    Public DrehzahlUpdateRequest(6) As Boolean
    Public DrehzahlKonfClose As Boolean
    ''' <summary>
    ''' The Temp twin of DrehzahlMultiplikator is named DrehMultiplikatorTemp, not
    ''' DrehzahlMultiplikatorTemp, so a search for the longer prefix misses it. Both are Decimal and
    ''' start at 0, not 1.
    ''' </summary>
    Public DrehzahlMultiplikator(6) As Decimal
    Public DrehMultiplikatorTemp(6) As Decimal

#End Region

#Region "frmComPort"
    Public WertCCPR1Lvor As Byte
    Public WertCCPR1Hvor As Byte
    Public WertCCPR2Lvor As Byte
    Public WertCCPR2Hvor As Byte
    Public WertCCPR1L As Byte
    Public WertCCPR1H As Byte
    Public WertCCPR2L As Byte
    Public WertCCPR2H As Byte

    ''' <summary>
    ''' DrehzahlStatus1 and DrehzahlStatus2 are Bytes, while CCPR1, CCPR2 and their vor twins are
    ''' Decimals. A Byte widens to Decimal with no loss.
    ''' </summary>
    Public DrehzahlStatus1 As Byte
    Public DrehzahlStatus2 As Byte
    Public CCPR1 As Decimal
    Public CCPR2 As Decimal
    Public CCPR1vor As Decimal
    Public CCPR2vor As Decimal
    Public Drehzahl1Mittel As Decimal
    ''' <summary>
    ''' 101 samples each, 0 through 100; Drehzahl2 has the same size.
    ''' </summary>
    Public Drehzahl1(100) As Decimal
    ''' <summary>
    ''' Drehzahl1FehlerAkku, DrehzahlFlag1 and their counterparts numbered 2 are Decimals. Decimal
    ''' holds 28 to 29 significant digits, and a sum that grows past its range throws
    ''' OverflowException rather than becoming infinity.
    ''' </summary>
    Public Drehzahl1FehlerAkku As Decimal
    Public DrehzahlFlag1 As Decimal
    Public Drehzahl2Mittel As Decimal
    Public Drehzahl2(100) As Decimal
    Public Drehzahl2FehlerAkku As Decimal
    Public DrehzahlFlag2 As Decimal

    ''' <summary>
    ''' Hysterese and the RPM arrays have one slot per channel. RPMInertia and RPMResolution each
    ''' have a Temp twin, while RPMSum, RPMCounterN and RPMAverage do not.
    ''' </summary>
    Public Hysterese(6) As Decimal
    Public RPMInertia(6) As Integer
    Public RPMInertiaTemp(6) As Integer
    Public RPMRefreshTimeFlag(6) As Long
    ''' <summary>
    ''' RPMCounterN is a Decimal that starts at 0. Dividing a Decimal by a zero Decimal throws
    ''' DivideByZeroException, unlike Double division, which gives Infinity or NaN.
    ''' </summary>
    Public RPMCounterN(6) As Decimal
    Public RPMSum(6) As Decimal
    Public RPMAverage(6) As Decimal
    Public RPMResolution(6) As Integer
    Public RPMResolutionTemp(6) As Integer
#End Region

#Region "frmVirtualDisplay"

    Public VirtualDisplayKonfKanal As Byte = 1
    Public VirtualDisplayLoaded(6) As Boolean

    Public GlobalVirtualDisplay(6) As String
    Public GlobalVirtualDisplayAngepasst(6) As String
    Public VirtualDisplayFont(6) As Byte
    Public VirtualDisplayFontTemp(6) As Byte
    Public VirtualDisplayUnitFont(6) As Byte
    Public VirtualDisplayUnitFontTemp(6) As Byte

    Public strVirtualDisplayTitel(6) As String
    Public strVirtualDisplayTitelTemp(6) As String
    Public strVirtualDisplayTitelOld(6) As String

    Public VirtualDisplayWithTitel(6) As Boolean
    Public VirtualDisplayWithTitelTemp(6) As Boolean
    Public VirtualDisplayWithUnits(6) As Boolean
    Public VirtualDisplayWithUnitsTemp(6) As Boolean

    Public VirtualDisplayFarbSchema(6) As Byte
    Public VirtualDisplayFarbSchemaTemp(6) As Byte

    'Farben für Segmentansteuerung
    Public VirtualDisplayOn_Color(6) As Color
    ''' <summary>
    ''' The third separate set of On, OFF and Background color and alpha arrays with Temp twins.
    ''' Changing the display or Drehzahl colors leaves these unchanged.
    ''' </summary>
    Public VirtualDisplayOn_ColorTemp(6) As Color
    Public VirtualDisplayOn_Alpha(6) As Byte
    Public VirtualDisplayOn_AlphaTemp(6) As Byte
    Public VirtualDisplayOFF_Color(6) As Color
    Public VirtualDisplayOFF_ColorTemp(6) As Color
    Public VirtualDisplayOFF_Alpha(6) As Byte
    Public VirtualDisplayOFF_AlphaTemp(6) As Byte
    Public VirtualDisplayBackground_Color(6) As Color
    Public VirtualDisplayBackground_ColorTemp(6) As Color
    Public VirtualDisplayBackground_Alpha(6) As Byte
    Public VirtualDisplayBackground_AlphaTemp(6) As Byte

    Public VirtualDisplayUser_On_Color(6) As Color
    Public VirtualDisplayUser_On_ColorTemp(6) As Color
    Public VirtualDisplayUser_On_Alpha(6) As Byte
    Public VirtualDisplayUser_On_AlphaTemp(6) As Byte
    Public VirtualDisplayUser_OFF_Color(6) As Color
    Public VirtualDisplayUser_OFF_ColorTemp(6) As Color
    Public VirtualDisplayUser_OFF_Alpha(6) As Byte
    Public VirtualDisplayUser_OFF_AlphaTemp(6) As Byte
    Public VirtualDisplayUser_Background_Color(6) As Color
    Public VirtualDisplayUser_Background_ColorTemp(6) As Color
    Public VirtualDisplayUser_Background_Alpha(6) As Byte
    Public VirtualDisplayUser_Background_AlphaTemp(6) As Byte

    Public VirtualDisplayCustom_Colors(16) As Integer
    Public VirtualDisplayWidth(6) As Integer
    Public VirtualDisplayLeft(6) As Integer
    Public VirtualDisplayTop(6) As Integer
    Public VirtualDisplayByOpen(6) As Boolean
    Public VirtualDisplayWidthByOpen(6) As Integer
    Public VirtualDisplayLeftByOpen(6) As Integer
    Public VirtualDisplayTopByOpen(6) As Integer
    Public VirtualDisplayUpdateRequest(6) As Boolean
    Public VirtualDisplayKonfClose As Boolean

#End Region

#Region "Initialisierung"

    ''' <summary>
    ''' strConfSavePath and NameOhnePath start as String.Empty, while String fields with no
    ''' initializer start as Nothing. String.IsNullOrEmpty covers both cases.
    ''' </summary>
    Public strConfSavePath As String = String.Empty
    Public NameOhnePath As String = String.Empty

    ''' <summary>
    ''' Has no initializer, so it is Nothing until assigned. Concatenating it with &amp; adds no
    ''' characters, so items joined with it before assignment have nothing between them.
    ''' </summary>
    Public Listenseparator As String

    ''' <summary>
    ''' A separate Integer from USB.Fehler. The USB module counts only in its own Fehler and does
    ''' not touch this field.
    ''' </summary>
    Public FehlerAkkumuliert As Integer = 0

    Public InitZaehler As Integer = 0
    Public InitZaehlerUp As Integer = 0

    Public InitTrigger As Integer
    Public InitTriggerUp As Integer

    Public IsInitialized As Boolean = False
    Public MDIFormIsInitialized As Boolean = False

    Public InitAfterDevDisconnect As Boolean = False

    Public strFirmwareVersion As String = String.Empty
    Public FirmwareVersionMSB As Byte = 0
    Public FirmwareVersionLSB As Byte = 0

    ''' <summary>
    ''' strSerialNr starts as String.Empty, not Nothing, so reading its Length gives 0 instead of
    ''' throwing.
    ''' </summary>
    Public strSerialNr As String = String.Empty
    'WIFI
    Public MyNetworkProperties As NetworkInfo

    Public blnBullets As Boolean

#End Region

#Region "Allgemeines"

    Public SchonAngezeigt As Boolean 'für Aktivierung MACH3-Cam

    Public CloseChildren As Boolean

    Public blnSprich(6) As Boolean
    Public strProgressbarName(6) As String
    ''' <summary>
    ''' Both arrays start as Nothing. Check for Nothing before reading Length.
    ''' </summary>
    Public strAvailableComPorts() As String
    ''' <summary>
    ''' This array and strAvailableComPorts start as Nothing, not as empty arrays. For Each over a
    ''' Nothing array throws NullReferenceException, while a zero-length array runs no iterations.
    ''' </summary>
    Public strMarkedOpenComPorts() As String
    Public RangMatrixIsCalculated As Boolean

    'ShortCuts
    Public Structure ShortCut
        ''' <summary>
        ''' Unsized, so each ShortCut's key array is Nothing until ReDim. Arrays are reference
        ''' types, so a copied ShortCut shares the same key array with the original.
        ''' </summary>
        Dim SCKeys() As Boolean
    End Structure
    ''' <summary>
    ''' UserShortCuts starts as Nothing. Nothing in this module ties NumberOfShortCuts to its
    ''' length, so the two can disagree after a resize.
    ''' </summary>
    Public NumberOfShortCuts As Integer
    ''' <summary>
    ''' Declared with empty parentheses, so it starts as Nothing. ReDim Preserve UserShortCuts(n)
    ''' keeps the existing entries and gives each new entry a ShortCut whose SCKeys is still
    ''' Nothing.
    ''' </summary>
    Public UserShortCuts() As ShortCut
    Public EnableShortCuts As Boolean = False

    Public ShutDownProgram As Boolean = False
#End Region

#Region "Form-ComPort"
    Public IsfrmComPortLoaded As Boolean = False
    Public frmComPortPortIsOpen As Boolean = False
    Public frmComPortSetbyFile As Boolean
    ''' <summary>
    ''' The twenty settings from frmComPortPort through frmComPortMultiplikator each have a Temp
    ''' twin of the same type below, in the same order. IsfrmComPortLoaded, frmComPortPortIsOpen and
    ''' frmComPortSetbyFile have no twin.
    ''' </summary>
    Public frmComPortPort As String
    ''' <summary>
    ''' Int32 is the same type as Integer in Visual Basic, so these settings hold -2,147,483,648
    ''' through 2,147,483,647 and start at 0.
    ''' </summary>
    Public frmComPortBaudrate As Int32
    Public frmComPortDatabits As Int32
    Public frmComPortParity As Int32
    Public frmComPortStopbits As Int32
    Public frmComPortFlowcontrol As Int32
    Public frmComPortOpenOnStart As Boolean
    Public frmComPortSendString As String
    Public frmComPortSendDataType As Int32
    Public frmComPortSendOnStart As Boolean
    Public frmComPortSendLoop As Boolean
    Public frmComPortWait4Data As Boolean
    Public frmComPortLoopTime As Int32
    ''' <summary>
    ''' frmComPortPackageSize and its Temp twin are Int16, while the other whole-number settings
    ''' here are Int32, so these two stop at 32767.
    ''' </summary>
    Public frmComPortPackageSize As Int16
    Public frmComPortStartByteType As Int32
    Public frmComPortStartByteString As String
    Public frmComPortMinusByteString As String
    Public frmComPortPlusByteString As String
    Public frmComPortEncoding As Int32
    Public frmComPortMultiplikator As Decimal

    Public frmComPortPortTemp As String
    Public frmComPortBaudrateTemp As Int32
    Public frmComPortDatabitsTemp As Int32
    Public frmComPortParityTemp As Int32
    Public frmComPortStopbitsTemp As Int32
    Public frmComPortFlowcontrolTemp As Int32
    Public frmComPortOpenOnStartTemp As Boolean
    Public frmComPortSendStringTemp As String
    Public frmComPortSendDataTypeTemp As Int32
    Public frmComPortSendOnStartTemp As Boolean
    Public frmComPortSendLoopTemp As Boolean
    Public frmComPortWait4DataTemp As Boolean
    Public frmComPortLoopTimeTemp As Int32
    Public frmComPortPackageSizeTemp As Int16
    Public frmComPortStartByteTypeTemp As Int32
    Public frmComPortStartByteStringTemp As String
    Public frmComPortMinusByteStringTemp As String
    Public frmComPortPlusByteStringTemp As String
    Public frmComPortEncodingTemp As Int32
    Public frmComPortMultiplikatorTemp As Decimal

    Public Aktualisierungsteiler As Byte

#End Region

#Region "MemMap"
    ''' <summary>
    ''' Twenty separate fields rather than one array. Code must name each field, and a loop over
    ''' them needs them gathered into an array or list first.
    ''' </summary>
    Public MemoryShare1 As clsMemMap
    Public MemoryShare2 As clsMemMap
    Public MemoryShare3 As clsMemMap
    Public MemoryShare4 As clsMemMap
    Public MemoryShare5 As clsMemMap
    Public MemoryShare6 As clsMemMap
    Public MemoryShare7 As clsMemMap
    Public MemoryShare8 As clsMemMap
    Public MemoryShare9 As clsMemMap
    Public MemoryShare10 As clsMemMap
    Public MemoryShare11 As clsMemMap
    Public MemoryShare12 As clsMemMap
    Public MemoryShare13 As clsMemMap
    Public MemoryShare14 As clsMemMap
    Public MemoryShare15 As clsMemMap
    Public MemoryShare16 As clsMemMap
    Public MemoryShare17 As clsMemMap
    Public MemoryShare18 As clsMemMap
    Public MemoryShare19 As clsMemMap
    Public MemoryShare20 As clsMemMap

    'MsgMapInformation
    Public CapK1Status As Byte
    ''' <summary>
    ''' Eighteen Bytes in three groups of six: CapK1Status through CapK6Status, CapK1 through CapK6,
    ''' and CapK1vor through CapK6vor.
    ''' </summary>
    Public CapK2Status As Byte
    Public CapK3Status As Byte
    Public CapK4Status As Byte
    Public CapK5Status As Byte
    Public CapK6Status As Byte
    Public CapK1 As Byte
    Public CapK2 As Byte
    Public CapK3 As Byte
    Public CapK4 As Byte
    Public CapK5 As Byte
    Public CapK6 As Byte
    Public CapK1vor As Byte
    Public CapK2vor As Byte
    Public CapK3vor As Byte
    Public CapK4vor As Byte
    Public CapK5vor As Byte
    Public CapK6vor As Byte
    Public strSuccessTransfer(6) As String
    Public blnProcessed(6) As Boolean
    Public intZaehler(6) As Integer
    ''' <summary>
    ''' lngLetzteTransferZeit and lngSuccessTransferZeitOld are Longs, while
    ''' decSuccessTransferZeitDifferenz is Decimal. A Long converts to Decimal with no loss, so the
    ''' difference of two Longs can be stored there exactly.
    ''' </summary>
    Public lngLetzteTransferZeit(6) As Long
    Public lngSuccessTransferZeitOld(6) As Long
    Public decSuccessTransferZeitDifferenz(6) As Decimal
    Public blnZeroOnCapture(6) As Boolean
    Public ZeroOnCaptureCalled(6) As Boolean

#End Region

#Region "frmMach3"
    Public IsfrmMach3Loaded As Boolean = False
    Public Mach3AppPath As String
    Public Mach3Profile As String
    ''' <summary>
    ''' RefreshfrmMach3 and UpdateClientList start False. The server handlers at the end of this
    ''' module set UpdateClientList to True on each connect and disconnect.
    ''' </summary>
    Public RefreshfrmMach3 As Boolean = False
    Public UpdateClientList As Boolean = False

    'Connected TCP Devices
    Public WithEvents myServer As New ModBus_Tcp_Server
    ''' <summary>
    ''' Starts True, while the Temp value starts False.
    ''' </summary>
    Public TCPModbusEnabled As Boolean = True
    Public TCPModbusEnabledTemp As Boolean

    ''' <summary>
    ''' A value type. List.Remove compares instances by value, so an entry only matches when both
    ''' the handle and the endpoint are equal.
    ''' </summary>
    Public Structure ClientProperties
        ''' <summary>
        ''' IntPtr has the width of a pointer in the running process: 4 bytes in a 32-bit process
        ''' and 8 in a 64-bit one.
        ''' </summary>
        Dim MyHandle As IntPtr
        Dim MyEndpoint As String
    End Structure
    ''' <summary>
    ''' Created when the module initializes. Entries are added on every ClientConnected with no
    ''' check for duplicates.
    ''' </summary>
    Public ListOfConnectedClients As New List(Of ClientProperties)

    ''' <summary>
    ''' Mach3UpdateSlaveIndex, Mach3PC, Mach3ActiveSlave and Mach3ActiveSlaveTemp start at 1.
    ''' Mach3PCTemp has no initializer and starts at 0, so it differs from Mach3PC at start.
    ''' </summary>
    Public Mach3UpdateSlaveIndex As Byte = 1
    Public Mach3PC As Byte = 1
    Public Mach3PCTemp As Byte
    Public Mach3ActiveSlave As Byte = 1
    Public Mach3ActiveSlaveTemp As Byte = 1
    ''' <summary>
    ''' DeviceIsConnected and Mach3SwitchLED are sized by the channel bound 6, not by MaxSlaves like
    ''' the arrays below.
    ''' </summary>
    Public DeviceIsConnected(6) As Boolean

    Public Mach3SwitchLED(6) As Boolean

    ''' <summary>
    ''' These bounds read MaxSlaves through myServer, which is declared and created above. Module
    ''' fields are initialized in declaration order, so keep myServer above every array sized by it.
    ''' Each array has MaxSlaves + 1 slots; for example, MaxSlaves = 4 gives slots 0 through 4.
    ''' </summary>
    Public ChannelAssignmentX(0 To myServer.MaxSlaves) As Byte
    Public ChannelAssignmentXTemp(0 To myServer.MaxSlaves) As Byte
    Public ChannelAssignmentY(0 To myServer.MaxSlaves) As Byte
    Public ChannelAssignmentYTemp(0 To myServer.MaxSlaves) As Byte
    Public ChannelAssignmentZ(0 To myServer.MaxSlaves) As Byte
    Public ChannelAssignmentZTemp(0 To myServer.MaxSlaves) As Byte
    Public ChannelAssignment4(0 To myServer.MaxSlaves) As Byte
    Public ChannelAssignment4Temp(0 To myServer.MaxSlaves) As Byte
    Public SensorAssignment(0 To myServer.MaxSlaves) As Byte
    Public SensorAssignmentTemp(0 To myServer.MaxSlaves) As Byte

    ''' <summary>
    ''' The first index is a channel slot from 0 to 6, and the second is a slave from 0 to
    ''' MaxSlaves.
    ''' </summary>
    Public Mach3DroValue(6, 0 To myServer.MaxSlaves) As Decimal
    ''' <summary>
    ''' Thirteen rows per slave, 0 through 12, unlike the seven channel rows of the neighbouring
    ''' arrays.
    ''' </summary>
    Public Mach3EventTime(12, 0 To myServer.MaxSlaves) As Long
    Public Mach3EventDauer As Long
    Public Mach3MaxDeviation(0 To myServer.MaxSlaves) As Decimal
    Public Mach3MaxDeviationTemp(0 To myServer.MaxSlaves) As Decimal
    ''' <summary>
    ''' Mach3WarningEnabled and its Temp twin are indexed by channel slot and slave. Each holds 7
    ''' times (MaxSlaves + 1) Booleans, so MaxSlaves = 4 gives 35.
    ''' </summary>
    Public Mach3WarningEnabled(6, 0 To myServer.MaxSlaves) As Boolean
    Public Mach3WarningEnabledTemp(6, 0 To myServer.MaxSlaves) As Boolean
    Public Mach3SlaveDescription(0 To myServer.MaxSlaves) As String
    Public Mach3SlaveDescriptionTemp(0 To myServer.MaxSlaves) As String

    Public Mach3Deviation(6, 0 To myServer.MaxSlaves) As Decimal
    Public Mach3DeviationAboveLimit(6, 0 To myServer.MaxSlaves) As Boolean
    Public Mach3DeviationAboveLimitOld(6, 0 To myServer.MaxSlaves) As Boolean
    Public Mach3WarningTime(0 To myServer.MaxSlaves) As Decimal
    Public Mach3WarningTimeTemp(0 To myServer.MaxSlaves) As Decimal
    ''' <summary>
    ''' Mach3WarningTimeFlag is Decimal, unlike the Long TimeFlag fields elsewhere. Assigning a Long
    ''' to it widens with no loss.
    ''' </summary>
    Public Mach3WarningTimeFlag(6, 0 To myServer.MaxSlaves) As Decimal

    Public Mach3FeedHoldFlag(0 To myServer.MaxSlaves) As Decimal
    Public Mach3FeedHoldDone(0 To myServer.MaxSlaves) As Boolean
    Public Mach3FeedHold(0 To myServer.MaxSlaves) As Boolean

#End Region

#Region "frmCP"
    Public IsfrmCPLoaded As Boolean = False
    Public IsfrmCPShown As Boolean = False
    Public IsfrmCPShortCut As Boolean = False

    Public CPKonfKanal As Byte = 1
    ''' <summary>
    ''' CPAlpha starts at 1, as IOAlpha does. Every other Decimal field in this module starts at 0.
    ''' </summary>
    Public CPAlpha As Decimal = 1

    ''' <summary>
    ''' blnAbsolute and blnDiameterMode have Temp twins. blnAbsAll, blnZeroAll and
    ''' blnCountDirectionChanged do not.
    ''' </summary>
    Public blnAbsolute(6) As Boolean
    Public blnAbsoluteTemp(6) As Boolean
    Public blnAbsAll(6) As Boolean
    Public blnZeroAll(6) As Boolean
    Public blnDiameterMode(6) As Boolean
    Public blnDiameterModeTemp(6) As Boolean
    Public blnCountDirectionChanged(6) As Boolean
    Public mmUnitsTemp(6) As Boolean

    ''' <summary>
    ''' CPMultiplikatorTemp and CPOffsetTemp are Decimals that start at 0, so the multiplier starts
    ''' at 0 rather than 1.
    ''' </summary>
    Public CPMultiplikatorTemp(6) As Decimal
    Public CPOffsetTemp(6) As Decimal

    Public AbsoluteOffset(6) As Decimal
    Public AbsoluteOffsetTemp(6) As Decimal
    Public RelativeOffset(6) As Decimal
    Public RelativeOffsetTemp(6) As Decimal

    Public ValueToBeSet(6) As Decimal
    Public ValueToBeSetTemp(6) As Decimal

    Public KeyCodeA As Integer
    Public KeyCodeATemp As Integer
    Public KeyCodeB As Integer
    Public KeyCodeBTemp As Integer

#End Region

#Region "frmOffsets"
    Public IsfrmOffsetsLoaded As Boolean = False

    ''' <summary>
    ''' 256 names, 0 through 255, matching the second bound of Fixtures. Change both together.
    ''' </summary>
    Public FixtureNames(255) As String
    ''' <summary>
    ''' Seven rows by 256 columns, 1,792 Decimals, all starting at 0.
    ''' </summary>
    Public Fixtures(6, 255) As Decimal
    Public RememberColor As Color
    Public SelectedRow As Integer
    Public OldActualRow As Integer
    Public ActualFixture As Integer
    Public SumChannels(6) As Decimal

#End Region

#Region "frmToolOffset"

    Public IsfrmToolOffsetLoaded As Boolean

    Public ToolMode As Boolean
    ''' <summary>
    ''' 256 names, matching the second bound of Tool below.
    ''' </summary>
    Public ToolNames(255) As String
    ''' <summary>
    ''' Tool has the same 7 by 256 shape as Fixtures, 1,792 Decimals, but it is a separate array, so
    ''' writing one never changes the other.
    ''' </summary>
    Public Tool(6, 255) As Decimal
    Public RememberToolColor As Color
    Public SelectedToolRow As Integer
    Public OldActualToolRow As Integer
    Public ActualTool As Integer

    ''' <summary>
    ''' The three ChannelAssignmentTool values are Integers starting at 0, so X, Y and Z all refer
    ''' to slot 0 until assigned. The Remember values below also start at 0.
    ''' </summary>
    Public ChannelAssignmentToolX As Integer
    Public ChannelAssignmentToolY As Integer
    Public ChannelAssignmentToolZ As Integer

    Public RememberAssignmentToolX As Integer
    Public RememberAssignmentToolY As Integer
    Public RememberAssignmentToolZ As Integer

#End Region

#Region "frmPointCollection"

    Public IsfrmPointCollectionLoaded As Boolean
    Public frmPointCollectionText As String
    Public frmPointCollectionImportText As String

    Public UnitCoordinates As Byte 'mm = 0, inch = 1

    ''' <summary>
    ''' DIMNames and PointNames have 256 entries each, 0 through 255. LHNames, BHCNames, MPFNames
    ''' and CCFNames below have the same size.
    ''' </summary>
    Public DIMNames(255) As String
    Public PointNames(255) As String
    ''' <summary>
    ''' The first index runs 0 through 3, giving four values per point, and the second runs over 256
    ''' points, matching PointNames.
    ''' </summary>
    Public Point(3, 255) As Decimal
    Public RememberPointColor As Color
    Public SelectedPointRow As Integer
    Public OldActualPointRow As Integer
    Public ActualPoint As Integer

    ''' <summary>
    ''' ChannelAssignmentPointX, Y and Z all start at 0, like the tool assignments, not at 0, 1 and
    ''' 2 like the Video and Pantograph assignments.
    ''' </summary>
    Public ChannelAssignmentPointX As Integer
    Public ChannelAssignmentPointY As Integer
    Public ChannelAssignmentPointZ As Integer

    Public RememberAssignmentPointX As Integer
    Public RememberAssignmentPointY As Integer
    Public RememberAssignmentPointZ As Integer

    Public EnableScale As Boolean '1
    Public ExcellonScale As Decimal '1
    Public HolesMode As Boolean
    ''' <summary>
    ''' AktualPointOffset holds a Double per channel slot, while Point above holds Decimals.
    ''' Converting Decimal to Double can round.
    ''' </summary>
    Public AktualPointOffset(6) As Double 'nur PC

    Public DataType As Byte 'Realvalues = 0,  mm = 1, inch = 2,  Excellon = 3

    ''' <summary>
    ''' PointCollectionFileWriter and PointCollectionFileReader are Nothing until opened. A
    ''' StreamWriter opened on a path holds the file open until Close or Dispose.
    ''' </summary>
    Public PointCollectionFileWriter As System.IO.StreamWriter
    Public PointCollectionFileReader As System.IO.TextReader
    Public PointCollectionSeperator As String
#End Region

#Region "frmLineHole"
    Public IsfrmLineHoleLoaded As Boolean
    Public LHNames(255) As String

    Public LHx As Double
    Public LHy As Double
    Public LHd1 As Double
    ''' <summary>
    ''' LHn1 and LHn2 are Integers, while the other values here are Doubles. In arithmetic an
    ''' Integer widens to Double with no loss.
    ''' </summary>
    Public LHn1 As Integer
    Public LHa1 As Double
    Public LHd2 As Double
    Public LHn2 As Integer
    Public LHa2 As Double
#End Region

#Region "frmBoltHoleCircle"
    Public IsfrmBoltHoleCircleLoaded As Boolean
    Public BHCNames(255) As String

    Public BHCx As Double
    Public BHCy As Double
    Public BHCr As Double
    ''' <summary>
    ''' BHCn is an Integer and the other BHC values are Doubles. Because / returns a Double, 10 /
    ''' BHCn gives 2.5 for BHCn = 4 and Infinity for BHCn = 0.
    ''' </summary>
    Public BHCn As Integer
    Public BHCa1 As Double
    Public BHCa2 As Double
    Public BHCa3 As Double
#End Region

#Region "frmConeCalculator"
    Public IsfrmConeCalculatorLoaded As Boolean

    Public ChannelAssignmentCCX As Integer
    Public ChannelAssignmentCCY As Integer

    ''' <summary>
    ''' Twelve Doubles, all starting at 0.0. Visual Basic names ignore case, so a new field such as
    ''' CCgd would clash with CCGD.
    ''' </summary>
    Public CCL As Double
    Public CCGD As Double
    Public CCKd As Double
    Public CCGR As Double
    Public CCKr As Double
    Public CCa As Double
    Public CCah As Double
    Public CCP1X As Double
    Public CCP1Y As Double
    Public CCP2X As Double
    Public CCP2Y As Double
    Public CCAngle As Double

#End Region

#Region "frmMidPointFinder"
    Public IsfrmMidPointFinderLoaded As Boolean
    Public MPFNames(255) As String

    Public ChannelAssignmentMPFX As Integer
    Public ChannelAssignmentMPFY As Integer

    ''' <summary>
    ''' Eleven Doubles, MPFx1 through MPFym, all starting at 0.0. Because names ignore case, MPFx0
    ''' and MPFX0 would be the same field.
    ''' </summary>
    Public MPFx1 As Double
    Public MPFx2 As Double
    Public MPFy1 As Double
    Public MPFy2 As Double
    Public MPFd As Double
    Public MPFl As Double
    Public MPFb As Double
    Public MPFx0 As Double
    Public MPFy0 As Double
    Public MPFxm As Double
    Public MPFym As Double

#End Region

#Region "frmCircleCenterFinder"
    Public IsfrmCircleCenterFinderLoaded As Boolean
    Public CCFNames(255) As String

    Public ChannelAssignmentCCFX As Integer
    Public ChannelAssignmentCCFY As Integer

    Public CCFP1x As Double
    Public CCFP2x As Double
    Public CCFP3x As Double
    Public CCFP1y As Double
    Public CCFP2y As Double
    Public CCFP3y As Double
    Public CCFd As Double
    Public CCFGD As Double
    Public CCFR As Double
    Public CCFxm As Double
    Public CCFym As Double

#End Region

#Region "frmAngleMeasurement"
    Public IsfrmAngleMeasurementLoaded As Boolean

    Public MSAAutoPushCounter As Byte
    Public MSAAutoPushRequest As Byte
    Public MSATastereingabe(6) As Boolean

    Public ChannelAssignmentMSAX As Integer
    Public ChannelAssignmentMSAY As Integer
    Public ChannelAssignmentMSAZ As Integer

    Public MSA3D As Boolean
    Public MSA3POINTS As Boolean

    ''' <summary>
    ''' Twelve Doubles, an x, y and z for each of MSAP1 through MSAP4, all starting at 0.0.
    ''' </summary>
    Public MSAP1x As Double
    Public MSAP2x As Double
    Public MSAP3x As Double
    Public MSAP4x As Double
    Public MSAP1y As Double
    Public MSAP2y As Double
    Public MSAP3y As Double
    Public MSAP4y As Double
    Public MSAP1z As Double
    Public MSAP2z As Double
    Public MSAP3z As Double
    Public MSAP4z As Double

    Public MSAANGLE As Double

#End Region

#Region "frmLengthMeasurement"
    Public IsfrmLengthMeasurementLoaded As Boolean

    Public MSLAutoPushCounter As Byte
    Public MSLAutoPushRequest As Byte
    Public MSLTastereingabe(6) As Boolean

    Public ChannelAssignmentMSLX As Integer
    Public ChannelAssignmentMSLY As Integer
    Public ChannelAssignmentMSLZ As Integer

    Public MSL3D As Boolean
    Public MSLP1x As Double
    Public MSLP2x As Double
    Public MSLP1y As Double
    Public MSLP2y As Double
    Public MSLP1z As Double
    Public MSLP2z As Double
    Public MSLLength As Double

#End Region

#Region "frmOberschlitten"
    Public IsfrmOberschlittenLoaded As Boolean

    Public ChannelAssignmentOSA As Integer
    Public OSAa As Double
    Public OSAvzz As Boolean
    Public OSAvzx As Boolean
    Public OSA2Xx As Boolean

    Public OSAChannelToAddToX As Integer
    Public OSAChannelToAddToZ As Integer
    Public OSAAddToX As Boolean
    Public OSAAddToZ As Boolean

    Public OSAMultiplikatorX As Double
    Public OSAOffsetX As Double
    Public OSAMultiplikatorZ As Double
    Public OSAOffsetZ As Double

    Public OSAToBeSetX As Double
    Public OSAToBeSetZ As Double
    ''' <summary>
    ''' OSAValueXTemp and OSAValueZTemp are Strings, while OSAToBeSetX and OSAToBeSetZ are Doubles.
    ''' Turning the text into a number needs a parse, and the parse throws or fails on text that is
    ''' not a number.
    ''' </summary>
    Public OSAValueXTemp As String
    Public OSAValueZTemp As String

#End Region

#Region "frmAutoCapture"

    Public CPTModus As Int32

    Public CPTSeperator As String
    Public CPTFileOutputPath As String
    Public CPTFileSize As Double

    ''' <summary>
    ''' A single writer, separate from the seven IntoFileWriter slots. It is Nothing until opened.
    ''' </summary>
    Public CPTIntoFileWriter As System.IO.StreamWriter
    ''' <summary>
    ''' A FileInfo reads attributes such as Length on first access and keeps them. Call Refresh to
    ''' see the current size of a file that is still being written.
    ''' </summary>
    Public CPTInfoReader As System.IO.FileInfo

    Public CPTCapturePerSec As Double
    Public CPTPreviousChannelValue(6) As Double
    Public CPTPreviousDrehzahlValue(6) As String
    Public CPTPreviousComPortValue As Double
    ''' <summary>
    ''' CPTUseAsTrigger and CPTWriteColumn have thirteen slots, 0 through 12, not seven, so a loop
    ''' bound of 6 covers only part of them.
    ''' </summary>
    Public CPTUseAsTrigger(12) As Boolean
    Public CPTValueChanged As Boolean
    Public CPTWriteColumn(12) As Boolean

    ''' <summary>
    ''' CPTNBytes, CPTColumn and CPTLines are Doubles, not Integers. They hold whole numbers exactly
    ''' only up to 2^53, which is 9,007,199,254,740,992.
    ''' </summary>
    Public CPTNBytes As Double
    Public CPTColumn As Double
    Public CPTLines As Double
    Public CPTSwitchEvent As Boolean
    Public CPTSwitchEventEnabled(6) As Boolean

    Public IsCaptureStarted As Boolean
    Public CaptureOn As Boolean

#End Region

#Region "frmEmulator"
    Public IsfrmEmulatorLoaded As Boolean = False
    Public EmulatorDisabled As Boolean
    Public VILaunched As Boolean
    Public EmulatorMode As Boolean

    ''' <summary>
    ''' VirtualCaliper holds Decimals and VirtualTachometer holds Int32 values, one per channel
    ''' slot. VCConnected is a separate Boolean per slot.
    ''' </summary>
    Public VirtualCaliper(6) As Decimal
    Public VirtualTachometer(6) As Int32
    Public VCConnected(6) As Boolean

#End Region

#Region "frmInitialisieren"
    Public IsLoadedfrmInitialisieren As Boolean
#End Region

#Region "frmIO"
    Public IsfrmIOLoaded As Boolean

    Public IOAlpha As Decimal = 1

    ''' <summary>
    ''' Four Boolean arrays of seven slots, all False at start, unlike the six-slot IOcef arrays
    ''' below.
    ''' </summary>
    Public IOSwitchSpring(6) As Boolean
    Public IOInvertOutput(6) As Boolean
    Public IOSwitchState(6) As Boolean
    Public IOOutputRefresh(6) As Boolean

    Public strIOInputDescription(6) As String
    Public strIOOutputDescription(6) As String

    ''' <summary>
    ''' These six arrays have six slots, 0 through 5, one fewer than the per-channel arrays
    ''' elsewhere. Index 6 throws IndexOutOfRangeException here.
    ''' </summary>
    Public IOcefP1(5) As Boolean
    Public IOcefP2(5) As Boolean
    Public IOcefP3(5) As Boolean
    Public IOcefP4(5) As Boolean
    Public IOcefP5(5) As Boolean
    Public IOcefP6(5) As Boolean

#End Region

#Region "frmIOOutputControl"
    Public IsfrmIOOutputControlLoaded As Boolean
    ''' <summary>
    ''' IOOutputManual is Boolean. IOOutputER, EZ, LZ, LR and IOOutputPort are Integers, and
    ''' IOOutputRange, IOOutputZTolerance and IOOutputValue are Doubles. All have seven slots and
    ''' start at 0 or False.
    ''' </summary>
    Public IOOutputManual(6) As Boolean
    Public IOOutputER(6) As Integer
    Public IOOutputEZ(6) As Integer
    Public IOOutputLZ(6) As Integer
    Public IOOutputLR(6) As Integer
    Public IOOutputRange(6) As Double
    Public IOOutputZTolerance(6) As Double
    Public IOOutputValue(6) As Double
    Public IOOutputPort(6) As Integer
#End Region

#Region "frmAbout"
    Public IsfrmAboutLoaded As Boolean
#End Region

#Region "frmExcellon"
    Public strExcellonFilePath As String = String.Empty
    Public ExcellonNameOhnePath As String = String.Empty
    Public NumberOfHoles As Integer

    ''' <summary>
    ''' Nothing until sized. NumberOfHoles is held separately from the array length.
    ''' </summary>
    Public Holes() As Excellon.Hole

    Public ExcellonProcessingTime As Decimal

#End Region

#Region "frmQuadraturAdapter"
    Public IsfrmQuadraturAdapterLoaded As Boolean

    Public QAKonfKanal As Byte = 1
    Public QAResolution(6) As Int32
    Public QAResolutionTemp(6) As Int32

    Public QAFormat(6) As String
    ''' <summary>
    ''' Held as a String, so a count must be parsed before any arithmetic. Each slot is Nothing
    ''' until assigned, and the Igaging, BIN6 and Mitutoyo error counters are Strings as well.
    ''' </summary>
    Public QAErrorCounter(6) As String
    Public QAZ_IN(6) As Boolean
    Public QANEGZ_IN(6) As Boolean
    Public QAZ_IN_Old(6) As Boolean
    Public QANEGZ_IN_Old(6) As Boolean
    ''' <summary>
    ''' The gesteuertesNullen arrays come in three forms, for both Z and NEGZ: the live setting, a
    ''' Temp twin and a Done array.
    ''' </summary>
    Public QAZgesteuertesNullen(6) As Boolean
    Public QANEGZgesteuertesNullen(6) As Boolean
    Public QAZgesteuertesNullenTemp(6) As Boolean
    Public QANEGZgesteuertesNullenTemp(6) As Boolean
    Public QAZgesteuertesNullenDone(6) As Boolean
    Public QANEGZgesteuertesNullenDone(6) As Boolean
    Public QAUserResolution(6) As Double
    Public QAUserResolutionTemp(6) As Double

#End Region

#Region "frmigagingAdapter"
    Public IsfrmIgagingAdapterLoaded As Boolean

    Public IgagingKonfKanal As Byte = 1

    ''' <summary>
    ''' This region repeats the QA layout with Z1 and Z2 in place of Z and NEGZ, and it has no
    ''' resolution arrays.
    ''' </summary>
    Public IgagingFormat(6) As String
    Public IgagingErrorCounter(6) As String
    Public IgagingZ1_IN(6) As Boolean
    Public IgagingZ2_IN(6) As Boolean
    Public IgagingZ1_IN_Old(6) As Boolean
    Public IgagingZ2_IN_Old(6) As Boolean
    Public IgagingZ1gesteuertesNullen(6) As Boolean
    Public IgagingZ2gesteuertesNullen(6) As Boolean
    Public IgagingZ1gesteuertesNullenTemp(6) As Boolean
    Public IgagingZ2gesteuertesNullenTemp(6) As Boolean
    Public IgagingZ1gesteuertesNullenDone(6) As Boolean
    Public IgagingZ2gesteuertesNullenDone(6) As Boolean

#End Region

#Region "frmBIN6Adapter"
    Public IsfrmBIN6AdapterLoaded As Boolean

    Public BIN6KonfKanal As Byte = 1

    Public BIN6ErrorCounter(6) As String
    Public BIN6Z_IN(6) As Boolean
    Public BIN6Z_IN_Old(6) As Boolean
    Public BIN6ZgesteuertesNullen(6) As Boolean
    Public BIN6ZgesteuertesNullenTemp(6) As Boolean
    Public BIN6ZgesteuertesNullenDone(6) As Boolean

#End Region

#Region "frmMitutoyoAdapter"
    Public IsfrmMitutoyoAdapterLoaded As Boolean

    Public MitutoyoKonfKanal As Byte = 1

    Public MITFormat(6) As String
    Public MitutoyoErrorCounter(6) As String
    ''' <summary>
    ''' The same ten Boolean arrays for Z1 and Z2 as the Igaging region, with MITFormat above using
    ''' a shorter prefix.
    ''' </summary>
    Public MitutoyoZ1_IN(6) As Boolean
    Public MitutoyoZ2_IN(6) As Boolean
    Public MitutoyoZ1_IN_Old(6) As Boolean
    Public MitutoyoZ2_IN_Old(6) As Boolean
    Public MitutoyoZ1gesteuertesNullen(6) As Boolean
    Public MitutoyoZ2gesteuertesNullen(6) As Boolean
    Public MitutoyoZ1gesteuertesNullenTemp(6) As Boolean
    Public MitutoyoZ2gesteuertesNullenTemp(6) As Boolean
    Public MitutoyoZ1gesteuertesNullenDone(6) As Boolean
    Public MitutoyoZ2gesteuertesNullenDone(6) As Boolean

#End Region

#Region "frmRotary"
    Public IsfrmRotaryLoaded As Boolean

    Public RotaryKonfKanal As Byte = 1

    Public RotaryEnabled(6) As Boolean
    Public RotaryEnabledTemp(6) As Boolean
    Public RotaryDMSEnabled(6) As Boolean
    Public RotaryDMSEnabledTemp(6) As Boolean
    Public RotaryResetEnabled(6) As Boolean
    Public RotaryResetEnabledTemp(6) As Boolean
    ''' <summary>
    ''' RotaryResolution is Int32, while RotaryUserResolution and RotaryFaktor are Doubles.
    ''' RotaryFaktor starts at 0.0, not 1.0, in every slot.
    ''' </summary>
    Public RotaryResolution(6) As Int32
    Public RotaryResolutionTemp(6) As Int32
    Public RotaryUserResolution(6) As Double
    Public RotaryUserResolutionTemp(6) As Double
    Public RotaryFaktor(6) As Double
    Public RotaryFaktorTemp(6) As Double

    Public RotaryResolutionValue(6) As Double

#End Region

#Region "frmAnalog"
    Public IsfrmAnalogAdapterLoaded As Boolean

    Public AnalogKonfKanal As Byte = 1

    Public AnalogAdapter(6) As Boolean
    Public AnalogMode(6) As String
    Public AnalogData(6) As Double

    ''' <summary>
    ''' Eleven source entries, 0 through 10, while AnalogFormat has one per channel slot.
    ''' </summary>
    Public AnalogFormatSource(10) As String
    Public AnalogFormat(6) As String
    ''' <summary>
    ''' AnalogVREF, AnalogVDD, AnalogAmplification and AnalogFormatindex each have a Temp twin
    ''' below. The Doubles start at 0.0, so a ratio with AnalogVDD or AnalogVREF as divisor is
    ''' Infinity or NaN until they are set.
    ''' </summary>
    Public AnalogVREF(6) As Double
    Public AnalogVDD(6) As Double
    Public AnalogAmplification(6) As Double
    ''' <summary>
    ''' AnalogFormatindex is a Byte. If it is used as an index into AnalogFormatSource, only 0
    ''' through 10 are in range, and any other value throws IndexOutOfRangeException.
    ''' </summary>
    Public AnalogFormatindex(6) As Byte

    Public AnalogVREFTemp(6) As Double
    Public AnalogVDDTemp(6) As Double
    Public AnalogAmplificationTemp(6) As Double
    Public AnalogFormatindexTemp(6) As Byte

#End Region

#Region "frmNetwork"
    Public IsfrmNetworkLoaded As Boolean
#End Region

#Region "frmKeyboard"
    Public IsfrmKeyboardLoaded As Boolean
    Public Magnetized As Boolean

    Public frmKeyboardLeft As Integer
    Public frmKeyboardTop As Integer

    ''' <summary>
    ''' WriteToWindowHwnd is an IntPtr and WriteToHwnd is an Integer. They are separate fields, and
    ''' neither follows the other.
    ''' </summary>
    Public WriteToWindowHwnd As IntPtr
    Public WriteToHwnd As Integer
    Public EnableMouse As Boolean
    Public frmKeyboardWasClosed As Boolean

#End Region

#Region "Sprache"
    ''' <summary>
    ''' Declared As String but initialized with the number 1, so it holds the text "1". Compare it
    ''' as a string, not as a number.
    ''' </summary>
    Public Sprachindex As String = 1

    ''' <summary>
    ''' Language tables: each bound is the highest index, so strfrmMach3(50) holds 51 entries. The
    ''' connect-failure handler below reads strfrmMach3(3) and (4).
    ''' </summary>
    Public strSystem(100) As String
    ''' <summary>
    ''' Each language table is sized on its own. Reading past its bound, for example strfrmAbout(6),
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Public strExcel(150) As String
    Public strMDIMain(200) As String
    Public strfrmComPort(55) As String
    Public strfrmExcel(100) As String
    Public strfrmAbout(5) As String
    Public strfrmAnzK1(25) As String
    Public strfrmAnzK2(25) As String
    Public strfrmAnzK3(25) As String
    Public strfrmAnzK4(25) As String
    Public strfrmAnzK5(25) As String
    Public strfrmAnzK6(25) As String
    Public strfrmDreS1(10) As String
    Public strfrmDreS2(10) As String
    Public strfrmVirtualDisplay(10) As String
    Public strfrmInitialisieren(5) As String
    Public strfrmSystemstatus(40) As String
    Public strfrmProzessor(100) As String
    Public strfrmKeyKonfig(50) As String
    Public strfrmToolTipText(10) As String
    Public strfrmFileKonfig(50) As String
    Public strfrmAnzKonfig(70) As String
    Public strfrmDreKonfig(60) As String
    Public strfrmMach3(50) As String
    Public strfrmCP(55) As String
    Public strfrmOffsets(20) As String
    Public strfrmToolOffset(25) As String
    Public strfrmPointCollection(45) As String
    Public strfrmLineHole(25) As String
    Public strfrmBoltHoleCircle(25) As String
    Public strfrmConeCalculator(30) As String
    Public strfrmMidPointFinder(40) As String
    Public strfrmCircleCenterFinder(45) As String
    Public strfrmAngleMeasurement(45) As String
    Public strfrmLengthMeasurement(45) As String
    Public strfrmPantograph(30) As String
    Public strfrmOberschlitten(35) As String
    Public strfrmAutoCapture(70) As String
    Public strfrmCamera(80) As String
    Public strfrmIO(55) As String
    Public strfrmIOOutputControl(15) As String
    Public strfrmEmulator(5) As String
    Public strQuadraturAdapter(40) As String
    Public strfrmRotary(50) As String
    Public strfrmAnalog(50) As String
    Public strfrmNetwork(15) As String
    Public strBIN6Adapter(30) As String
    Public str21BITAdapter(30) As String
    Public strMitutoyoAdapter(30) As String
    Public strfrmShortCut(30) As String
    Public strExcellon(5) As String
    Public strBluetooth(25) As String
    ''' <summary>
    ''' The largest table here, with 551 entries, 0 through 550.
    ''' </summary>
    Public strfrmWifi(550) As String
    Public strfrmWifiTCPClient(50) As String
    Public strSpeechRecognition(100) As String
    Public strfrmSpeechRecognition(100) As String
    Public strfrmSRShowCommands(10) As String

#End Region

#Region "frmCamera"
    Public IsfrmCameraLoaded As Boolean

    Public VideoBlackAndWhite As Boolean = False
    Public VideoRotate180 As Boolean = False
    Public VideoFlip As Boolean = False
    Public VideoScaleX As Int32
    Public VideoScaleY As Int32

    Public VideoFollowCursor As Boolean = False
    ''' <summary>
    ''' VideoCHSIZE starts at 50, VideoCHTHICKNESS at 1 and VideoCHISCIRCLE at 2. VideoCHISCIRCLE is
    ''' an Int32, not a Boolean.
    ''' </summary>
    Public VideoCHSIZE As Int32 = 50
    Public VideoCHTHICKNESS As Int32 = 1
    Public VideoCHISCIRCLE As Int32 = 2
    Public VideoCHIS120 As Boolean
    Public VideoCHFullScreen As Boolean = True
    Public VideoCHAngle As Double
    ''' <summary>
    ''' Opaque red: alpha 255, red 255, green 0, blue 0.
    ''' </summary>
    Public VideoCHCOLOR As Color = Color.FromArgb(255, 255, 0, 0)
    Public VideoCHFOCUS As Int32 = 50
    Public VideoCHSTEPS As Int32 = 10

    ''' <summary>
    ''' 0.01 has no exact Double form, so VideoScale holds the nearest binary value. Adding it 100
    ''' times gives slightly more than 1.0.
    ''' </summary>
    Public VideoScale As Double = 0.01
    Public VideoCameraOffsetX As Double
    Public VideoCameraOffsetY As Double

    ''' <summary>
    ''' The default X, Y and Z assignments are slots 0, 1 and 2. These start at slot 0, while the
    ''' KonfKanal selectors start at 1. The pantograph defaults follow the same pattern.
    ''' </summary>
    Public VideoChannelAssignmentX As Int32 = 0
    Public VideoChannelAssignmentY As Int32 = 1
    Public VideoChannelAssignmentZ As Int32 = 2

#End Region

#Region "frmPantograph"

    Public IsfrmPantographLoaded As Boolean

    ''' <summary>
    ''' PantographToolSize and PantographThickness are Int32 values starting at 0, while the
    ''' VideoCHSIZE and VideoCHTHICKNESS values start at 50 and 1.
    ''' </summary>
    Public PantographToolSize As Int32
    Public PantographSolidTool As Boolean
    Public PantographThickness As Int32
    ''' <summary>
    ''' PantographDrawColor starts as Color.Empty, with alpha 0, unlike VideoCHCOLOR, which starts
    ''' as opaque red.
    ''' </summary>
    Public PantographDrawColor As Color
    Public PantographChannelAssignmentX As Int32 = 0
    Public PantographChannelAssignmentY As Int32 = 1
    Public PantographChannelAssignmentZ As Int32 = 2
    Public PantographShowDRO As Boolean
    Public PantographDrawOption As Int32
    Public PantographDrawZLevel As Double
    Public PantographShowOffset As Boolean
    Public PantographOffsetX As Double
    Public PantographOffsetY As Double
    ''' <summary>
    ''' PantographFilter, PantographXScale and PantographYScale start at 0.0, so any product with a
    ''' scale left unassigned is 0.
    ''' </summary>
    Public PantographFilter As Double
    Public PantographXScale As Double
    Public PantographYScale As Double
    Public RedrawTimer As Long

#End Region

#Region "frmShortCut"
    Public IsfrmShortCutLoaded As Boolean
    Public frmShortCutstrPrompt As String
    Public frmShortCutstring As String
    Public MySCControl As Control
    ''' <summary>
    ''' UserShortCutTemp is a ShortCut structure, so the field itself is never Nothing, but its
    ''' SCKeys array stays Nothing until ReDim.
    ''' </summary>
    Public UserShortCutTemp As ShortCut

#End Region

#Region "frmBluetoothSettings"

    Public BTGetModeRequestFlag As Boolean = False
    Public BTSetModeRequestFlag As Boolean = False
    Public BTModeFlagCommand As Byte = 0
    Public BTModeFlag As Byte = 0

    Public BluetoothATCommandRequest As Boolean
    Public BluetoothATCommandReceiveRequest As Boolean
    Public BluetoothCommand As Byte
    Public BluetoothCommand1 As Byte
    Public BluetoothCommand2 As Byte
    Public BluetoothCommand3 As Byte
    ''' <summary>
    ''' Nothing until sized. The receive and debug buffers below are fixed at 65 bytes, 0 through
    ''' 64.
    ''' </summary>
    Public BluetoothATCommand() As Byte
    Public BluetoothATCommandReceive(64) As Byte
    Public IsfrmBluetoothSettingsLoaded As Boolean
    ''' <summary>
    ''' Visual Basic names ignore case, and BluetoothATcommands differs from BluetoothATCommand only
    ''' by its trailing s. It is a String array and is Nothing until sized.
    ''' </summary>
    Public BluetoothATcommands() As String
    ''' <summary>
    ''' BluetoothCommandCounter and BluetoothCommandCounterNew are Bytes, so each holds at most 255.
    ''' </summary>
    Public BluetoothCommandCounter As Byte
    Public BluetoothCommandCounterNew As Byte
    Public BluetoothATCommandDEBUG(64) As Byte
    Public BTReceiveString As String

#End Region

#Region "frmWifi"

    Public blnShowWifiOptions As Boolean = True
    Public InitialisierenSysWifiBusy As Boolean

    ''' <summary>
    ''' Created when the module initializes. The handlers at the end of this module pass its events
    ''' to Wifi.
    ''' </summary>
    Public WithEvents myClient As New Tcp_Client
    Public WifiOpenRequest As Boolean
    Public WifiDisconnectedWatchdog As Long
    Public WifiTimeout As Long

    Public FWSupportsWifi As Boolean = False
    Public WifiMenuShown As Boolean = False
    Public EnableWifiRequest As Boolean = False
    Public DisableWifiRequest As Boolean = False
    Public WifiStatusRequest As Boolean
    Public WifiTCPClientConnected As Boolean
    ''' <summary>
    ''' USB.SendReceivePacket reads this flag first. While it is True, every exchange goes to
    ''' WifiSendReceivePacket, and that function skips its own pipe check and USB error counting.
    ''' </summary>
    Public WifiConnected As Boolean
    Public WifiTryReconnect As Boolean = False
    Public WifiReconnectTimer As Long
    Public WifiClientIP As String
    ''' <summary>
    ''' WifiClientPort is an Integer, wide enough for every TCP port from 0 through 65535. The
    ''' UShort port passed by the myClient events widens to it with no loss.
    ''' </summary>
    Public WifiClientPort As Integer
    Public WifiClientAutoConnect As Boolean
    Public WifiClientReAutoConnect As Boolean

    Public WifiArmRequest As Boolean = False
    Public WifiDisArmRequest As Boolean = False
    Public WifiDebugRequest As Boolean = False
    Public WifiDebugValue As Byte

    Public WifiEnabled As Boolean = False
    Public WifiModuleReady As Boolean = False
    Public WifiModuleConnectedToAP As Boolean = False
    Public WifiModuleTCPConnected As Boolean = False
    Public WifiModuleTCPConnectedAP As Boolean = False
    Public WifiReceiveRequestFlag As Boolean = False
    Public WifiSendRequestFlag As Boolean = False
    Public WifiSend115200RequestFlag As Boolean
    Public WifiWrite2BufferRequestFlag As Boolean
    Public SendReceiveIsBusy As Boolean = False

    Public WifiWrite2FlashRequest As Boolean = False
    Public WifiReadFlashRequest As Boolean = False
    Public WifiSendBufferRequest As Boolean = False
    Public WifiInitRequest As Boolean = False
    Public WIResultRequest As Boolean = False
    Public WifiResultUpdateRequest As Boolean = False
    Public WifiDisableUSBRequest As Boolean
    ''' <summary>
    ''' Four bytes, 0 through 3.
    ''' </summary>
    Public WifiInitResult(3) As Byte
    Public WifidatagridviewUpdateRequest As Boolean
    Public WifiByte(64) As Byte
    ''' <summary>
    ''' FlashIndex is a Byte holding 0 through 255, while SteeringBytesInFlash has only 64 slots, so
    ''' index values above 63 fall outside that array.
    ''' </summary>
    Public FlashIndex As Byte
    Public WifiArrayLength As Integer
    Public WifiBufferWriteStage As Integer
    Public WifiSamplePause As Byte

    Public WifiModuleFirmwareVersion As String
    Public WifiModuleConnectedToAPInfo(6) As String
    ''' <summary>
    ''' Kept apart from WifiMyClientsInfo, so its value and that array's bounds can differ.
    ''' </summary>
    Public WifiStationNumberOfClients As Integer
    ''' <summary>
    ''' Two-dimensional and Nothing until ReDim. Both bounds must be set before any element is read.
    ''' </summary>
    Public WifiMyClientsInfo(,) As String
    Public WifiModuleMode As Byte

    ''' <summary>
    ''' 64 bytes, 0 through 63. ATStringInFlash holds 20 strings, 0 through 19.
    ''' </summary>
    Public SteeringBytesInFlash(63) As Byte
    Public ATStringInFlash(19) As String

    Public WifiSetupErrorCode As Integer

    Public WifiVariablesSetbyXML As Boolean

    'Station Mode
    Public WifiAvailableAP() As String
    ''' <summary>
    ''' WifiDHCP and WifiDHCP_CUR are separate Booleans, and WifiIP, WifiGateway and WifiMask each
    ''' have a _CUR twin. The plain fields and the _CUR fields are not linked.
    ''' </summary>
    Public WifiDHCP As Boolean
    Public WifiIP As String
    Public WifiGateway As String
    Public WifiMask As String
    Public WifiDHCP_CUR As Boolean
    Public WifiIP_CUR As String
    Public WifiGateway_CUR As String
    Public WifiMask_CUR As String
    ''' <summary>
    ''' WifiPort is declared Integer and WifiPortAP Int32, which are the same type in Visual Basic.
    ''' </summary>
    Public WifiPort As Integer
    Public WifiModuleMAC As String
    Public WifiAPMAC As String
    Public WifiSSID As String
    Public WifiPswd As String
    Public WifiSTAAPChannel As String
    Public WifiSTAAPRSSI As String
    Public WifiInitTime As Byte
    Public WifiConnectedStations() As String

    'AP Mode
    Public WifiIPAP As String
    Public WifiGatewayAP As String
    Public WifiMaskAP As String
    Public WifiDHCPServer As Boolean
    Public WifiStartIP As String
    Public WifiEndIP As String
    Public WifiMACAP As String
    Public WifiSSIDAP As String
    Public WifiShowSSID As Boolean
    Public WifiPswdAP As String
    ''' <summary>
    ''' WifiChannelAP is a Byte, while WifiMaxConnAP below is held as a String and must be parsed
    ''' for arithmetic.
    ''' </summary>
    Public WifiChannelAP As Byte
    Public WifiEcnAP As String
    Public WifiMaxConnAP As String
    Public WifiPortAP As Int32

    Public WifiReinitDeviceStatus As Boolean = False

#End Region

#Region "SpeechRecognition"

    ''' <summary>
    ''' blnSR starts True, while SpeechRecognitionEnabled starts False. The two are separate fields.
    ''' </summary>
    Public blnSR As Boolean = True
    Public IsfrmSRCommandsLoaded As Boolean
    Public SpeechRecognitionCommandsAutoScroll As Boolean
    Public SpeechRecognitionEnabled As Boolean
    Public SpeechRecognitionTimeout As Double

#End Region

#Region "Hilfsfunktionen"

    ''' <summary>
    ''' Returns 1 for True and 0 for False. This differs from CInt(True), which is -1 in Visual
    ''' Basic, so the result can be added up as a count. For example, InvertCBool(True) = 1 and
    ''' InvertCBool(False) = 0. The argument is ByRef but is only read.
    ''' </summary>
    Public Function InvertCBool(ByRef Bedingung As Boolean) As Int16
        ' Starts at 0, the False result, and each Case below sets it again.
        Dim Ergebnis As Int16 = 0
        Select Case Bedingung
            Case False
                Ergebnis = 0
            Case True
                Ergebnis = 1
        End Select
        Return Ergebnis
    End Function

#End Region

#Region "myServer Events"

    ''' <summary>
    ''' These handlers are attached with Handles on the WithEvents fields. Assigning a new instance
    ''' to myServer or myClient moves the handlers to that instance, and setting the field to
    ''' Nothing detaches them.
    ''' </summary>
    Private Sub myServer_CannotConnect(ByVal MyEndpoint As String) Handles myServer.CannotConnect
        ' The text is strfrmMach3(3), then the endpoint, then strfrmMach3(4). MsgBox is modal and
        ' blocks the thread running this handler until it is dismissed. MyEndpoint.ToString throws
        ' if the endpoint is Nothing.
        MsgBox(strfrmMach3(3) & MyEndpoint.ToString & strfrmMach3(4), MsgBoxStyle.OkOnly)
    End Sub

    Private Sub myServer_ClientConnected(ByVal Handle As IntPtr, ByVal MyEndpoint As String) Handles myServer.ClientConnected
        ' A structure, so no New is needed. The list stores a copy, so changing NewClient after
        ' Add does not change the entry.
        Dim NewClient As ClientProperties
        NewClient.MyHandle = Handle
        NewClient.MyEndpoint = MyEndpoint
        ListOfConnectedClients.Add(NewClient)
        ' This only sets the flag; nothing here redraws the client list.
        UpdateClientList = True
        Mach3.SystemSound.PlaySystemSound("Windows XP Hardware Insert")
    End Sub

    Private Sub myServer_ClientDisconnected(ByVal Handle As IntPtr) Handles myServer.ClientDisconnected
        ' Keeps its default value, a zero handle and a Nothing endpoint, when no entry matches.
        Dim RemoveClient As ClientProperties
        For Each Client As ClientProperties In ListOfConnectedClients
            ' Keeps the last match. The removal happens after the loop because changing a List
            ' inside For Each throws InvalidOperationException.
            If Client.MyHandle = Handle Then RemoveClient = Client
        Next
        ' Removes the first entry equal by value to RemoveClient. If no handle matched, nothing is
        ' removed unless some entry equals the default value. If the handle appears twice, one
        ' entry remains.
        ListOfConnectedClients.Remove(RemoveClient)
        ' Set after the Remove call, so code that reads the flag afterwards already finds the
        ' shortened list.
        UpdateClientList = True
        Mach3.SystemSound.PlaySystemSound("Windows XP Hardware Remove")
        ' Runs on every disconnect, even when no list entry matched the handle.
        Mach3.ResetServerValues()
    End Sub

    Private Sub myServer_Received(ByVal Handle As IntPtr) Handles myServer.Received
    End Sub

    Private Sub myServer_Sent(ByVal Handle As IntPtr) Handles myServer.Sent
    End Sub

#End Region

#Region "myClient Events"

    Private Sub myClient_CannotConnect(ByVal IP As String, ByVal Port As UShort) Handles myClient.CannotConnect
        ' Each myClient event is passed unchanged to the matching Wifi routine, on the same thread
        ' that raised it.
        Wifi.myClientOnCannotConnect(IP, Port)
    End Sub

    Private Sub myClient_Connected(ByVal IP As String, ByVal Port As UShort) Handles myClient.Connected
        Wifi.myClientOnConnected(IP, Port)
    End Sub

    Private Sub myClient_Disconnected() Handles myClient.Disconnected
        Wifi.myClientOnDisconnected()
    End Sub

    Private Sub myClient_Exception(ByVal ex As Exception) Handles myClient.Exception
        Wifi.myClientOnException(ex)
    End Sub

    Private Sub myClient_Received(ByVal rcvBytes As Byte()) Handles myClient.Received
        ' The handler passes the received array reference on without copying it.
        Wifi.myClientOnReceived(rcvBytes)
    End Sub

    Private Sub myClient_Sent(ByVal n As Integer) Handles myClient.Sent
        Wifi.myClientOnSent(n)
    End Sub

#End Region

End Module
