Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Management

Imports Office = Microsoft.Office.Core
Imports Excel = Microsoft.Office.Interop.Excel

Partial Class MDIMain
    Inherits System.Windows.Forms.Form

#Region "All Menu Items Textstring Loader"
    ''' <summary>
    ''' Each channel handler flips its own menu tick and the matching blnZeroOnCapture entry, so the
    ''' two never disagree after a click.
    ''' </summary>
    Public Sub mnuZeroOnCaptureK3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZeroOnCaptureK3.Click
        If mnuZeroOnCaptureK3.Checked = False Then
            mnuZeroOnCaptureK3.Checked = True
            Variable.blnZeroOnCapture(3) = True
        Else
            mnuZeroOnCaptureK3.Checked = False
            Variable.blnZeroOnCapture(3) = False
        End If
        ' Menu channels start at 1 and the checklist items start at 0, so channel 3 is item 2.
        ' This keeps the menu and frmIO showing the same state.
        frmIO.clbAutoZero.SetItemChecked(2, Variable.blnZeroOnCapture(3))
    End Sub


    Public Sub mnuZeroOnCaptureK4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZeroOnCaptureK4.Click
        If mnuZeroOnCaptureK4.Checked = False Then
            mnuZeroOnCaptureK4.Checked = True
            Variable.blnZeroOnCapture(4) = True
        Else
            mnuZeroOnCaptureK4.Checked = False
            Variable.blnZeroOnCapture(4) = False
        End If
        frmIO.clbAutoZero.SetItemChecked(3, Variable.blnZeroOnCapture(4))
    End Sub


    Public Sub mnuZeroOnCaptureK5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZeroOnCaptureK5.Click
        If mnuZeroOnCaptureK5.Checked = False Then
            mnuZeroOnCaptureK5.Checked = True
            Variable.blnZeroOnCapture(5) = True
        Else
            mnuZeroOnCaptureK5.Checked = False
            Variable.blnZeroOnCapture(5) = False
        End If
        frmIO.clbAutoZero.SetItemChecked(4, Variable.blnZeroOnCapture(5))
    End Sub


    Public Sub mnuZeroOnCaptureK6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZeroOnCaptureK6.Click
        If mnuZeroOnCaptureK6.Checked = False Then
            mnuZeroOnCaptureK6.Checked = True
            Variable.blnZeroOnCapture(6) = True
        Else
            mnuZeroOnCaptureK6.Checked = False
            Variable.blnZeroOnCapture(6) = False
        End If
        frmIO.clbAutoZero.SetItemChecked(5, Variable.blnZeroOnCapture(6))
    End Sub

    ''' <summary>
    ''' Every caption comes from strMDIMain by fixed index. The indices have gaps and are not in
    ''' menu order, so a change to the string table must keep each index matched to its item.
    ''' </summary>
    Public Sub InsertStrings()
        Me.mnuDatei.Text = Variable.strMDIMain(1)
        Me.mnuInput.Text = Variable.strMDIMain(2)
        Me.mnuProzessor.Text = Variable.strMDIMain(3)
        Me.mnuOutput.Text = Variable.strMDIMain(4)
        Me.mnuAnzeige.Text = Variable.strMDIMain(5)
        Me.mnuDrehzahlmesser.Text = Variable.strMDIMain(6)
        Me.mnuCNC.Text = Variable.strMDIMain(7)
        Me.mnuHilfe.Text = Variable.strMDIMain(8)
        Me.mnuCamera.Text = Variable.strMDIMain(9)

        Me.mnuOpen.Text = Variable.strMDIMain(13)
        Me.mnuSpeichern.Text = Variable.strMDIMain(14)
        Me.mnuSchliessen.Text = Variable.strMDIMain(15)

        Me.mnuWifiTCPClient.Text = Variable.strMDIMain(19)
        Me.mnuUSBverbinden.Text = Variable.strMDIMain(20)
        Me.mnuInitialisieren.Text = Variable.strMDIMain(21)
        Me.mnuInputKonfig.Text = Variable.strMDIMain(22)
        Me.mnuVirtualInterface.Text = Variable.strMDIMain(23)

        Me.mnuWifiDisableUSB.Text = Variable.strMDIMain(30)

        Me.mnuKeyboard.Text = Variable.strMDIMain(34)
        Me.mnuClipboard.Text = Variable.strMDIMain(35)
        Me.mnuFileOutput.Text = Variable.strMDIMain(36)
        Me.mnuExcel.Text = Variable.strMDIMain(37)
        Me.mnuSpeech.Text = Variable.strMDIMain(38)
        Me.mnuAutoCapture.Text = Variable.strMDIMain(39)

        Me.mnuKanal1.Text = Variable.strMDIMain(43)
        Me.mnuKanal2.Text = Variable.strMDIMain(44)
        Me.mnuKanal3.Text = Variable.strMDIMain(45)
        Me.mnuKanal4.Text = Variable.strMDIMain(46)
        Me.mnuKanal5.Text = Variable.strMDIMain(47)
        Me.mnuKanal6.Text = Variable.strMDIMain(48)
        Me.mnuOberschlitten.Text = Variable.strMDIMain(49)

        Me.mnuDisplayKonfig.Text = Variable.strMDIMain(50)
        Me.mnuDisplayBedienfeld.Text = Variable.strMDIMain(51)

        Me.mnuSensor1.Text = Variable.strMDIMain(54)
        Me.mnuSensor2.Text = Variable.strMDIMain(55)

        Me.mnuDrehzahlKonfig.Text = Variable.strMDIMain(56)

        Me.mnuReferenz.Text = Variable.strMDIMain(61)
        Me.mnuMach3.Text = Variable.strMDIMain(62)
        Me.mnuCSVImport.Text = Variable.strMDIMain(60)
        Me.mnuExcellon.Text = Variable.strMDIMain(63)
        Me.mnuLinearesMuster.Text = Variable.strMDIMain(64)
        Me.mnuKreismuster.Text = Variable.strMDIMain(65)
        Me.mnuKegelberechnung.Text = Variable.strMDIMain(66)
        Me.mnuMidpointFinder.Text = Variable.strMDIMain(67)
        Me.mnuCircleCenterFinder.Text = Variable.strMDIMain(68)
        Me.mnuMeasurAngle.Text = Variable.strMDIMain(170)
        Me.mnuMeasurLength.Text = Variable.strMDIMain(171)
        Me.mnuPantograph.Text = Variable.strMDIMain(175)

        Me.mnuCamera.Text = Variable.strMDIMain(69)
        Me.mnuBackground.Text = Variable.strMDIMain(70)

        Me.mnuShortCuts.Text = Variable.strMDIMain(172)
        Me.mnuEnableShortCuts.Text = Variable.strMDIMain(173)

        Me.mnuSpeechRecognition.Text = Variable.strMDIMain(195)
        Me.mnuEmulator.Text = Variable.strMDIMain(174)

        Me.mnuHilfe1.Text = Variable.strMDIMain(71)
        Me.mnuInfo.Text = Variable.strMDIMain(72)

        Me.mnuKeyKanal1.Text = Variable.strMDIMain(73)
        Me.mnuKeyKanal2.Text = Variable.strMDIMain(74)
        Me.mnuKeyKanal3.Text = Variable.strMDIMain(75)
        Me.mnuKeyKanal4.Text = Variable.strMDIMain(76)
        Me.mnuKeyKanal5.Text = Variable.strMDIMain(77)
        Me.mnuKeyKanal6.Text = Variable.strMDIMain(78)
        Me.mnuKeyboardKonfig.Text = Variable.strMDIMain(79)

        Me.mnuClbKanal1.Text = Variable.strMDIMain(84)
        Me.mnuClbKanal2.Text = Variable.strMDIMain(85)
        Me.mnuClbKanal3.Text = Variable.strMDIMain(86)
        Me.mnuClbKanal4.Text = Variable.strMDIMain(87)
        Me.mnuClbKanal5.Text = Variable.strMDIMain(88)
        Me.mnuClbKanal6.Text = Variable.strMDIMain(89)

        Me.mnuFileKanal1.Text = Variable.strMDIMain(94)
        Me.mnuFileKanal2.Text = Variable.strMDIMain(95)
        Me.mnuFileKanal3.Text = Variable.strMDIMain(96)
        Me.mnuFileKanal4.Text = Variable.strMDIMain(97)
        Me.mnuFileKanal5.Text = Variable.strMDIMain(98)
        Me.mnuFileKanal6.Text = Variable.strMDIMain(99)
        Me.mnuFileKonfig.Text = Variable.strMDIMain(100)

        Me.mnuExcelStart.Text = Variable.strMDIMain(105)
        Me.mnuExcelKonfig.Text = Variable.strMDIMain(106)

        Me.mnuSpeechKanal1.Text = Variable.strMDIMain(111)
        Me.mnuSpeechKanal2.Text = Variable.strMDIMain(112)
        Me.mnuSpeechKanal3.Text = Variable.strMDIMain(113)
        Me.mnuSpeechKanal4.Text = Variable.strMDIMain(114)
        Me.mnuSpeechKanal5.Text = Variable.strMDIMain(115)
        Me.mnuSpeechKanal6.Text = Variable.strMDIMain(116)

        Me.mnuZeroOnCaptureK1.Text = Variable.strMDIMain(121)
        Me.mnuZeroOnCaptureK2.Text = Variable.strMDIMain(122)
        Me.mnuZeroOnCaptureK3.Text = Variable.strMDIMain(123)
        Me.mnuZeroOnCaptureK4.Text = Variable.strMDIMain(124)
        Me.mnuZeroOnCaptureK5.Text = Variable.strMDIMain(125)
        Me.mnuZeroOnCaptureK6.Text = Variable.strMDIMain(126)
        Me.OpenTSMItem.Text = Variable.strMDIMain(162)
        Me.InitilizeTSMItem.Text = Variable.strMDIMain(163)
        Me.CloseTSMItem.Text = Variable.strMDIMain(164)
        Me.tsslblSpeechRecognition.Text = Variable.strMDIMain(190)

    End Sub
