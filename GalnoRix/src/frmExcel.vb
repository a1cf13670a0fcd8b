''' <summary>
''' Excel output window (ExcelSystem, CKmenueEvents): the Excel version found; the channel chosen
''' (Aktiverkanal, as the channel menu in Excel chooses it) and for it: its recording switch, its
''' workbook and worksheet from the lists of the open ones, its start row and columns, the columns
''' written (index, value, time, date), the upper and lower limits with their cell colouring, colour
''' and voice warning; the last reading and the measurement number; buttons to start, show and close
''' Excel and to capture the channel. Its timer does what the Excel side asks through the flags: show
''' this window (frmExcelShow), close Excel (ExcelCloseRequest) and show what a channel change or a
''' start cell changed (optKanalUpdate, the ...UpdateRequest flags). Closing only hides the window;
''' at the program's exit (frmExcelClose False) it closes and quits Excel.
''' </summary>
Public Class frmExcel
    Inherits Form

    Friend lblExcelVersion As New Label With {.AutoSize = True}
    Friend lblMesswert As New Label With {.AutoSize = True}
    Friend lblMessung As New Label With {.AutoSize = True}
    ' InTabelleEintragen reads these two before the window was ever shown.
    Friend chkMaxWert As New CheckBox With {.AutoSize = True, .Checked = blnMaxWert(Aktiverkanal)}
    Friend chkMinWert As New CheckBox With {.AutoSize = True, .Checked = blnMinWert(Aktiverkanal)}
    Friend WithEvents cmdOpenExcel As New Button With {.AutoSize = True}
    Friend chkMessindex, chkMesswert, chkMesszeit As CheckBox
    Friend cmdCloseExcel, cmdCapture As Button
    Private chkExcelAktiviert, chkMessdatum, chkMaxWertVoice, chkMinWertVoice As CheckBox
    Private txtMaxWert, txtMinWert As TextBox
    Private cmbKanal, cmbWorkbook, cmbWorksheet As ComboBox
    Private cmdMaxColor, cmdMinColor, cmdShowExcel As Button
    Private lblZeile, lblMiSpalte, lblMwSpalte, lblMzSpalte, lblMdSpalte As Label
    Private WithEvents tmrExcel As New Timer With {.Interval = 200, .Enabled = True}

    Public Sub New()
        AddHandler chkMaxWert.CheckedChanged, Sub() Setzen(blnMaxWert, blnMaxWertTemp, chkMaxWert.Checked)
        AddHandler chkMinWert.CheckedChanged, Sub() Setzen(blnMinWert, blnMinWertTemp, chkMinWert.Checked)
    End Sub

    Private Sub frmExcel_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim k As Integer = Aktiverkanal
        Text = strfrmExcel(1)
        cmbKanal = Auswahl(Me, strfrmExcel(6), strfrmExcel, 7, 12, k - 1, Sub(i) If Not FormUpdateBusy Then OptionKanalMenue(i + 1))
        chkExcelAktiviert = Schalter(Me, strfrmExcel(59), blnExcelAktiviert(k), Sub(b) Setzen(blnExcelAktiviert, blnExcelAktiviertTemp, b))
        Beschriften(Me, strfrmExcel, 23)
        cmbWorkbook = Auswahl(Me, strfrmExcel(24), strfrmExcel, 1, 0, 0, AddressOf MappeWaehlen)
        cmbWorksheet = Auswahl(Me, strfrmExcel(25), strfrmExcel, 1, 0, 0, Sub(i) If Not FormUpdateBusy Then ArbeitsWorksheet(Aktiverkanal) = cmbWorksheet.Text)
        lblZeile = Anzeige(strfrmExcel(26))
        Beschriften(Me, strfrmExcel, 31)
        lblMiSpalte = Anzeige(strfrmExcel(64))
        lblMwSpalte = Anzeige(strfrmExcel(65))
        lblMzSpalte = Anzeige(strfrmExcel(66))
        lblMdSpalte = Anzeige(strfrmExcel(67))
        Beschriften(Me, strfrmExcel, 32)
        chkMessindex = Schalter(Me, strfrmExcel(34), blnMessindex(k), Sub(b) Setzen(blnMessindex, blnMessindexTemp, b))
        chkMesswert = Schalter(Me, strfrmExcel(35), blnMesswert(k), Sub(b) Setzen(blnMesswert, blnMesswertTemp, b))
        chkMesszeit = Schalter(Me, strfrmExcel(36), blnMesszeit(k), Sub(b) Setzen(blnMesszeit, blnMesszeitTemp, b))
        chkMessdatum = Schalter(Me, strfrmExcel(37), blnMessdatum(k), Sub(b) Setzen(blnMessdatum, blnMessdatumTemp, b))
        Beschriften(Me, strfrmExcel, 42)
        txtMaxWert = Feld(Me, strfrmExcel(43), MaxWert(k), Sub(s) Setzen(MaxWert, MaxWertTemp, CDec(ValIP(s))))
        chkMaxWert.Text = strfrmExcel(44)
        Tafel.Controls.Add(chkMaxWert)
        cmdMaxColor = Knopf(strfrmExcel(45), Sub() FarbeWaehlen(MaxWert_Color, MaxWert_ColorTemp))
        chkMaxWertVoice = Schalter(Me, strfrmExcel(46), blnMaxWertVoice(k), Sub(b) Setzen(blnMaxWertVoice, blnMaxWertVoiceTemp, b))
        txtMinWert = Feld(Me, strfrmExcel(47), MinWert(k), Sub(s) Setzen(MinWert, MinWertTemp, CDec(ValIP(s))))
        chkMinWert.Text = strfrmExcel(48)
        Tafel.Controls.Add(chkMinWert)
        cmdMinColor = Knopf(strfrmExcel(49), Sub() FarbeWaehlen(MinWert_Color, MinWert_ColorTemp))
        chkMinWertVoice = Schalter(Me, strfrmExcel(50), blnMinWertVoice(k), Sub(b) Setzen(blnMinWertVoice, blnMinWertVoiceTemp, b))
        Beschriften(Me, strfrmExcel, 55)
        Reihe(strfrmExcel(56), lblMesswert)
        Reihe(strfrmExcel(57), lblMessung)
        cmdOpenExcel.Text = strfrmExcel(17)
        Tafel.Controls.Add(cmdOpenExcel)
        cmdCloseExcel = Knopf(strfrmExcel(18), Sub()
                                                     CloseExcel()
                                                     blnExcelRunning = False
                                                 End Sub)
        cmdShowExcel = Knopf(strfrmExcel(80), Sub() If blnExcelRunning Then myExcelApp.Visible = True)
        cmdCapture = Knopf(strfrmExcel(81), Sub() STEUERFUNKTION.ProcessCapture(CByte(Aktiverkanal)))
        Knopf(strfrmExcel(82), AddressOf Close)
        Tafel.Controls.Add(lblExcelVersion)
        IsfrmExcelLoaded = True
        KanalAnzeigen()
        IstExcelInstalliert()
    End Sub

    Private ReadOnly Property Tafel As Control
        Get
            Return Controls(0)
        End Get
    End Property

    ''' <summary>A row of the table that FormAufbau began: the caption and the control.</summary>
    Private Sub Reihe(ByVal Beschriftung As String, ByVal ctl As Control)
        Tafel.Controls.Add(New Label With {.Text = Beschriftung, .AutoSize = True, .Anchor = AnchorStyles.Left})
        Tafel.Controls.Add(ctl)
    End Sub

    Private Function Anzeige(ByVal Beschriftung As String) As Label
        Dim l As New Label With {.AutoSize = True}
        Reihe(Beschriftung, l)
        Return l
    End Function

    ''' <summary>A button in the next cell of the table (two to a row).</summary>
    Private Function Knopf(ByVal Beschriftung As String, ByVal Aktion As Action) As Button
        Dim b As New Button With {.Text = Beschriftung, .AutoSize = True}
        AddHandler b.Click, Sub() Aktion()
        Tafel.Controls.Add(b)
        Return b
    End Function

    ''' <summary>Slot Aktiverkanal of a setting and of its Temp twin.</summary>
    Private Sub Setzen(Of T)(ByVal Werte() As T, ByVal Temp() As T, ByVal Wert As T)
        If FormUpdateBusy Then Exit Sub
        Werte(Aktiverkanal) = Wert
        Temp(Aktiverkanal) = Wert
    End Sub

    Private Sub FarbeWaehlen(ByVal Farben() As Color, ByVal Temp() As Color)
        Using d As New ColorDialog With {.Color = Farben(Aktiverkanal)}
            If d.ShowDialog() = DialogResult.OK Then Setzen(Farben, Temp, d.Color)
        End Using
        ZelleAnzeigen()
    End Sub

    ''' <summary>The channel uses the chosen open workbook; its worksheet list follows.</summary>
    Private Sub MappeWaehlen(ByVal i As Integer)
        If FormUpdateBusy Then Exit Sub
        ArbeitsWorkbook(Aktiverkanal) = cmbWorkbook.Text
        WorksheetListUpdate(cmbWorkbook.Text)
    End Sub

    ''' <summary>All settings of the channel Aktiverkanal.</summary>
    Private Sub KanalAnzeigen()
        Dim k As Integer = Aktiverkanal
        FormUpdateBusy = True
        chkMaxWert.Checked = blnMaxWert(k)
        chkMinWert.Checked = blnMinWert(k)
        If IsfrmExcelLoaded Then
            cmbKanal.SelectedIndex = k - 1
            chkMessindex.Checked = blnMessindex(k)
            chkMesswert.Checked = blnMesswert(k)
            chkMesszeit.Checked = blnMesszeit(k)
            chkMessdatum.Checked = blnMessdatum(k)
            txtMaxWert.Text = MaxWert(k).ToString(Globalization.CultureInfo.InvariantCulture)
            txtMinWert.Text = MinWert(k).ToString(Globalization.CultureInfo.InvariantCulture)
            chkMaxWertVoice.Checked = blnMaxWertVoice(k)
            chkMinWertVoice.Checked = blnMinWertVoice(k)
        End If
        FormUpdateBusy = False
        ZelleAnzeigen()
    End Sub

    ''' <summary>What the Excel side changes: the lists, the start cell, the columns, the count.</summary>
    Private Sub ZelleAnzeigen()
        If Not IsfrmExcelLoaded Then Exit Sub
        Dim k As Integer = Aktiverkanal
        FormUpdateBusy = True
        chkExcelAktiviert.Checked = blnExcelAktiviert(k)
        cmbWorkbook.Items.Clear()
        For Each Name As String In ListWorkbook
            cmbWorkbook.Items.Add(Name)
        Next
        cmbWorkbook.SelectedItem = ArbeitsWorkbook(k)
        cmbWorksheet.Items.Clear()
        For Each Name As String In ListWorksheet(k)
            cmbWorksheet.Items.Add(Name)
        Next
        cmbWorksheet.SelectedItem = ArbeitsWorksheet(k)
        lblZeile.Text = CStr(Anfangszeile(k))
        lblMiSpalte.Text = CStr(Messkanalspalte(k))
        lblMwSpalte.Text = CStr(Messwertspalte(k))
        lblMzSpalte.Text = CStr(Messzeitspalte(k))
        lblMdSpalte.Text = CStr(Messdatumspalte(k))
        lblMessung.Text = CStr(MessungsIndex(k))
        cmdMaxColor.BackColor = MaxWert_Color(k)
        cmdMinColor.BackColor = MinWert_Color(k)
        FormUpdateBusy = False
    End Sub

    Private Sub tmrExcel_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrExcel.Tick
        If frmExcelShow Then
            frmExcelShow = False
            Show()
            Activate()
        End If
        If ExcelCloseRequest Then
            ExcelCloseRequest = False
            CloseExcel()
            blnExcelRunning = False
        End If
        If optKanalUpdate Then
            optKanalUpdate = False
            KanalAnzeigen()
        End If
        If lblWbUpdateRequest Or lblShtUpdateRequest Or lblZeileUpdateRequest Or lblSpaltenZoUpdateRequest Or lblMessungUpdateRequest _
            Or lblMaxColorUpdateRequest Or lblMinColorUpdateRequest Or chkExcelAktiviertUpdateRequest Then
            lblWbUpdateRequest = False
            lblShtUpdateRequest = False
            lblZeileUpdateRequest = False
            lblSpaltenZoUpdateRequest = False
            lblMessungUpdateRequest = False
            lblMaxColorUpdateRequest = False
            lblMinColorUpdateRequest = False
            chkExcelAktiviertUpdateRequest = False
            ZelleAnzeigen()
        End If
    End Sub

    ''' <summary>Shown again, e.g. after a settings file was loaded: the values as they are now.</summary>
    Private Sub frmExcel_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Visible Then KanalAnzeigen()
    End Sub

    Private Sub frmExcel_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If frmExcelClose Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    Private Sub frmExcel_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmExcelLoaded = False
    End Sub

    ''' <summary>At the program's exit, shown or not, the window goes and Excel with it.</summary>
    Private Sub frmExcel_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        tmrExcel.Dispose()
        CloseExcel()
        blnExcelRunning = False
    End Sub

    ''' <summary>
    ''' Starts Excel (or brings it forward). OpenExcel needs Excelversion, which IstExcelInstalliert
    ''' sets; it is looked up here while it is still unknown (0), e.g. from the menu without this
    ''' window having been opened.
    ''' </summary>
    Public Sub cmdOpenExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenExcel.Click
        If Excelversion = 0 Then IstExcelInstalliert()
        If Excelversion > 0 Then OpenExcel()
    End Sub

End Class
