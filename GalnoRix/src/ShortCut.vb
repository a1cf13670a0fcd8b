''' <summary>
''' Tracks which keys are held and, when the held set exactly matches a stored combination in
''' UserShortCuts, runs that entry's action on frmCP. ShortCutDetected updates the shared MyShortCut
''' flags, which are cleared after a pause of over 3 seconds. It compares those flags with each
''' entry's SCKeys through ArrayEquals and dispatches by entry index. Entries are tied to controls
''' by index: a control's Tag divided by 10 picks its entry, and the channel combo uses entries 41
''' to 46, chosen by CPKonfKanal. ProcessShortcut and GetShortCutString turn an entry back into text
''' such as "ControlKey + A" for frmShortCut. That text comes from the names InitializeKeys puts in
''' MyKeys, so InitializeKeys must run before any text is built.
''' </summary>
Module ShortCut

    ''' <summary>
    ''' Value of Now.Ticks at the last call to ShortCutDetected. It starts at 0, so the first call
    ''' always finds the gap too large and clears MyShortCut.
    ''' </summary>
    Public MyShortCutTime As Long
    ''' <summary>
    ''' Display name for each key code 0 to 255, filled by InitializeKeys. Codes it does not name
    ''' stay Nothing.
    ''' </summary>
    Public MyKeys(255) As String
    ''' <summary>
    ''' Current held state per key code, indexed directly by the Keys value. It has the same
    ''' 256-slot layout as each UserShortCuts entry's SCKeys, which is what lets ArrayEquals compare
    ''' the two.
    ''' </summary>
    Public MyShortCut(255) As Boolean

    ''' <summary>
    ''' Records one key's state as given by flag, then looks for the entry whose whole key set
    ''' equals the current set. The key value is used directly as an index, so it must lie in 0 to
    ''' 255.
    ''' </summary>
    Public Sub ShortCutDetected(ByVal key As Windows.Forms.Keys, ByVal flag As Boolean)

        ' -1 means no entry matched. An entry at index 0 is also never acted on, because the
        ' dispatch below requires intTmp > 0.
        Dim intTmp As Integer = -1
        Dim TmpTime As Long

        ' Ticks are 100 ns each, so 30000000 ticks is 3 seconds. Example: a key event arriving 3.5
        ' s after the previous one first clears every flag, so keys recorded before the pause no
        ' longer count toward a combination.
        TmpTime = Now.Ticks
        If TmpTime > MyShortCutTime + 30000000 Then
            ResetMyShortCuts()
        End If

        ' The time is taken after any reset, so the 3-second window is measured from the most
        ' recent key event, not from the first key of a combination.
        MyShortCutTime = Now.Ticks()
        MyShortCut(key) = flag
        ' With no key held every entry without keys would match, so nothing is looked up then.
        If Array.IndexOf(MyShortCut, True) < 0 Then Exit Sub

        ' The comparison is exact over all 256 flags. An extra held key prevents a match, and if
        ' several entries match, the highest index wins because later matches overwrite intTmp.
        For i As Integer = 0 To UserShortCuts.Length - 1
            If ArrayEquals(MyShortCut, UserShortCuts(i).SCKeys) Then
                intTmp = i
            End If
        Next

        'Select all case, where frmShorCutSet is not already open
        'And the assignment for this keyboard input is defined

        If Not IsfrmCPShortCut Then
            If EnableShortCuts Then
                If intTmp > 0 Then

                    ' Multiplying by 10 lines the entry index up with the Tag values of the frmCP
                    ' controls. GetShortCutString reverses this by dividing Tag by 10, so entry 12
                    ' and Case 120 both belong to the control whose Tag is 120. Indices with an
                    ' empty case, and any index not listed such as 40 or above 46, match but do
                    ' nothing.
                    Select Case intTmp * 10
                        Case 10
                            frmCP.cmdIncAbs_Click(MDIMain, Nothing)
                        Case 20
                        Case 30
                        Case 40
                            frmCP.cmdCount_Click(MDIMain, Nothing)
                        Case 50
                            frmCP.cmdInchmm_Click(MDIMain, Nothing)
                        Case 60
                            ' This entry flips the checkbox directly instead of calling a handler,
                            ' so whatever reacts to Checked changing does the work.
                            frmCP.chkDiameter.Checked = Not frmCP.chkDiameter.Checked
                        Case 70
                            frmCP.cmdPlus_Click(MDIMain, Nothing)
                        Case 80
                            frmCP.cmdMinus_Click(MDIMain, Nothing)
                        Case 90
                            frmCP.cmdSet_Click(MDIMain, Nothing)
                        Case 100
                        Case 110
                        Case 120
                            frmCP.cmdZCh1_Click(MDIMain, Nothing)
                        Case 130
                            frmCP.cmdZCh2_Click(MDIMain, Nothing)
                        Case 140
                            frmCP.cmdZCh3_Click(MDIMain, Nothing)
                        Case 150
                            frmCP.cmdZCh4_Click(MDIMain, Nothing)
                        Case 160
                            frmCP.cmdZCh5_Click(MDIMain, Nothing)
                        Case 170
                            frmCP.cmdZCh6_Click(MDIMain, Nothing)
                        Case 180
                            frmCP.cmdZeroAll_Click(MDIMain, Nothing)
                        Case 190
                        Case 200
                            ' The previous/next hole actions run only in HolesMode, while entry 21
                            ' toggles the holes view unconditionally.
                            If HolesMode Then
                                frmCP.cmdHolesPrev_Click(MDIMain, Nothing)
                            End If
                        Case 210
                            frmCP.cmdHoles_Click(MDIMain, Nothing)
                        Case 220
                            If HolesMode Then
                                frmCP.cmdHolesNext_Click(MDIMain, Nothing)
                            End If
                        Case 230
                            ' The fixture actions run only when the current channel is not in
                            ' absolute mode. blnAbsolute is read for the channel currently in
                            ' CPKonfKanal.
                            If Not blnAbsolute(CPKonfKanal) Then
                                frmCP.cmdFixturesPrev_Click(MDIMain, Nothing)
                            End If
                        Case 240
                            If Not blnAbsolute(CPKonfKanal) Then
                                frmCP.cmdOffsets_Click(MDIMain, Nothing)
                            End If
                        Case 250
                            If Not blnAbsolute(CPKonfKanal) Then
                                frmCP.cmdFixturesNext_Click(MDIMain, Nothing)
                            End If
                        Case 260
                            frmCP.cmdToolsPrev_Click(MDIMain, Nothing)
                        Case 270
                            frmCP.cmdToolOffsets_Click(MDIMain, Nothing)
                        Case 280
                            frmCP.cmdToolsNext_Click(MDIMain, Nothing)
                        Case 290
                            frmCP.cmdUL_Click(MDIMain, Nothing)
                        Case 300
                            frmCP.cmdUp_Click(MDIMain, Nothing)
                        Case 310
                            frmCP.cmdUR_Click(MDIMain, Nothing)
                        Case 320
                            frmCP.cmdZ_Click(MDIMain, Nothing)
                        Case 330
                            frmCP.cmdLeft_Click(MDIMain, Nothing)
                        Case 340
                            frmCP.cmdStop_Click(MDIMain, Nothing)
                        Case 350
                            frmCP.cmdRight_Click(MDIMain, Nothing)
                        Case 360
                            frmCP.cmdDL_Click(MDIMain, Nothing)
                        Case 370
                            frmCP.cmdDown_Click(MDIMain, Nothing)
                        Case 380
                            frmCP.cmdDR_Click(MDIMain, Nothing)
                        Case 390
                            frmCP.cmdNegZ_Click(MDIMain, Nothing)
                        Case 410
                            ' Entries 41 to 46 select channels 1 to 6. CPKonfKanal is set before
                            ' FormUpdate so the redraw uses the new channel. GetShortCutString
                            ' uses the same 40 + CPKonfKanal mapping for the channel combo's text.
                            CPKonfKanal = 1
                            frmCP.FormUpdate()
                        Case 420
                            CPKonfKanal = 2
                            frmCP.FormUpdate()
                        Case 430
                            CPKonfKanal = 3
                            frmCP.FormUpdate()
                        Case 440
                            CPKonfKanal = 4
                            frmCP.FormUpdate()
                        Case 450
                            CPKonfKanal = 5
                            frmCP.FormUpdate()
                        Case 460
                            CPKonfKanal = 6
                            frmCP.FormUpdate()

                    End Select

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when both arrays have the same length and every element is equal. Two
    ''' empty arrays therefore count as equal, and an SCKeys array with a length other than 256
    ''' never matches MyShortCut.
    ''' </summary>
    Public Function ArrayEquals(ByVal ArrayA() As Boolean, ByVal ArrayB() As Boolean) As Boolean
        ArrayEquals = True
        If ArrayA.Length <> ArrayB.Length Then
            ArrayEquals = False
            Exit Function
        End If
        For i As Integer = 0 To ArrayA.Length - 1
            If ArrayA(i) <> ArrayB(i) Then
                ArrayEquals = False
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Marks every key as not held, so ShortCutDetected starts a fresh combination.
    ''' </summary>
    Public Sub ResetMyShortCuts()

        For i = 0 To MyShortCut.Length - 1
            MyShortCut(i) = False
        Next i
    End Sub


    ''' <summary>
    ''' Prepares frmShortCut for assigning a combination to the given control and then shows it.
    ''' Controls not listed in IsShortCutControl are ignored. The control is kept in MySCControl,
    ''' and its current combination text goes into frmShortCutstring before the dialog opens.
    ''' </summary>
    Public Sub ProcessShortcut(ByVal MyControl As Windows.Forms.Control)
        If Not IsShortCutControl(MyControl) Then Exit Sub
        MySCControl = MyControl
        frmShortCutstring = GetShortCutString(MyControl)
        Select Case MyControl.Name
            Case "cmbChannel"

                ' The prompt is built from fixed text pieces plus a one-based channel number.
                ' Example: SelectedIndex 2 puts "3" between pieces 10 and 11.
                frmShortCutstrPrompt = strfrmShortCut(7) & strfrmShortCut(8) & strfrmShortCut(9) & strfrmShortCut(10) & (frmCP.cmbChannel.SelectedIndex + 1).ToString & strfrmShortCut(11) & strfrmShortCut(12)

            Case Else

                Dim our_text As String = ""

                ' Buttons with no caption or only an arrow caption are named by their control
                ' name, so the prompt always identifies which control is being assigned.
                If MyControl.Text = "" Or MyControl.Text = "<" Or MyControl.Text = ">" Then
                    our_text = MyControl.Name
                Else
                    our_text = MyControl.Text
                End If

                frmShortCutstrPrompt = strfrmShortCut(7) & strfrmShortCut(8) & strfrmShortCut(9) & strfrmShortCut(14) & our_text & strfrmShortCut(11) & strfrmShortCut(12)

        End Select

        frmShortCut.Show()

    End Sub
    ''' <summary>
    ''' Builds the text of the combination stored for a control, joining key names with " + ". A
    ''' Nothing control yields an empty string, and an entry with no keys yields strfrmShortCut(13).
    ''' The channel combo uses entry 40 + CPKonfKanal. Every other control uses Tag / 10, which
    ''' requires a numeric Tag, e.g. Tag 270 reads entry 27.
    ''' </summary>
    Public Function GetShortCutString(ByVal MyControl As Windows.Forms.Control, Optional ByVal Reverse As Boolean = False) As String
        GetShortCutString = ""
        Dim OurShortCutString As String = ""
        If MyControl Is Nothing Then Exit Function

        Select Case Reverse
            Case False
                ' Codes are walked from 254 down and each name is prepended, so the text ends up
                ' in ascending key-code order. Example: with ControlKey (17) and A (65) set, A is
                ' found first and gives "A", then "ControlKey + A". Code 255 is not examined.
                For i = 254 To 0 Step -1

                    Select Case MyControl.Name


                        Case "cmbChannel"

                            If UserShortCuts(40 + CPKonfKanal).SCKeys(i) Then
                                If OurShortCutString = "" Then
                                    OurShortCutString = MyKeys(i)
                                Else
                                    OurShortCutString = (MyKeys(i) & " + " & OurShortCutString)
                                End If
                            End If

                        Case Else

                            If UserShortCuts(MyControl.Tag / 10).SCKeys(i) Then
                                If OurShortCutString = "" Then
                                    OurShortCutString = MyKeys(i)
                                Else
                                    OurShortCutString = (MyKeys(i) & " + " & OurShortCutString)
                                End If
                            End If

                    End Select

                Next
            Case True
                ' Walking upward and appending also yields ascending order. For the example above,
                ' this branch also gives "ControlKey + A".
                For i = 0 To 254

                    Select Case MyControl.Name

                        Case "cmbChannel"

                            If UserShortCuts(40 + CPKonfKanal).SCKeys(i) Then
                                If OurShortCutString = "" Then
                                    OurShortCutString = MyKeys(i)
                                Else
                                    OurShortCutString = OurShortCutString & " + " & MyKeys(i)
                                End If
                            End If

                        Case Else


                            If UserShortCuts(MyControl.Tag / 10).SCKeys(i) Then
                                If OurShortCutString = "" Then
                                    OurShortCutString = MyKeys(i)
                                Else
                                    OurShortCutString = OurShortCutString & " + " & MyKeys(i)
                                End If
                            End If

                    End Select

                Next
        End Select
        If OurShortCutString = "" Then
            OurShortCutString = strfrmShortCut(13)
        End If

        Return OurShortCutString
    End Function

    ''' <summary>
    ''' Fills MyKeys with a readable name for each Keys member. Several members share one code, and
    ''' the later assignment wins. Examples: Enter and Return are both 13, so "Return" is stored,
    ''' and PageUp and Prior are both 33, so "Prior" is stored. Any exception is swallowed, which
    ''' also skips every assignment after the failing one.
    ''' </summary>
    Public Sub InitializeKeys()
        Try
            MyKeys(Windows.Forms.Keys.A) = "A"
            MyKeys(Windows.Forms.Keys.Add) = "Add"
            MyKeys(Windows.Forms.Keys.Apps) = "Apps"
            MyKeys(Windows.Forms.Keys.Attn) = "Attn"
            MyKeys(Windows.Forms.Keys.B) = "B"
            MyKeys(Windows.Forms.Keys.Back) = "Back"
            MyKeys(Windows.Forms.Keys.BrowserBack) = "BrowserBack"
            MyKeys(Windows.Forms.Keys.BrowserFavorites) = "BrowserFavorites"
            MyKeys(Windows.Forms.Keys.BrowserForward) = "BrowserForward"
            MyKeys(Windows.Forms.Keys.BrowserHome) = "BrowserHome"
            MyKeys(Windows.Forms.Keys.BrowserRefresh) = "BrowserRefresh"
            MyKeys(Windows.Forms.Keys.BrowserSearch) = "BrowserSearch"
            MyKeys(Windows.Forms.Keys.BrowserStop) = "BrowserStop"
            MyKeys(Windows.Forms.Keys.C) = "C"
            MyKeys(Windows.Forms.Keys.Cancel) = "Cancel"
            MyKeys(Windows.Forms.Keys.Capital) = "Capital"
            MyKeys(Windows.Forms.Keys.CapsLock) = "CapsLock"
            MyKeys(Windows.Forms.Keys.Clear) = "Clear"
            MyKeys(Windows.Forms.Keys.ControlKey) = "ControlKey"
            MyKeys(Windows.Forms.Keys.Crsel) = "Crsel"
            MyKeys(Windows.Forms.Keys.D) = "D"
            MyKeys(Windows.Forms.Keys.D0) = "D0"
            MyKeys(Windows.Forms.Keys.D1) = "D1"
            MyKeys(Windows.Forms.Keys.D2) = "D2"
            MyKeys(Windows.Forms.Keys.D3) = "D3"
            MyKeys(Windows.Forms.Keys.D4) = "D4"
            MyKeys(Windows.Forms.Keys.D5) = "D5"
            MyKeys(Windows.Forms.Keys.D6) = "D6"
            MyKeys(Windows.Forms.Keys.D7) = "D7"
            MyKeys(Windows.Forms.Keys.D8) = "D8"
            MyKeys(Windows.Forms.Keys.D9) = "D9"
            MyKeys(Windows.Forms.Keys.Decimal) = "Decimal"
            MyKeys(Windows.Forms.Keys.Delete) = "Delete"
            MyKeys(Windows.Forms.Keys.Divide) = "Divide"
            MyKeys(Windows.Forms.Keys.Down) = "Down"
            MyKeys(Windows.Forms.Keys.E) = "E"
            MyKeys(Windows.Forms.Keys.End) = "End"
            MyKeys(Windows.Forms.Keys.Enter) = "Enter"
            MyKeys(Windows.Forms.Keys.EraseEof) = "EraseEof"
            MyKeys(Windows.Forms.Keys.Escape) = "Escape"
            MyKeys(Windows.Forms.Keys.Execute) = "Execute"
            MyKeys(Windows.Forms.Keys.Exsel) = "Exsel"
            MyKeys(Windows.Forms.Keys.F) = "F"
            MyKeys(Windows.Forms.Keys.F1) = "F1"
            MyKeys(Windows.Forms.Keys.F2) = "F2"
            MyKeys(Windows.Forms.Keys.F3) = "F3"
            MyKeys(Windows.Forms.Keys.F4) = "F4"
            MyKeys(Windows.Forms.Keys.F5) = "F5"
            MyKeys(Windows.Forms.Keys.F6) = "F6"
            MyKeys(Windows.Forms.Keys.F7) = "F7"
            MyKeys(Windows.Forms.Keys.F8) = "F8"
            MyKeys(Windows.Forms.Keys.F9) = "F9"
            MyKeys(Windows.Forms.Keys.F10) = "F10"
            MyKeys(Windows.Forms.Keys.F11) = "F11"
            MyKeys(Windows.Forms.Keys.F12) = "F12"
            MyKeys(Windows.Forms.Keys.F13) = "F13"
            MyKeys(Windows.Forms.Keys.F14) = "F14"
            MyKeys(Windows.Forms.Keys.F15) = "F15"
            MyKeys(Windows.Forms.Keys.F16) = "F16"
            MyKeys(Windows.Forms.Keys.F17) = "F17"
            MyKeys(Windows.Forms.Keys.F18) = "F18"
            MyKeys(Windows.Forms.Keys.F19) = "F19"
            MyKeys(Windows.Forms.Keys.F20) = "F20"
            MyKeys(Windows.Forms.Keys.F21) = "F21"
            MyKeys(Windows.Forms.Keys.F22) = "F22"
            MyKeys(Windows.Forms.Keys.F23) = "F23"
            MyKeys(Windows.Forms.Keys.F24) = "F24"
            MyKeys(Windows.Forms.Keys.FinalMode) = "FinalMode"
            MyKeys(Windows.Forms.Keys.G) = "G"
            MyKeys(Windows.Forms.Keys.H) = "H"
            MyKeys(Windows.Forms.Keys.HanguelMode) = "HanguelMode"
            MyKeys(Windows.Forms.Keys.HangulMode) = "HangulMode"
            MyKeys(Windows.Forms.Keys.HanjaMode) = "HanjaMode"
            MyKeys(Windows.Forms.Keys.Help) = "Help"
            MyKeys(Windows.Forms.Keys.Home) = "Home"
            MyKeys(Windows.Forms.Keys.I) = "I"
            MyKeys(Windows.Forms.Keys.IMEAccept) = "IMEAccept"
            MyKeys(Windows.Forms.Keys.IMEAceept) = "IMEAccept"
            MyKeys(Windows.Forms.Keys.IMEConvert) = "IMEConvert"
            MyKeys(Windows.Forms.Keys.IMEModeChange) = "IMEModeChange"
            MyKeys(Windows.Forms.Keys.IMENonconvert) = "IMENonconvert"
            MyKeys(Windows.Forms.Keys.Insert) = "Insert"
            MyKeys(Windows.Forms.Keys.J) = "J"
            MyKeys(Windows.Forms.Keys.JunjaMode) = "JunjaMode"
            MyKeys(Windows.Forms.Keys.K) = "K"
            MyKeys(Windows.Forms.Keys.KanaMode) = "KanaMode"
            MyKeys(Windows.Forms.Keys.KanjiMode) = "KanjiMode"
            MyKeys(Windows.Forms.Keys.L) = "L"
            MyKeys(Windows.Forms.Keys.LaunchApplication1) = "LaunchApplication1"
            MyKeys(Windows.Forms.Keys.LaunchApplication2) = "LaunchApplication2"
            MyKeys(Windows.Forms.Keys.LaunchMail) = "LaunchMail"
            MyKeys(Windows.Forms.Keys.LButton) = "LButton"
            MyKeys(Windows.Forms.Keys.LControlKey) = "LControlKey"
            MyKeys(Windows.Forms.Keys.Left) = "Left"
            MyKeys(Windows.Forms.Keys.LineFeed) = "LineFeed"
            ' LMenu and RMenu are shown as "LAlt" and "RAlt" rather than as their enum names.
            MyKeys(Windows.Forms.Keys.LMenu) = "LAlt"
            MyKeys(Windows.Forms.Keys.LShiftKey) = "LShiftKey"
            MyKeys(Windows.Forms.Keys.LWin) = "LWin"
            MyKeys(Windows.Forms.Keys.M) = "M"
            MyKeys(Windows.Forms.Keys.MButton) = "MButton"
            MyKeys(Windows.Forms.Keys.MediaNextTrack) = "MediaNextTrack"
            MyKeys(Windows.Forms.Keys.MediaPlayPause) = "MediaPlayPause"
            MyKeys(Windows.Forms.Keys.MediaPreviousTrack) = "MediaPreviousTrack"
            MyKeys(Windows.Forms.Keys.MediaStop) = "MediaStop"
            MyKeys(Windows.Forms.Keys.Menu) = "Menu"
            MyKeys(Windows.Forms.Keys.Multiply) = "Multiply"
            MyKeys(Windows.Forms.Keys.N) = "N"
            MyKeys(Windows.Forms.Keys.Next) = "Next"
            MyKeys(Windows.Forms.Keys.NoName) = "NoName"
            MyKeys(Windows.Forms.Keys.None) = "None"
            MyKeys(Windows.Forms.Keys.NumLock) = "NumLock"
            MyKeys(Windows.Forms.Keys.NumPad0) = "NumPad0"
            MyKeys(Windows.Forms.Keys.NumPad1) = "NumPad1"
            MyKeys(Windows.Forms.Keys.NumPad2) = "NumPad2"
            MyKeys(Windows.Forms.Keys.NumPad3) = "NumPad3"
            MyKeys(Windows.Forms.Keys.NumPad4) = "NumPad4"
            MyKeys(Windows.Forms.Keys.NumPad5) = "NumPad5"
            MyKeys(Windows.Forms.Keys.NumPad6) = "NumPad6"
            MyKeys(Windows.Forms.Keys.NumPad7) = "NumPad7"
            MyKeys(Windows.Forms.Keys.NumPad8) = "NumPad8"
            MyKeys(Windows.Forms.Keys.NumPad9) = "NumPad9"
            MyKeys(Windows.Forms.Keys.O) = "O"
            MyKeys(Windows.Forms.Keys.Oem1) = "Oem1"
            MyKeys(Windows.Forms.Keys.Oem102) = "Oem102"
            MyKeys(Windows.Forms.Keys.Oem2) = "Oem2"
            MyKeys(Windows.Forms.Keys.Oem3) = "Oem3"
            MyKeys(Windows.Forms.Keys.Oem4) = "Oem4"
            MyKeys(Windows.Forms.Keys.Oem5) = "Oem5"
            MyKeys(Windows.Forms.Keys.Oem6) = "Oem6"
            MyKeys(Windows.Forms.Keys.Oem7) = "Oem7"
            MyKeys(Windows.Forms.Keys.Oem8) = "Oem8"
            MyKeys(Windows.Forms.Keys.OemBackslash) = "OemBackslash"
            MyKeys(Windows.Forms.Keys.OemClear) = "OemClear"
            MyKeys(Windows.Forms.Keys.OemCloseBrackets) = "OemCloseBrackets"
            MyKeys(Windows.Forms.Keys.Oemcomma) = "Oemcomma"
            MyKeys(Windows.Forms.Keys.OemMinus) = "OemMinus"
            MyKeys(Windows.Forms.Keys.OemOpenBrackets) = "OemOpenBrackets"
            MyKeys(Windows.Forms.Keys.OemPeriod) = "OemPeriod"
            MyKeys(Windows.Forms.Keys.OemPipe) = "OemPipe"
            MyKeys(Windows.Forms.Keys.Oemplus) = "Oemplus"
            MyKeys(Windows.Forms.Keys.OemQuestion) = "OemQuestion"
            MyKeys(Windows.Forms.Keys.OemQuotes) = "OemQuotes"
            MyKeys(Windows.Forms.Keys.OemSemicolon) = "OemSemicolon"
            MyKeys(Windows.Forms.Keys.Oemtilde) = "Oemtilde"
            MyKeys(Windows.Forms.Keys.P) = "P"
            MyKeys(Windows.Forms.Keys.Pa1) = "Pa1"
            MyKeys(Windows.Forms.Keys.Packet) = "Packet"
            MyKeys(Windows.Forms.Keys.PageDown) = "PageDown"
            MyKeys(Windows.Forms.Keys.PageUp) = "PageUp"
            MyKeys(Windows.Forms.Keys.Pause) = "Pause"
            MyKeys(Windows.Forms.Keys.Play) = "Play"
            MyKeys(Windows.Forms.Keys.Print) = "Print"
            MyKeys(Windows.Forms.Keys.PrintScreen) = "PrintScreen"
            MyKeys(Windows.Forms.Keys.Prior) = "Prior"
            MyKeys(Windows.Forms.Keys.ProcessKey) = "ProcessKey"
            MyKeys(Windows.Forms.Keys.Q) = "Q"
            MyKeys(Windows.Forms.Keys.R) = "R"
            MyKeys(Windows.Forms.Keys.RButton) = "RButton"
            MyKeys(Windows.Forms.Keys.RControlKey) = "RControlKey"
            MyKeys(Windows.Forms.Keys.Return) = "Return"
            MyKeys(Windows.Forms.Keys.Right) = "Right"
            MyKeys(Windows.Forms.Keys.RMenu) = "RAlt"
            MyKeys(Windows.Forms.Keys.RShiftKey) = "RShiftKey"
            MyKeys(Windows.Forms.Keys.RWin) = "RWin"
            MyKeys(Windows.Forms.Keys.S) = "S"
            MyKeys(Windows.Forms.Keys.Scroll) = "Scroll"
            MyKeys(Windows.Forms.Keys.Select) = "Select"
            MyKeys(Windows.Forms.Keys.SelectMedia) = "SelectMedia"
            MyKeys(Windows.Forms.Keys.Separator) = "Separator"
            MyKeys(Windows.Forms.Keys.ShiftKey) = "ShiftKey"
            MyKeys(Windows.Forms.Keys.Sleep) = "Sleep"
            MyKeys(Windows.Forms.Keys.Snapshot) = "Snapshot"
            MyKeys(Windows.Forms.Keys.Space) = "Space"
            MyKeys(Windows.Forms.Keys.Subtract) = "Subtract"
            MyKeys(Windows.Forms.Keys.T) = "T"
            MyKeys(Windows.Forms.Keys.Tab) = "Tab"
            MyKeys(Windows.Forms.Keys.U) = "U"
            MyKeys(Windows.Forms.Keys.Up) = "Up"
            MyKeys(Windows.Forms.Keys.V) = "V"
            MyKeys(Windows.Forms.Keys.VolumeDown) = "VolumeDown"
            MyKeys(Windows.Forms.Keys.VolumeMute) = "VolumeMute"
            MyKeys(Windows.Forms.Keys.VolumeUp) = "VolumeUp"
            MyKeys(Windows.Forms.Keys.W) = "W"
            MyKeys(Windows.Forms.Keys.X) = "X"
            MyKeys(Windows.Forms.Keys.XButton1) = "XButton1"
            MyKeys(Windows.Forms.Keys.XButton2) = "XButton2"
            MyKeys(Windows.Forms.Keys.Y) = "Y"
            MyKeys(Windows.Forms.Keys.Z) = "Z"
            MyKeys(Windows.Forms.Keys.Zoom) = "Zoom"
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for the frmCP controls named here, matched by exact control name.
    ''' ProcessShortcut uses it to decide whether a control can be assigned a shortcut at all.
    ''' </summary>
    Public Function IsShortCutControl(ByVal MyControl As Windows.Forms.Control) As Boolean
        IsShortCutControl = False
        Select Case MyControl.Name
            Case "cmbChannel", "cmdIncAbs", "cmdCount", "cmdInchmm", "chkDiameter", _
            "cmdPlus", "cmdMinus", "cmdSet", "cmdZCh1", "cmdZCh2", "cmdZCh3", "cmdZCh4", "cmdZCh5", _
            "cmdZCh6", "cmdZeroAll", "cmdHolesPrev", "cmdHoles", "cmdHolesNext", "cmdFixturesPrev", _
            "cmdOffsets", "cmdFixturesNext", "cmdToolsPrev", "cmdToolOffsets", "cmdToolsNext", "cmdUL", _
            "cmdUp", "cmdUR", "cmdLeft", "cmdStop", "cmdRight", "cmdDL", "cmdDown", "cmdDR", "cmdZ", "cmdNegZ"
                IsShortCutControl = True
        End Select
    End Function

End Module