#End Region

#Region "Speed Icon Tooltips"
    Private Sub lblK1Icon_MouseHover(ByVal sender As Object, _
     ByVal e As EventArgs) Handles lblK1Icon.MouseHover
        ' A zero rate means nothing has been measured yet, so no tooltip is shown. The tooltip
        ' appears 17 px left of and 1 px above the cursor and closes after 1500 ms.
        If Variable.decSuccessTransferZeitDifferenz(1) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(1).ToString & " / Sec", _
                                      Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK2Icon_MouseHover(ByVal sender As Object, _
     ByVal e As EventArgs) Handles lblK2Icon.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(2) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(2).ToString & " / Sec", _
                                      Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK3Icon_MouseHover(ByVal sender As Object, _
     ByVal e As EventArgs) Handles lblK3Icon.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(3) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(3).ToString & " / Sec", _
                                      Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK4Icon_MouseHover(ByVal sender As Object, _
     ByVal e As EventArgs) Handles lblK4Icon.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(4) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(4).ToString & " / Sec", _
                                      Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK5Icon_MouseHover(ByVal sender As Object, _
     ByVal e As EventArgs) Handles lblK5Icon.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(5) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(5).ToString & " / Sec", _
                                      Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK6Icon_MouseHover(ByVal sender As Object, _
     ByVal e As EventArgs) Handles lblK6Icon.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(6) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(6).ToString & " / Sec", _
                                      Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

