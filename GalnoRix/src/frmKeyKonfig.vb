''' <summary>
''' Keyboard emulation configuration, one channel at a time (KeyboardKonfKanal, chosen in the
''' window): the output on or off (the channel's tick in the Keyboardemulator menu), global
''' emulation (into the window that has the focus) or the target window that Suche Ziel finds
''' (TargetHwnd: the mouse points at it, Ctrl + left click takes it, Esc ends the search), prefix
''' and suffix with the commands for keys (SendKeys codes) and for the time, date and index of the
''' capture (SendText2Target). Ok keeps the changes of all channels in the Temp twins, Abbrechen
''' puts them back.
''' </summary>
Friend Class frmKeyKonfig
    Inherits System.Windows.Forms.Form

    Private WithEvents tmrMenue As New Timer With {.Interval = 200}
    Private WithEvents tmrSuche As New Timer With {.Interval = 50}
    Private Tipp As New ToolTip
    Private chkEnable As CheckBox
    Private lblZiel As New Label With {.AutoSize = True}
    Private txtPrefix, txtSuffix As TextBox
    Private Entschieden As Boolean
    Private ReadOnly Paare() As Array = {blnGlobalEmulation, blnGlobalEmulationTemp, blnKeyPrefixEnable, blnKeyPrefixEnableTemp,
        strKeyPrefix, strKeyPrefixTemp, blnKeySuffixEnable, blnKeySuffixEnableTemp, strKeySuffix, strKeySuffixTemp}

    Private Sub frmKeyKonfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        KeyPreview = True
        Aufbauen()
        tmrMenue.Start()
        blnKeyKonfLoaded = True
    End Sub

    Private Sub Aufbauen()
        Dim k As Integer = KeyboardKonfKanal
        Controls.Clear()
        Me.Text = strfrmKeyKonfig(2) & k
        Auswahl(Me, strfrmKeyKonfig(7), strfrmKeyKonfig, 8, 13, k - 1,
            Sub(i)
                KeyboardKonfKanal = CShort(i + 1)
                BeginInvoke(New MethodInvoker(AddressOf Aufbauen))
            End Sub)
        ' Ein und aus wie der Menüpunkt Keyboardemulator > Kanal k, der dabei seinen Haken setzt
        chkEnable = Schalter(Me, strfrmKeyKonfig(19), blnKeyboardEnable(k),
            Sub(b)
                If b <> blnKeyboardEnable(k) Then
                    With MDIMain
                        Call { .mnuKeyKanal1, .mnuKeyKanal2, .mnuKeyKanal3, .mnuKeyKanal4, .mnuKeyKanal5, .mnuKeyKanal6}(k - 1).PerformClick()
                    End With
                End If
            End Sub)
        Schalter(Me, strfrmKeyKonfig(25), blnGlobalEmulation, Nothing, k)
        lblZiel.Text = Fenstertitel(TargetHwnd(k))
        Zeile(Me, strfrmKeyKonfig(18), lblZiel)
        Knoepfe(Me, "", {strfrmKeyKonfig(22)},
            Sub()
                HandleOld = -1
                tmrSuche.Start()
            End Sub)
        Schalter(Me, strfrmKeyKonfig(20), blnKeyPrefixEnable, Nothing, k)
        txtPrefix = Feld(Me, "", strKeyPrefix, Nothing, k)
        Schalter(Me, strfrmKeyKonfig(21), blnKeySuffixEnable, Nothing, k)
        txtSuffix = Feld(Me, "", strKeySuffix, Nothing, k)
        AddHandler txtPrefix.Enter, Sub() LastFocus = 1
        AddHandler txtSuffix.Enter, Sub() LastFocus = 2
        ' Tasten als SendKeys-Codes, Messzeit, Messdatum und Messindex als Platzhalter, die
        ' SendText2Target beim Senden ersetzt
        Knoepfe(Me, strfrmKeyKonfig(29), {strfrmKeyKonfig(30), strfrmKeyKonfig(31), strfrmKeyKonfig(32), strfrmKeyKonfig(34), strfrmKeyKonfig(36)},
            Sub() Befehl("{ENTER}"), Sub() Befehl("{TAB}"), Sub() Befehl("{BS}"), Sub() Befehl("{HOME}"), Sub() Befehl("{END}"))
        Knoepfe(Me, "", {strfrmKeyKonfig(33), strfrmKeyKonfig(35), strfrmKeyKonfig(37)},
            Sub() Befehl("{TIME}"), Sub() Befehl("{DATE}"), Sub() Befehl("{INDEX}"))
        Knoepfe(Me, "", {strfrmKeyKonfig(23), strfrmKeyKonfig(24)}, Sub() Schliessen(True), Sub() Schliessen(False))
    End Sub

    ''' <summary>Puts a command into the prefix or suffix, whichever had the focus last.</summary>
    Private Sub Befehl(ByVal Code As String)
        If LastFocus = 2 Then Einfuegen(txtSuffix, Code, strKeySuffix, KeyboardKonfKanal) Else Einfuegen(txtPrefix, Code, strKeyPrefix, KeyboardKonfKanal)
    End Sub

    ''' <summary>The title of a window; without user32 (not Windows) that of a window of this program.</summary>
    Private Function Fenstertitel(ByVal h As Integer) As String
        If h = 0 Then Return ""
        Try
            Dim Puffer As String = Space(255)
            Return Puffer.Substring(0, API.GetWindowTextA(h, Puffer, 255))
        Catch ex As EntryPointNotFoundException
            Dim c As Control = Control.FromHandle(New IntPtr(h))
            Return If(c Is Nothing, CStr(h), c.Text)
        End Try
    End Function

    ''' <summary>
    ''' The search for the target window: the window under the mouse (its top-level window) is named
    ''' in a tip beside the mouse; Ctrl + left click on it asks whether the channel's readings go
    ''' there and takes it as TargetHwnd.
    ''' </summary>
    Private Sub tmrSuche_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrSuche.Tick
        Dim Strg, Links As Boolean
        Try
            Strg = API.GetAsyncKeyState(CInt(Keys.ControlKey)) < 0
            Links = API.GetAsyncKeyState(CInt(Keys.LButton)) < 0
            FoundWindowHandle = API.WindowFromPoint(MousePosition.X, MousePosition.Y)
            Do While API.GetParent(FoundWindowHandle) <> 0
                FoundWindowHandle = API.GetParent(FoundWindowHandle)
            Loop
        Catch ex As EntryPointNotFoundException
            ' Ohne user32: Maus und Tasten, wie Windows Forms sie kennt, und die Fenster dieses Programms
            Strg = ModifierKeys = Keys.Control
            Links = MouseButtons = MouseButtons.Left
            FoundWindowHandle = 0
            For Each f As Form In Application.OpenForms
                If f.TopLevel AndAlso f.Visible AndAlso f.Bounds.Contains(MousePosition) Then FoundWindowHandle = f.Handle.ToInt32
            Next
        End Try
        HandleGueltig = FoundWindowHandle <> 0 AndAlso FoundWindowHandle <> Handle.ToInt32
        If FoundWindowHandle <> HandleOld Then
            HandleOld = FoundWindowHandle
            Tipp.Show(If(HandleGueltig, Fenstertitel(FoundWindowHandle) & vbCrLf & strfrmToolTipText(1), strfrmToolTipText(2)), Me, PointToClient(MousePosition + New Size(16, 16)))
        End If
        If HandleGueltig And Strg And Links Then
            SucheBeenden()
            Antwort = MsgBox(strfrmToolTipText(3) & KeyboardKonfKanal & strfrmToolTipText(4), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If Antwort = MsgBoxResult.Yes Then
                TargetHwnd(KeyboardKonfKanal) = FoundWindowHandle
                lblZiel.Text = Fenstertitel(FoundWindowHandle)
            End If
        End If
    End Sub

    Private Sub SucheBeenden()
        tmrSuche.Stop()
        Tipp.Hide(Me)
    End Sub

    Private Sub frmKeyKonfig_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then SucheBeenden()
    End Sub

    ''' <summary>The menu switched the output: the window shows it (optKanalKeyUpdateRequest).</summary>
    Private Sub tmrMenue_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMenue.Tick
        If optKanalKeyUpdateRequest Then
            optKanalKeyUpdateRequest = False
            chkEnable.Checked = blnKeyboardEnable(KeyboardKonfKanal)
        End If
    End Sub

    Private Sub Schliessen(ByVal Behalten As Boolean)
        Entschieden = True
        Uebernehmen(Behalten, Paare)
        Close()
    End Sub

    Private Sub frmKeyKonfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrMenue.Stop()
        SucheBeenden()
        If Not Entschieden AndAlso Geaendert(Paare) Then Uebernehmen(MsgBox(strfrmKeyKonfig(1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes, Paare)
        blnKeyKonfLoaded = False
    End Sub

End Class
