' Holds the main MDI form's channel menu handlers and its background-worker callbacks. A sampling
' BackgroundWorker posts a report about every 10 ms until ExitThread is set, and each report
' refreshes values through WerteAktualisieren. th_ProgressChanged reads intReport and two clamped
' counters to decide when InitialisierenSys, InitBullets and InitDeviceStatus run. The menu
' handlers toggle per-channel windows and per-channel flag arrays indexed 1 to 6, and each handler
' keeps a menu check mark equal to its flag. Speech output builds one phrase per channel in
' strTalkstring and speaks it on a short-lived worker, one channel at a time, while saving and
' opening go through XMLWriter and XMLReader with the chosen path kept in strConfSavePath.
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Timers

Partial Class MDIMain
    Inherits System.Windows.Forms.Form

#Region "Thread-Routinen"

    ''' <summary>
    ''' Acts on the shared intReport value rather than on e. The busy flag makes a call that starts
    ''' while an earlier one is still running return at once, and such a call leaves intReportAlt
    ''' unchanged.
    ''' </summary>
    Private Sub th_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' This is set before the busy check, so the form becomes fully opaque on every report,
        ' including the ones that return early.
        Opacity = 1
        If ProgressChangedBusy Then Exit Sub
        ProgressChangedBusy = True

        ' Only the values 0 and 1 are handled here; any other value only updates intReportAlt at
        ' the end.
        Select Case intReport
            Case Is = 0
                ' With no WiFi link and blnBullets False, InitBullets(True) is queued or run.
                ' DetectCaptureForce is set right away, even when InitBullets was only queued with
                ' BeginInvoke.
                If Not WifiConnected Then
                    If Not (blnBullets) Then
                        If Me.InvokeRequired Then
                            Dim d As New dlgInvokebln(AddressOf InitBullets)
                            Me.BeginInvoke(d, New Object() {True})
                        Else
                            InitBullets(True)
                        End If
                        DetectCaptureForce = True
                    End If
                End If

                ' The three checks below are independent, so one report can queue
                ' InitialisierenSys more than once. The counters are updated only after these
                ' checks, so each test sees the value left by the previous report. This first
                ' check fires while the system is not initialised, once InitZaehlerUp has climbed
                ' past InitTriggerUp.
                If InitZaehlerUp > InitTriggerUp And IsInitialized = False Then
                    If Me.InvokeRequired Then
                        Dim d As New dlgInvoke(AddressOf InitialisierenSys)
                        Me.BeginInvoke(d, New Object() {False})
                    Else
                        InitialisierenSys()
                    End If
                End If

                ' Once the system is initialised, a run of 1-reports raises InitZaehler. Example:
                ' starting from 0 with InitTrigger at 5, eight 1-reports leave InitZaehler at 8.
                ' Each following 0-report tests the counter and then lowers it by one, so
                ' InitialisierenSys is queued at 8, 7 and 6 and is not queued once the counter
                ' reaches 5.
                If InitZaehler > InitTrigger And IsInitialized = True Then
                    If Me.InvokeRequired Then
                        Dim d As New dlgInvoke(AddressOf InitialisierenSys)
                        Me.BeginInvoke(d, New Object() {False})
                    Else
                        InitialisierenSys()
                    End If
                End If

                ' This branch queues InitialisierenSys on every 0-report for as long as
                ' InitAfterDevDisconnect and IsInitialized both stay True.
                If InitAfterDevDisconnect = True And IsInitialized = True Then
                    If Me.InvokeRequired Then
                        Dim d As New dlgInvoke(AddressOf InitialisierenSys)
                        Me.BeginInvoke(d, New Object() {False})
                    Else
                        InitialisierenSys()
                    End If
                End If

                ' Both counters are clamped to the range 0 to 255. A 0-report moves InitZaehler
                ' down and InitZaehlerUp up, and a 1-report does the reverse, so each counter
                ' saturates at its limits instead of wrapping.
                If InitZaehler >= 1 Then InitZaehler -= 1
                If InitZaehlerUp < 255 Then InitZaehlerUp += 1

            Case Is = 1

                If InitZaehler < 255 Then InitZaehler += 1
                If InitZaehlerUp >= 1 Then InitZaehlerUp -= 1

                ' This mirrors the 0 branch: a 1-report with blnBullets set queues
                ' InitBullets(False) and forces DetectCaptureForce. ResetArrays runs immediately,
                ' which can be before the queued InitBullets call has run.
                If blnBullets Then
                    If Me.InvokeRequired Then
                        Dim d As New dlgInvokebln(AddressOf InitBullets)
                        Me.BeginInvoke(d, New Object() {False})
                    Else
                        InitBullets(False)
                    End If
                    ResetArrays()
                    DetectCaptureForce = True
                End If

                ' intReportAlt holds the previous report, so InitDeviceStatus runs only on a
                ' change from 0 to 1 and not on every 1-report.
                If intReportAlt = 0 Then 'werden nur einmal aufgerufen um rechenzeit zu sparen
                    If Me.InvokeRequired Then
                        Dim d As New dlgInvoke(AddressOf InitDeviceStatus)
                        Me.BeginInvoke(d)
                    Else
                        InitDeviceStatus()
                    End If
                End If

        End Select

        ' The previous report is recorded only when the busy check was passed, and the 0-to-1 test
        ' above relies on it.
        intReportAlt = intReport
        ProgressChangedBusy = False
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and posts a progress report of 0 roughly every 10 ms;
    ''' th_Sample_ProgressChanged never reads the report value. CancelAsync alone does not stop the
    ''' loop, because CancellationPending is checked only after ExitThread has ended it.
    ''' </summary>
    Private Sub th_Sample_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Thread.CurrentThread.Priority = ThreadPriority.AboveNormal
            While True
                ' ExitThread is the only way out of the loop. mnuUSBverbinden_Click clears it
                ' before it starts USBThread.
                If ExitThread Then Exit While
                Thread.Sleep(10)
                SampleThread.ReportProgress(0)
            End While
            If SampleThread.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            ' An exception ends the loop, and nothing in this method restarts it.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each report becomes one WerteAktualisieren call, so values refresh at the worker's pace of
    ''' about 100 times a second as long as the UI thread keeps up.
    ''' </summary>
    Private Sub th_Sample_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        If Me.InvokeRequired Then
            Dim d As New dlgInvoke(AddressOf WerteAktualisieren)
            Me.BeginInvoke(d)
        Else
            WerteAktualisieren()
        End If
    End Sub