#End Region

    Private Sub mnuMach3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMach3.Click
        frmMach3.Show()
    End Sub

    ''' <summary>
    ''' The channel label and its icon show the same rate tooltip, so hovering either one gives the
    ''' same result.
    ''' </summary>
    Private Sub lblK1_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblK1.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(1) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(1).ToString & " / Sec", _
                                             Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK2_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblK2.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(2) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(2).ToString & " / Sec", _
                                             Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)

    End Sub

    Private Sub lblK3_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblK3.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(3) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(3).ToString & " / Sec", _
                                             Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK4_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblK4.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(4) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(4).ToString & " / Sec", _
                                             Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK5_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblK5.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(5) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(5).ToString & " / Sec", _
                                             Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub lblK6_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblK6.MouseHover
        If Variable.decSuccessTransferZeitDifferenz(6) <> 0D Then ToolTip1.Show(Variable.decSuccessTransferZeitDifferenz(6).ToString & " / Sec", _
                                             Me, Me.PointToClient(MousePosition).X - (17), Me.PointToClient(MousePosition).Y - (1), 1500)
    End Sub

    Private Sub mnuDisplayBedienfeld_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDisplayBedienfeld.Click

        frmCP.Show()

    End Sub

    Private Sub mnuVirtualInterface_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVirtualInterface.Click
        ' EmulatorMode is set before the form is shown, so the emulator form sees it during its
        ' load.
        Variable.EmulatorMode = True
        frmEmulator.Show()
    End Sub

#Region "CNC - Menu"
    Private Sub mnuExcellon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExcellon.Click

        With Me.OpenFileDialog1
            .Title = Variable.strMDIMain(155)
            .ShowHelp = False
            .Filter = Variable.strMDIMain(156)
            ' The dialog starts at the last configuration save path if one exists, and otherwise
            ' at the localized default name.
            If Variable.strConfSavePath <> String.Empty Then
                .FileName = Variable.strConfSavePath
            Else
                .FileName = Variable.strMDIMain(157)
            End If

        End With

        Dim DR As DialogResult = Me.OpenFileDialog1.ShowDialog

        ' A cancelled dialog leaves strExcellonFilePath and the loaded holes unchanged.
        If DR <> Windows.Forms.DialogResult.OK Then Exit Sub
        Variable.strExcellonFilePath = Me.OpenFileDialog1.FileName
        Dim ResultInfo As New FileInfo(Variable.strExcellonFilePath)
        ' Only the file name, without its folder, goes into the point collection title.
        Variable.ExcellonNameOhnePath = ResultInfo.Name
        Try
            ' TextFileReader's result goes straight into ExcellonReader, which sets NumberOfHoles
            ' that is tested next.
            Excellon.ExcellonReader(Excellon.TextFileReader(Variable.strExcellonFilePath))
            ' A file with no holes opens no point collection. Only the control panel is refreshed,
            ' and only if it is loaded.
            If Variable.NumberOfHoles = 0 Then
                MsgBox(Variable.strMDIMain(158), MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground)

                If Variable.IsfrmCPLoaded Then
                    frmCP.FormUpdate()
                End If
            Else
                ' Any open point collection is closed first, so Show below creates it again with
                ' the new file's title and data.
                If Variable.IsfrmPointCollectionLoaded Then
                    frmPointCollection.Close()
                End If

                Variable.EnableScale = True
                Variable.frmPointCollectionText = Variable.strfrmPointCollection(1) & " - " & Variable.ExcellonNameOhnePath
                ' EnableScale, the title text and DataType must be set before Show, because the
                ' form reads them while loading.
                Variable.DataType = 1
                frmPointCollection.Show()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground)
        End Try

    End Sub

    Private Sub mnuLinearesMuster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLinearesMuster.Click

        frmLineHole.Show()

    End Sub

    Private Sub mnuKreismuster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuKreismuster.Click

        frmBoltHoleCircle.Show()

    End Sub

    Private Sub mnuKegelberechnung_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuKegelberechnung.Click
        frmConeCalculator.Show()
    End Sub

    Private Sub mnuMidpointFinder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMidpointFinder.Click

        frmMidPointFinder.Show()

    End Sub
    Private Sub mnuCircleCenterFinder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCircleCenterFinder.Click

        frmCircleCenterFinder.Show()

    End Sub

    Private Sub mnuOberschlitten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOberschlitten.Click

        With frmOberschlitten
            ' Top and Left are applied only with a Manual start position; any other setting would
            ' override the placement at 0,0.
            .StartPosition = FormStartPosition.Manual
            .Top = 0
            .Left = 0
            .Show()

        End With
    End Sub

    Private Sub mnuAutoCapture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAutoCapture.Click
        frmAutoCapture.Show()

    End Sub


#End Region