#End Region

#Region "Menüpunkte ausführen"

    Private Sub mnuSchliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSchliessen.Click
        Close()
    End Sub

    ''' <summary>
    ''' Toggles the channel 1 display window: DisplayLoaded(1) decides whether the form is closed or
    ''' shown. The handlers for channels 2 to 6 and the two sensor handlers further down follow the
    ''' same pattern, each with its own index and form.
    ''' </summary>
    Public Sub mnuKanal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKanal1.Click
        If DisplayLoaded(1) = True Then
            frmAnzK1.Close()
        Else
            frmAnzK1.Show()
        End If
    End Sub

    Public Sub mnuKanal2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKanal2.Click
        If DisplayLoaded(2) = True Then
            frmAnzK2.Close()
        Else
            frmAnzK2.Show()
        End If
    End Sub

    Public Sub mnuKanal3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKanal3.Click
        If DisplayLoaded(3) = True Then
            frmAnzK3.Close()
        Else
            frmAnzK3.Show()
        End If
    End Sub

    Public Sub mnuKanal4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKanal4.Click
        If DisplayLoaded(4) = True Then
            frmAnzK4.Close()
        Else
            frmAnzK4.Show()
        End If
    End Sub

    Public Sub mnuKanal5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKanal5.Click
        If DisplayLoaded(5) = True Then
            frmAnzK5.Close()
        Else
            frmAnzK5.Show()
        End If
    End Sub

    Public Sub mnuKanal6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKanal6.Click
        If DisplayLoaded(6) = True Then
            frmAnzK6.Close()
        Else
            frmAnzK6.Show()
        End If
    End Sub

    Private Sub mnuDisplayKonfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayKonfig.Click
        frmAnzKonfig.Oeffnen(DisplayKonfKanal, False)
    End Sub

    Private Sub mnuExcelKonfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExcelKonfig.Click
        frmExcel.Show()
    End Sub

    Private Sub mnuProzessor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProzessor.Click
        frmProzessor.MdiParent = Me             ' vor dem Fenster gesetzt: Mono macht ein geladenes Fenster nicht mehr zum MDI-Kind
        frmProzessor.Show()
    End Sub

    Private Sub mnuExcelStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExcelStart.Click
        ' Calls the Excel form's button handler directly with Nothing as the event argument, so
        ' that handler must not rely on e.
        frmExcel.cmdOpenExcel_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Speaks strTalkstring(Kanal) on a new BackgroundWorker. Kanal is expected to be 1 to 6, which
    ''' matches both the Select cases and the loop below.
    ''' </summary>
    Public Sub CreateTalkThread(ByVal Kanal As Byte)
        Dim i As Byte

        ' Only one phrase is spoken at a time across all channels. If any channel's worker is
        ' still marked busy, the request is dropped with the system asterisk sound instead of
        ' being queued.
        For i = 1 To 6
            If blnTalkthreadBusy(i) = True Then
                System.Media.SystemSounds.Asterisk.Play()
                Exit Sub
            End If
        Next

        If blnTalkthreadBusy(Kanal) = False Then
            ' The channel is marked busy before the worker starts, so a second request that
            ' arrives during startup is already refused. Speak clears the flag when it finishes.
            blnTalkthreadBusy(Kanal) = True
            SpeakThread(Kanal) = New ComponentModel.BackgroundWorker

            ' A fresh worker is created for each request. Each channel has its own DoWork method
            ' because the handler passes no channel argument to Speak.
            With SpeakThread(Kanal)
                Select Case Kanal
                    Case Is = 1
                        AddHandler .DoWork, AddressOf th_Speak_DoWork1
                    Case Is = 2
                        AddHandler .DoWork, AddressOf th_Speak_DoWork2
                    Case Is = 3
                        AddHandler .DoWork, AddressOf th_Speak_DoWork3
                    Case Is = 4
                        AddHandler .DoWork, AddressOf th_Speak_DoWork4
                    Case Is = 5
                        AddHandler .DoWork, AddressOf th_Speak_DoWork5
                    Case Is = 6
                        AddHandler .DoWork, AddressOf th_Speak_DoWork6
                End Select

                ' RunWorkerAsync returns at once, and Speak then runs on a thread-pool thread.
                If Not .IsBusy Then .RunWorkerAsync()
            End With
        End If
    End Sub

    Private Sub th_Speak_DoWork1(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Speak(1)
    End Sub

    Private Sub th_Speak_DoWork2(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Speak(2)
    End Sub

    Private Sub th_Speak_DoWork3(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Speak(3)
    End Sub

    Private Sub th_Speak_DoWork4(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Speak(4)
    End Sub

    Private Sub th_Speak_DoWork5(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Speak(5)
    End Sub

    Private Sub th_Speak_DoWork6(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Speak(6)
    End Sub

    ''' <summary>
    ''' Runs on the speech worker's thread. With SVSFDefault, SpVoice.Speak is synchronous, so the
    ''' cleanup below runs only after the phrase has been fully spoken.
    ''' </summary>
    Private Sub Speak(ByVal Kanal As Byte)
        Dim strKanalnr As String
        Dim objSpeech As New SpeechLib.SpVoice

        If NPGlobalKanal(Kanal).ToString = "N.C." Then
            strKanalnr = "not connected"
        Else
            strKanalnr = NPGlobalKanal(Kanal).ToString
        End If

        objSpeech.Speak(strTalkstring(Kanal), SpeechLib.SpeechVoiceSpeakFlags.SVSFDefault)
        'schließe Thread wenn ausgesprochen
        Select Case Kanal
            Case Is = 1
                RemoveHandler SpeakThread(1).DoWork, AddressOf th_Speak_DoWork1
            Case Is = 2
                RemoveHandler SpeakThread(2).DoWork, AddressOf th_Speak_DoWork2
            Case Is = 3
                RemoveHandler SpeakThread(3).DoWork, AddressOf th_Speak_DoWork3
            Case Is = 4
                RemoveHandler SpeakThread(4).DoWork, AddressOf th_Speak_DoWork4
            Case Is = 5
                RemoveHandler SpeakThread(5).DoWork, AddressOf th_Speak_DoWork5
            Case Is = 6
                RemoveHandler SpeakThread(6).DoWork, AddressOf th_Speak_DoWork6
        End Select

        ' The busy flag is cleared last, after the handler is removed and the worker disposed.
        ' Until then CreateTalkThread refuses new requests, so it cannot replace
        ' SpeakThread(Kanal) while this cleanup still uses it.
        SpeakThread(Kanal).Dispose()
        blnTalkthreadBusy(Kanal) = False
    End Sub

    ''' <summary>
    ''' Builds the phrase that Speak reads later and stores it in strTalkstring(Kanal) rather than
    ''' returning it. Example: Kanal 3 with the value "N.C." gives "channel 3: ", then
    ''' Trennzeichensetzen("not connected", "."), then a space. That trailing space remains when
    ''' Suffix is empty.
    ''' </summary>
    Public Sub CreateTalkString(ByVal Kanal As Byte, Optional ByVal Suffix As String = "")
        Dim strKanalnr As String

        If NPGlobalKanal(Kanal).ToString = "N.C." Then
            strKanalnr = "not connected"
        Else
            strKanalnr = NPGlobalKanal(Kanal).ToString
        End If

        strKanalnr = Trennzeichensetzen(strKanalnr, ".")
        strTalkstring(Kanal) = "channel " & Kanal.ToString & ": " & strKanalnr & " " & Suffix
    End Sub

    ''' <summary>
    ''' Nothing happens while the channel value compares equal to vbNullString. Otherwise the phrase
    ''' is rebuilt without a suffix and handed to CreateTalkThread, which can still drop it if
    ''' another channel is speaking.
    ''' </summary>
    Public Sub Sprich(ByVal Kanal As Byte)
        If NPGlobalKanal(Kanal) = vbNullString Then Exit Sub
        CreateTalkString(Kanal)
        CreateTalkThread(Kanal)
    End Sub

    ''' <summary>
    ''' Each speech toggle flips the menu check mark and writes the same value into blnSprich for
    ''' its channel, keeping the two equal. Channels 2 to 6 repeat this with their own index.
    ''' </summary>
    Public Sub mnuSpeechKanal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeechKanal1.Click
        If mnuSpeechKanal1.Checked = False Then
            mnuSpeechKanal1.Checked = True
            blnSprich(1) = True
        Else
            mnuSpeechKanal1.Checked = False
            blnSprich(1) = False
        End If
    End Sub

    Public Sub mnuSpeechKanal2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeechKanal2.Click
        If mnuSpeechKanal2.Checked = False Then
            mnuSpeechKanal2.Checked = True
            blnSprich(2) = True
        Else
            mnuSpeechKanal2.Checked = False
            blnSprich(2) = False
        End If
    End Sub

    Public Sub mnuSpeechKanal3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeechKanal3.Click
        If mnuSpeechKanal3.Checked = False Then
            mnuSpeechKanal3.Checked = True
            blnSprich(3) = True
        Else
            mnuSpeechKanal3.Checked = False
            blnSprich(3) = False
        End If
    End Sub

    Public Sub mnuSpeechKanal4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeechKanal4.Click
        If mnuSpeechKanal4.Checked = False Then
            mnuSpeechKanal4.Checked = True
            blnSprich(4) = True
        Else
            mnuSpeechKanal4.Checked = False
            blnSprich(4) = False
        End If
    End Sub

    Public Sub mnuSpeechKanal5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeechKanal5.Click
        If mnuSpeechKanal5.Checked = False Then
            mnuSpeechKanal5.Checked = True
            blnSprich(5) = True
        Else
            mnuSpeechKanal5.Checked = False
            blnSprich(5) = False
        End If
    End Sub

    Public Sub mnuSpeechKanal6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeechKanal6.Click
        If mnuSpeechKanal6.Checked = False Then
            mnuSpeechKanal6.Checked = True
            blnSprich(6) = True
        Else
            mnuSpeechKanal6.Checked = False
            blnSprich(6) = False
        End If
    End Sub


    Private Sub mnuKeyboardKonfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKeyboardKonfig.Click
        frmKeyKonfig.Show()
    End Sub

    ''' <summary>
    ''' Works like the speech toggles, but then copies blnKeyboardEnable into blnKeyboardEnableTemp
    ''' and sets optKanalKeyUpdateRequest. The copy comes first, so both arrays already agree by the
    ''' time the flag is True.
    ''' </summary>
    Public Sub mnuKeyKanal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKeyKanal1.Click
        If mnuKeyKanal1.Checked = False Then
            mnuKeyKanal1.Checked = True
            blnKeyboardEnable(1) = True
        Else
            mnuKeyKanal1.Checked = False
            blnKeyboardEnable(1) = False
        End If
        blnKeyboardEnableTemp(1) = blnKeyboardEnable(1)
        optKanalKeyUpdateRequest = True
    End Sub

    Public Sub mnuKeyKanal2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKeyKanal2.Click
        If mnuKeyKanal2.Checked = False Then
            mnuKeyKanal2.Checked = True
            blnKeyboardEnable(2) = True
        Else
            mnuKeyKanal2.Checked = False
            blnKeyboardEnable(2) = False
        End If
        blnKeyboardEnableTemp(2) = blnKeyboardEnable(2)
        optKanalKeyUpdateRequest = True
    End Sub

    Public Sub mnuKeyKanal3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKeyKanal3.Click
        If mnuKeyKanal3.Checked = False Then
            mnuKeyKanal3.Checked = True
            blnKeyboardEnable(3) = True
        Else
            mnuKeyKanal3.Checked = False
            blnKeyboardEnable(3) = False
        End If
        blnKeyboardEnableTemp(3) = blnKeyboardEnable(3)
        optKanalKeyUpdateRequest = True
    End Sub

    Public Sub mnuKeyKanal4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKeyKanal4.Click
        If mnuKeyKanal4.Checked = False Then
            mnuKeyKanal4.Checked = True
            blnKeyboardEnable(4) = True
        Else
            mnuKeyKanal4.Checked = False
            blnKeyboardEnable(4) = False
        End If
        blnKeyboardEnableTemp(4) = blnKeyboardEnable(4)
        optKanalKeyUpdateRequest = True
    End Sub

    Public Sub mnuKeyKanal5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKeyKanal5.Click
        If mnuKeyKanal5.Checked = False Then
            mnuKeyKanal5.Checked = True
            blnKeyboardEnable(5) = True
        Else
            mnuKeyKanal5.Checked = False
            blnKeyboardEnable(5) = False
        End If
        blnKeyboardEnableTemp(5) = blnKeyboardEnable(5)
        optKanalKeyUpdateRequest = True
    End Sub

    Public Sub mnuKeyKanal6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKeyKanal6.Click
        If mnuKeyKanal6.Checked = False Then
            mnuKeyKanal6.Checked = True
            blnKeyboardEnable(6) = True
        Else
            mnuKeyKanal6.Checked = False
            blnKeyboardEnable(6) = False
        End If
        blnKeyboardEnableTemp(6) = blnKeyboardEnable(6)
        optKanalKeyUpdateRequest = True
    End Sub

    ''' <summary>
    ''' The clipboard toggles only keep the check mark and blnClipboardEnable equal. Unlike the
    ''' keyboard and file toggles, they set no Temp copy and no request flag.
    ''' </summary>
    Public Sub mnuClbKanal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClbKanal1.Click
        If mnuClbKanal1.Checked = False Then
            mnuClbKanal1.Checked = True
            blnClipboardEnable(1) = True
        Else
            mnuClbKanal1.Checked = False
            blnClipboardEnable(1) = False
        End If
    End Sub

    Public Sub mnuClbKanal2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClbKanal2.Click
        If mnuClbKanal2.Checked = False Then
            mnuClbKanal2.Checked = True
            blnClipboardEnable(2) = True
        Else
            mnuClbKanal2.Checked = False
            blnClipboardEnable(2) = False
        End If
    End Sub

    Public Sub mnuClbKanal3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClbKanal3.Click
        If mnuClbKanal3.Checked = False Then
            mnuClbKanal3.Checked = True
            blnClipboardEnable(3) = True
        Else
            mnuClbKanal3.Checked = False
            blnClipboardEnable(3) = False
        End If
    End Sub

    Public Sub mnuClbKanal4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClbKanal4.Click
        If mnuClbKanal4.Checked = False Then
            mnuClbKanal4.Checked = True
            blnClipboardEnable(4) = True
        Else
            mnuClbKanal4.Checked = False
            blnClipboardEnable(4) = False
        End If
    End Sub

    Public Sub mnuClbKanal5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClbKanal5.Click
        If mnuClbKanal5.Checked = False Then
            mnuClbKanal5.Checked = True
            blnClipboardEnable(5) = True
        Else
            mnuClbKanal5.Checked = False
            blnClipboardEnable(5) = False
        End If
    End Sub

    Public Sub mnuClbKanal6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClbKanal6.Click
        If mnuClbKanal6.Checked = False Then
            mnuClbKanal6.Checked = True
            blnClipboardEnable(6) = True
        Else
            mnuClbKanal6.Checked = False
            blnClipboardEnable(6) = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the keyboard toggles, using blnFileEnable, blnFileEnableTemp and
    ''' optKanalFileUpdateRequest.
    ''' </summary>
    Public Sub mnuFileKanal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileKanal1.Click
        If mnuFileKanal1.Checked = False Then
            mnuFileKanal1.Checked = True
            blnFileEnable(1) = True
        Else
            mnuFileKanal1.Checked = False
            blnFileEnable(1) = False
        End If
        blnFileEnableTemp(1) = blnFileEnable(1)
        optKanalFileUpdateRequest = True
    End Sub

    Public Sub mnuFileKanal2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileKanal2.Click
        If mnuFileKanal2.Checked = False Then
            mnuFileKanal2.Checked = True
            blnFileEnable(2) = True
        Else
            mnuFileKanal2.Checked = False
            blnFileEnable(2) = False
        End If
        blnFileEnableTemp(2) = blnFileEnable(2)
        optKanalFileUpdateRequest = True
    End Sub

    Public Sub mnuFileKanal3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileKanal3.Click
        If mnuFileKanal3.Checked = False Then
            mnuFileKanal3.Checked = True
            blnFileEnable(3) = True
        Else
            mnuFileKanal3.Checked = False
            blnFileEnable(3) = False
        End If
        blnFileEnableTemp(3) = blnFileEnable(3)
        optKanalFileUpdateRequest = True
    End Sub

    Public Sub mnuFileKanal4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileKanal4.Click
        If mnuFileKanal4.Checked = False Then
            mnuFileKanal4.Checked = True
            blnFileEnable(4) = True
        Else
            mnuFileKanal4.Checked = False
            blnFileEnable(4) = False
        End If
        blnFileEnableTemp(4) = blnFileEnable(4)
        optKanalFileUpdateRequest = True
    End Sub

    Public Sub mnuFileKanal5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileKanal5.Click
        If mnuFileKanal5.Checked = False Then
            mnuFileKanal5.Checked = True
            blnFileEnable(5) = True
        Else
            mnuFileKanal5.Checked = False
            blnFileEnable(5) = False
        End If
        blnFileEnableTemp(5) = blnFileEnable(5)
        optKanalFileUpdateRequest = True
    End Sub

    Public Sub mnuFileKanal6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileKanal6.Click
        If mnuFileKanal6.Checked = False Then
            mnuFileKanal6.Checked = True
            blnFileEnable(6) = True
        Else
            mnuFileKanal6.Checked = False
            blnFileEnable(6) = False
        End If
        blnFileEnableTemp(6) = blnFileEnable(6)
        optKanalFileUpdateRequest = True
    End Sub

    Private Sub mnuFileKonfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileKonfig.Click
        frmFileKonfig.Show()
    End Sub

    Private Sub mnuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo.Click
        About.Show()
    End Sub

    ''' <summary>
    ''' DrehzahlLoaded(1) decides whether frmDreS1 is closed or shown; mnuSensor2_Click does the
    ''' same with index 2 and frmDreS2.
    ''' </summary>
    Public Sub mnuSensor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSensor1.Click
        If DrehzahlLoaded(1) = True Then
            frmDreS1.Close()
        Else
            frmDreS1.Show()
        End If
    End Sub

    Public Sub mnuSensor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSensor2.Click
        If DrehzahlLoaded(2) = True Then
            frmDreS2.Close()
        Else
            frmDreS2.Show()
        End If
    End Sub

    Private Sub mnuDrehzahlKonfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrehzahlKonfig.Click
        frmDreKonfig.Show()
    End Sub

    ''' <summary>
    ''' Only calls XMLReader and catches nothing, so load errors reach the caller; for mnuOpen_Click
    ''' that is its Try block.
    ''' </summary>
    Public Sub OpenFile(ByVal FilePath As String)
        XMLReader(FilePath)
    End Sub

    ''' <summary>
    ''' Saves the configuration to a file picked in SaveFileDialog1. The dialog title, filter and
    ''' default name come from strMDIMain entries 143, 144 and 149. When a path was used before, the
    ''' dialog offers that path instead of the default name.
    ''' </summary>
    Private Sub mnuSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeichern.Click
        Dim strPfadtemp As String
        Dim result As DialogResult

        With SaveFileDialog1
            .Title = strMDIMain(143)
            .ShowHelp = False
            .Filter = strMDIMain(144)
            .AddExtension = True
            If strConfSavePath <> String.Empty Then
                .FileName = strConfSavePath
            Else
                .FileName = strMDIMain(149)
            End If
            result = .ShowDialog
        End With

        If result = DialogResult.OK Then
            strPfadtemp = SaveFileDialog1.FileName

            strConfSavePath = strPfadtemp
            Dim FileInfo As New System.IO.FileInfo(strConfSavePath)
            ' FileInfo.Name keeps only the file name without folders, and that name goes into the
            ' window title. It is empty only when the path ends in a separator, in which case the
            ' plain title is used.
            NameOhnePath = FileInfo.Name
            If NameOhnePath <> String.Empty Then
                Me.Text = "GalnoRix Interface - " & NameOhnePath
            Else
                Me.Text = "GalnoRix Interface"
            End If

            ' Any exception during the wait or the write ends the save with a message, and the
            ' window title has already been changed to the new name.
            Try
                ' StartTime is taken before the flag is set, so the time limit covers the whole
                ' wait.
                Dim StartTime As Long = Now.Ticks
                Dim TimeOut As Integer = 1000

                ' The loop waits until other code resets SkipChannelRead to False or the time
                ' limit passes; nothing in this method resets the flag.
                SkipChannelRead = True

                While SkipChannelRead = True
                    ' A tick is 100 ns, so 10000 ticks make 1 ms, and 1000 × 10000 = 10,000,000
                    ' ticks, about one second. The flag is checked every 100 ms, giving at most
                    ' about ten passes. XMLWriter runs in either case, and the wait happens on the
                    ' UI thread.
                    If Now.Ticks > StartTime + (TimeOut * 10000) Then Exit While
                    Thread.Sleep(100)
                End While

                XMLWriter(strConfSavePath)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads a configuration chosen in OpenFileDialog1, with the title, filter and default name
    ''' taken from strMDIMain entries 145, 146 and 150. Unlike saving, this does not change the
    ''' window title.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Dim strPfadtemp As String
        Dim result As DialogResult
        With OpenFileDialog1
            .Title = strMDIMain(145)
            .ShowHelp = False
            .Filter = strMDIMain(146)
            If strConfSavePath <> String.Empty Then
                .FileName = strConfSavePath
            Else
                .FileName = strMDIMain(150)
            End If
            result = .ShowDialog
        End With

        If result = DialogResult.OK Then
            strPfadtemp = OpenFileDialog1.FileName

            strConfSavePath = strPfadtemp
            Dim FileInfo As New System.IO.FileInfo(strConfSavePath)
            NameOhnePath = FileInfo.Name

            ' Every listed configuration and tool window that is open is closed before the file is
            ' read, each guarded by its own loaded flag. frmWiFiSettings is the one exception: it
            ' is tested with IsHandleCreated instead.
            If IsfrmSystemstatusLoaded Then frmSystemstatus.Close()
            If IsfrmProzessorLoaded Then frmProzessor.Close()
            If blnKeyKonfLoaded Then frmKeyKonfig.Close()
            If blnFileKonfLoaded Then frmFileKonfig.Close()
            If IsfrmExcelLoaded Then frmExcel.Close()
            If IsfrmAnzKonfigLoaded Then frmAnzKonfig.Close()
            If IsfrmDreKonfigLoaded Then frmDreKonfig.Close()
            If IsfrmOberschlittenLoaded Then frmOberschlitten.Close()
            If IsfrmQuadraturAdapterLoaded Then frmQuadraturAdapter.Close()
            If IsfrmBIN6AdapterLoaded Then frmBIN6Adapter.Close()
            If IsfrmIgagingAdapterLoaded Then frm21BITAdapter.Close()
            If IsfrmCameraLoaded Then frmCamera.Close()
            If IsfrmIOLoaded Then frmIO.Close()
            If IsfrmIOOutputControlLoaded Then frmIOOutputControl.Close()
            If IsfrmPantographLoaded Then frmPantograph.Close()
            If frmWiFiSettings.IsHandleCreated Then frmWiFiSettings.Close()
            If IsfrmAboutLoaded Then About.Close()

            ' A failed load is reported with a message; strConfSavePath already points to the
            ' chosen file.
            Try
                OpenFile(strConfSavePath)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub mnuUSBverbinden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUSBverbinden.Click
        ' Returns at once while InitialisierenSys is already running. Otherwise ExitThread is
        ' cleared, which also lets the sampling loop in th_Sample_DoWork keep going.
        If InitialisierenSysBusy Then Exit Sub

        ExitThread = False
        Thread.Sleep(100)

        ' When USBThread is already busy, nothing is started and InitialisierenSys is not called.
        ' On the normal path the three sleeps hold the UI thread for about 300 ms in total.
        If Not USBThread.IsBusy Then
            USBThread.RunWorkerAsync()

            Thread.Sleep(100)
            ' Or is not short-circuit, so both operands are evaluated, and a WiFi link on its own
            ' is enough to start initialisation.
            If USB.Fehler = 0 Or WifiConnected Then
                If Me.InvokeRequired Then
                    Dim d As New dlgInvoke(AddressOf InitialisierenSys)
                    Me.BeginInvoke(d)
                Else
                    InitialisierenSys()
                End If
            End If
        End If

        Thread.Sleep(100)
    End Sub

    Private Sub mnuHilfe1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHilfe1.Click
        MsgBox(strSystem(1))
    End Sub

    ''' <summary>
    ''' Toggles zero-on-capture for channel 1 and mirrors it into item 0 of frmIO.clbAutoZero. That
    ''' list is zero-based, so channel 2 below maps to item 1.
    ''' </summary>
    Public Sub mnuZeroOnCaptureK1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZeroOnCaptureK1.Click
        If mnuZeroOnCaptureK1.Checked = False Then
            mnuZeroOnCaptureK1.Checked = True
            blnZeroOnCapture(1) = True
        Else
            mnuZeroOnCaptureK1.Checked = False
            blnZeroOnCapture(1) = False
        End If
        frmIO.clbAutoZero.SetItemChecked(0, blnZeroOnCapture(1))
    End Sub

    Public Sub mnuZeroOnCaptureK2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZeroOnCaptureK2.Click
        If mnuZeroOnCaptureK2.Checked = False Then
            mnuZeroOnCaptureK2.Checked = True
            blnZeroOnCapture(2) = True
        Else
            mnuZeroOnCaptureK2.Checked = False
            blnZeroOnCapture(2) = False
        End If
        frmIO.clbAutoZero.SetItemChecked(1, blnZeroOnCapture(2))
    End Sub

#End Region

End Class