#Region "Display - Menu"
    Private Sub mnuOnScreenKeyboard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOnScreenKeyboard.Click
        frmKeyboard.Show()
    End Sub

#End Region

#Region "Input - Menu"
    Private Sub mnuCSVImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCSVImport.Click

        ' The import handler on frmPointCollection is called directly with this form as sender, so
        ' the import runs without a click on that form.
        frmPointCollection.cmdImport_Click(Me, e)

    End Sub

    Private Sub mnuIO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuIO.Click

        frmIO.Show()
        ' Activate brings frmIO to the front when it was already open, because Show alone does
        ' not.
        frmIO.Activate()

    End Sub

    Private Sub mnuCamera_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCamera.Click

        ' The camera form is opened through a worker and then marshalled back, rather than shown
        ' directly from the click.
        Dim backgroundWorker1 As New System.ComponentModel.BackgroundWorker

        AddHandler backgroundWorker1.DoWork, AddressOf InvokeOpenCameraForm
        If Not backgroundWorker1.IsBusy Then
            backgroundWorker1.RunWorkerAsync()
        End If
        backgroundWorker1.Dispose()

    End Sub
    Delegate Sub dlgOpenCameraForm()
    Private Sub InvokeOpenCameraForm(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' DoWork runs on a thread-pool thread, so InvokeRequired is normally true here and the
        ' form is created through BeginInvoke on the UI thread. Showing a form from the worker
        ' thread would tie it to a thread with no message loop.
        If Me.InvokeRequired Then
            'We need to do an invoke to protect the UI 
            Dim Update As New dlgOpenCameraForm(AddressOf OpenCameraForm)
            ' BeginInvoke queues the call and returns at once, so the worker finishes without
            ' waiting for the camera form to open.
            Me.BeginInvoke(Update)
        Else
            'Call the update directly
            OpenCameraForm()
        End If
    End Sub

    Private Sub OpenCameraForm()
        With frmCamera
            .Show()
            .Activate()
        End With
    End Sub

#End Region

#Region "Registry Functions"

    ''' <summary>
    ''' All settings live under HKLM\Software\GalnoRix as the strings "0" or "1". OpenSubKey
    ''' returns Nothing when the key is absent or cannot be opened. The resulting exception is
    ''' caught and nothing is written.
    ''' </summary>
    Public Sub ShowMessageSetRegistry(Optional ByVal Show As Boolean = True)
        Try
            Dim RegistryKey As Microsoft.Win32.RegistryKey
            RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix", True)
            Select Case Show
                Case False
                    RegistryKey.SetValue("ShowMessage", "0")
                Case True
                    RegistryKey.SetValue("ShowMessage", "1")
            End Select
            RegistryKey.Close()
        Catch
        End Try

    End Sub

    Public Sub EmulatorEnabledSetRegistry(Optional ByVal Enabled As Boolean = True)
        Try
            Dim RegistryKey As Microsoft.Win32.RegistryKey
            RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix", True)
            Select Case Enabled
                Case False
                    RegistryKey.SetValue("EmulatorEnabled", "0")
                Case True
                    RegistryKey.SetValue("EmulatorEnabled", "1")
            End Select
            RegistryKey.Close()
        Catch
        End Try

    End Sub
    Public Sub WifiSamplePauseSetRegistry(Optional ByVal Pause_ms As Byte = 15)
        Try
            Dim RegistryKey As Microsoft.Win32.RegistryKey
            RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix", True)
            ' Byte limits the input to 0..255, and anything above 100 is stored as 100. For
            ' example, 150 is written as "100".
            If Pause_ms > 100 Then Pause_ms = 100
            RegistryKey.SetValue("WifiSamplePause", Pause_ms.ToString)
            RegistryKey.Close()
        Catch
        End Try
    End Sub

    Public Sub ShowWifiSetRegistry(Optional ByVal Enabled As Boolean = False)
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix", True)
                Select Case Enabled
                    Case False
                        RegistryKey.SetValue("ShowWifi", "0")
                    Case True
                        ' A second, read-only handle is used only to compare the stored text, so
                        ' the value is rewritten only when it differs.
                        Using Reg As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix")
                            If (Reg.GetValue("ShowWifi") <> "770") Then RegistryKey.SetValue("ShowWifi", "770")
                        End Using
                End Select
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 255 means "no usable value". Stored values are capped at 100, so 255 cannot be confused with
    ''' a real pause. A missing key, a missing value, non-numeric text or a number above 255 all
    ''' fail Byte.Parse and end here as 255.
    ''' </summary>
    Public Function WifiSamplePauseGetRegistry() As Byte
        Dim value As Byte = 255
        Dim StrValue As String = ""
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix")
                StrValue = CType(RegistryKey.GetValue("WifiSamplePause"), String)
            End Using
            value = Byte.Parse(StrValue)
            ' A stored "150" is read back as 100, the same cap the setter applies.
            If value > 100 Then value = 100
        Catch
            value = 255
        End Try

        Return value
    End Function

    ''' <summary>
    ''' The stored text is returned unchanged. If the key is missing the result is "0". If the key
    ''' exists but the value does not, CType gives Nothing, not "0".
    ''' </summary>
    Public Function EmulatorEnabled() As String

        Dim Rueckgabe As String = "", Value As String = ""
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix")
                Value = CType(RegistryKey.GetValue("EmulatorEnabled"), String)
            End Using
            Rueckgabe = Value

        Catch
            Rueckgabe = "0"
        End Try

        Return Rueckgabe

    End Function
    ''' <summary>
    ''' Only a stored "1" returns "1". Any other stored value, or a missing value, returns an empty
    ''' string. "0" is returned only when the key cannot be opened or read, so callers must test for
    ''' "1" rather than for "0".
    ''' </summary>
    Public Function RunningMinimized() As String

        Dim Rueckgabe As String = "", Value As String = ""
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix")
                Value = CType(RegistryKey.GetValue("RunningMinimized"), String)
            End Using

            If Value = "1" Then
                Rueckgabe = "1"
            End If

        Catch
            Rueckgabe = "0"
        End Try

        Return Rueckgabe

    End Function

    Public Sub RunningMinimized2Registry(Optional ByVal Show As Boolean = False)
        Try
            Dim RegistryKey As Microsoft.Win32.RegistryKey
            RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix", True)
            Select Case Show
                Case False
                    RegistryKey.SetValue("RunningMinimized", "0")
                Case True
                    RegistryKey.SetValue("RunningMinimized", "1")
            End Select
            RegistryKey.Close()
        Catch
        End Try

    End Sub

    Public Sub SetValue2Registry(ByVal name As String, ByVal value As String)
        Try
            Dim RegistryKey As Microsoft.Win32.RegistryKey
            RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix", True)
            RegistryKey.SetValue(name, value)
            RegistryKey.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The key is opened writable even though it is only read, so a user without write access to
    ''' HKLM gets an empty string. A missing key also returns an empty string. A missing value
    ''' returns Nothing.
    ''' </summary>
    Public Function GetValueFromRegistry(ByVal name As String) As String
        Dim Value As String = ""
        Try
            Dim RegistryKey As Microsoft.Win32.RegistryKey
            RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix", True)
            Value = CType(RegistryKey.GetValue(name), String)
            RegistryKey.Close()
        Catch ex As Exception
            Return Value
        End Try
        Return Value

    End Function

#End Region

#Region "Serial - Menu"
    Private Sub mnuSerialPort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSerialPort.Click
        frmComPort.Show()
    End Sub

#End Region

#Region "Virtual Displays"
    Public Sub mnuVD1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVD1.Click

        ' This works as a toggle: it closes the display when VirtualDisplayLoaded(1) reports it
        ' open, and shows it otherwise.
        Select Case Variable.VirtualDisplayLoaded(1)
            Case True
                frmVirtualDisplay1.Close()
            Case Else
                frmVirtualDisplay1.Show()
        End Select

    End Sub

    Private Sub mnuVDKonfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVDKonfig.Click
        frmAnzKonfig.Oeffnen(VirtualDisplayKonfKanal, True)
    End Sub

#End Region

    ''' <summary>
    ''' Double-click restores the window only when it was started minimized. Clearing IsLaunching
    ''' first stops ResizeBegin from minimizing it again.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        If IsRunningMinimized Then
            IsLaunching = False
            ' Opacity, Visible and ShowInTaskbar are all reset, because a background start can
            ' hide the window by any of them.
            Me.Opacity = 1
            Me.Visible = True
            Me.ShowInTaskbar = True
            Me.WindowState = FormWindowState.Maximized
            NotifyIcon1.Visible = False
        End If
    End Sub

    Private Sub OpenTSMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenTSMItem.Click
        ' Same restore sequence as the tray double-click, but it runs whether or not the window
        ' was started minimized.
        IsLaunching = False
        Me.Opacity = 1
        Me.Visible = True
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Maximized
        NotifyIcon1.Visible = False
    End Sub

    Private Sub InitilizeTSMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitilizeTSMItem.Click
        ' This only raises a flag; the re-initialisation itself happens wherever
        ' InitAfterDevDisconnect is polled.
        Variable.InitAfterDevDisconnect = True
    End Sub

    Private Sub CloseTSMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseTSMItem.Click
        Me.Close()
    End Sub

    Private Sub MDIMain_ResizeBegin(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeBegin
        ' In background mode, any resize during launch forces the window back to minimized and
        ' keeps it out of the taskbar. Once IsLaunching is cleared, resizing behaves normally.
        If IsRunningMinimized = True Then
            If IsLaunching = True Then
                WindowState = FormWindowState.Minimized
                Me.ShowInTaskbar = False
            End If
        End If
    End Sub

    Private Sub mnuBackground_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBackground.Click
        Dim Minimized As String = ""
        Try
            ' The toggle follows the value stored in the registry, not the current tick on the
            ' menu item, so the two resync here.
            Minimized = RunningMinimized()
            Dim RegistryKey As Microsoft.Win32.RegistryKey

            RegistryKey = Registry.LocalMachine.OpenSubKey("Software\GalnoRix", True)

            If Minimized = "1" Then
                RegistryKey.SetValue("RunningMinimized", "0")
                mnuBackground.Checked = False
            Else
                RegistryKey.SetValue("RunningMinimized", "1")
                mnuBackground.Checked = True
            End If

            RegistryKey.Close()
            ' The message is shown only after the write has succeeded. If the key cannot be
            ' opened, neither the tick nor the message changes.
            MsgBox(Variable.strSystem(10), MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnuMeasurAngle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMeasurAngle.Click
        frmAngleMeasurement.Show()
    End Sub

    Private Sub mnuMeasurLength_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMeasurLength.Click

        frmLengthMeasurement.Show()

    End Sub

    Private Sub kbHook_KeyDown(ByVal Key As System.Windows.Forms.Keys) Handles kbHook.KeyDown

        ' While the shortcut form is open, keys are passed on for recording and do not trigger any
        ' shortcut.
        If Variable.IsfrmShortCutLoaded Then
            frmShortCut.SetShortCut(Key)
        Else
            ShortCut.ShortCutDetected(Key, True)
        End If

        ' LControlKeyPressed tracks whether left Ctrl is held: true on key-down, false again on
        ' key-up.
        If Key = Keys.LControlKey Then LControlKeyPressed = True

    End Sub

    Private Sub kbHook_KeyUp(ByVal Key As System.Windows.Forms.Keys) Handles kbHook.KeyUp
        If Variable.IsfrmShortCutLoaded Then
            frmShortCut.SetShortCut(Key)
        Else
            ShortCut.ShortCutDetected(Key, False)
        End If
        If Key = Keys.LControlKey Then LControlKeyPressed = False
    End Sub

    Private Sub mnuShortCuts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShortCuts.Click

        ' The flag is set before Show and FormUpdate so that frmCP builds itself in shortcut mode.
        Variable.IsfrmCPShortCut = True

        With frmCP
            .Show()
            .FormUpdate()
            .Activate()

        End With

        ' The menu item is disabled so a second click cannot open shortcut mode again while it is
        ' active.
        Me.mnuShortCuts.Enabled = False

    End Sub
End Class
