' Handles shutdown and resizing for the MDI main form. FormClosing asks for confirmation unless
' the registry says not to, then sets shutdown flags, closes the Excel and camera forms and stops
' WiFi, waiting briefly for it to disconnect. FormClosed runs afterwards and releases what the
' program holds: the server, both background workers, the file writers and the shared memory
' blocks. It then saves the window geometry and the WiFi pause setting. Resize hides the form to
' the tray when running minimised and keeps the background form centred.
Option Explicit On
Imports Microsoft.Win32
Imports System.Management
Imports System.Threading
Imports LED7SegmentWU
Imports System.Security.AccessControl

Partial Class MDIMain
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuWiFi As System.Windows.Forms.ToolStripMenuItem

    Private Sub MDIMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Disable Communication
        Communicating = False
        strComPortCommunication = "Not Connected"
        myServer.CloseConnection()
        myServer = Nothing
        ListOfConnectedClients.Clear()

        ' Handlers are detached before CancelAsync so that a worker still finishing cannot raise
        ' events into this form while it is being torn down.
        RemoveHandler USBThread.ProgressChanged, AddressOf th_ProgressChanged
        RemoveHandler USBThread.DoWork, AddressOf th_DoWork
        USBThread.CancelAsync()
        USBThread.Dispose()

        RemoveHandler SampleThread.ProgressChanged, AddressOf th_Sample_ProgressChanged
        RemoveHandler SampleThread.DoWork, AddressOf th_Sample_DoWork
        SampleThread.CancelAsync()
        SampleThread.Dispose()

        ' Writers are indexed 1 to 6, and each one closes inside its own Try, so a failing writer
        ' does not stop the remaining ones from closing.
        For i As Byte = 1 To 6
            Try
                If Not IntoFileWriter(i) Is Nothing Then
                    IntoFileWriter(i).Close()
                    IntoFileWriter(i).Dispose()
                End If
            Catch ex As Exception

            End Try
        Next
        ' Every block is reset at offset 0 before any block is closed: blocks 1 to 8 get an empty
        ' string and blocks 9 to 20 get a zero byte.
        MemoryShare1.writeStringAuto(0, String.Empty)
        MemoryShare2.writeStringAuto(0, String.Empty)
        MemoryShare3.writeStringAuto(0, String.Empty)
        MemoryShare4.writeStringAuto(0, String.Empty)
        MemoryShare5.writeStringAuto(0, String.Empty)
        MemoryShare6.writeStringAuto(0, String.Empty)
        MemoryShare7.writeStringAuto(0, String.Empty)
        MemoryShare8.writeStringAuto(0, String.Empty)
        MemoryShare9.writeByte(0, 0)
        MemoryShare10.writeByte(0, 0)
        MemoryShare11.writeByte(0, 0)
        MemoryShare12.writeByte(0, 0)
        MemoryShare13.writeByte(0, 0)
        MemoryShare14.writeByte(0, 0)
        MemoryShare15.writeByte(0, 0)
        MemoryShare16.writeByte(0, 0)
        MemoryShare17.writeByte(0, 0)
        MemoryShare18.writeByte(0, 0)
        MemoryShare19.writeByte(0, 0)
        MemoryShare20.writeByte(0, 0)
        MemoryShare1.close()
        MemoryShare2.close()
        MemoryShare3.close()
        MemoryShare4.close()
        MemoryShare5.close()
        MemoryShare6.close()
        MemoryShare7.close()
        MemoryShare8.close()
        MemoryShare9.close()
        MemoryShare10.close()
        MemoryShare11.close()
        MemoryShare12.close()
        MemoryShare13.close()
        MemoryShare14.close()
        MemoryShare15.close()
        MemoryShare16.close()
        MemoryShare17.close()
        MemoryShare18.close()
        MemoryShare19.close()
        MemoryShare20.close()

        'Quit program
        Try
            Me.NotifyIcon1.Visible = False
        Catch ee As Exception

        End Try

        Try
            ' All five values go to the Settings section under the application title. The first
            ' failure shows a single message and skips the values after it.
            SaveSetting(My.Application.Info.Title, "Settings", "WindowState", Me.WindowState.ToString)
            SaveSetting(My.Application.Info.Title, "Settings", "WindowTop", Me.Top.ToString)
            SaveSetting(My.Application.Info.Title, "Settings", "WindowLeft", Me.Left.ToString)
            SaveSetting(My.Application.Info.Title, "Settings", "WindowHeight", Me.Height.ToString)
            SaveSetting(My.Application.Info.Title, "Settings", "WindowWidth", Me.Width.ToString)
        Catch eee As Exception
            MsgBox(strMDIMain(153), MsgBoxStyle.Information)
        End Try

        Try
            ' A failure to save the pause setting is ignored, so closing still completes.
            WifiSamplePauseSetRegistry(WifiSamplePause)
        Catch ee As Exception

        End Try

    End Sub

    Private Sub MDIMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim strQuestion As String = ""

        Try
            Dim sub_key As RegistryKey
            ' If the key is missing, sub_key is Nothing and GetValue throws, so the Catch shows
            ' the confirmation dialog. A stored "0" skips the dialog entirely.
            sub_key = Registry.LocalMachine.OpenSubKey("Software\GalnoRix")
            strQuestion = sub_key.GetValue("ShowMessage")
            sub_key.Close()
            If strQuestion = "0" Then GoTo l1

        Catch ex As Exception
            frmMessageBox.ShowDialog()
            If frmMessageBox.DialogResult = Windows.Forms.DialogResult.No Then
                ' Setting Cancel keeps the form open, and the cleanup below and FormClosed do not
                ' run.
                e.Cancel = True
                frmMessageBox.Dispose()
                Exit Sub
            Else
                frmMessageBox.Dispose()
            End If

            GoTo l1

        End Try
        ' Reached when the value exists but is not "0", so the user is asked.
        frmMessageBox.ShowDialog()
        If frmMessageBox.DialogResult = Windows.Forms.DialogResult.No Then
            e.Cancel = True
            frmMessageBox.Dispose()
            Exit Sub
        Else
            frmMessageBox.Dispose()
        End If
l1:
        ' Reached either after the user confirms or directly when confirmation is switched off.
        ShutDownProgram = True
        frmExcelClose = False

        frmExcel.Close()
        If IsfrmCameraLoaded Then frmCamera.StopCamera()
        CloseWifiCheckingThread()
        If myClient.ClientOn Then
            CloseWifiDevice()
            ' Ticks are 100 ns, so 10,000,000 equals one second. Both loops measure from this same
            ' start, so together they wait at most about a second: if the first takes 0.7 s, the
            ' second has only 0.3 s left.
            Dim i As Long = Now.Ticks '10000000 is one second
            Do While WifiConnected = True
                If Now.Ticks > i + (10000000) Then
                    Exit Do
                Else
                    System.Threading.Thread.Sleep(100)
                End If
            Loop
            Do While WifiTCPClientConnected = True
                If Now.Ticks > i + (10000000) Then
                    Exit Do
                Else
                    System.Threading.Thread.Sleep(100)
                End If
            Loop
            ' A further 100 ms pause after both waits, whether or not the flags cleared.
            System.Threading.Thread.Sleep(100)
        End If
    End Sub

    Private Sub MDIMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If IsRunningMinimized Then
            ' Once, until the tray icon shows: Mono raises Resize again for the hidden, minimised
            ' window (when it is hidden again, when its status strip changes)
            If IsLaunching And Not NotifyIcon1.Visible Then
                Me.Visible = False
                Me.WindowState = FormWindowState.Minimized
                Me.ShowInTaskbar = False
                NotifyIcon1.Visible = True
                NotifyIcon1.ShowBalloonTip(500, strMDIMain(160), strMDIMain(161), ToolTipIcon.Info)
            End If
        End If

        ' Unlike the block above, this runs on every Resize while running minimised, so each
        ' minimise hides the window and shows the tray icon again.
        If IsRunningMinimized Then
            If Me.WindowState = FormWindowState.Minimized Then
                If Me.Visible Then Me.Visible = False
                NotifyIcon1.Visible = True
            End If
        End If

        With frmBackground
            ' The 18 and 70 offsets are subtracted from the form's size before centring. For
            ' example, with Me.Width 1000 and .Width 400, Left becomes 0.5 × (1000 − 400 − 18) =
            ' 291.
            .Left = CInt(0.5 * (Me.Width - .Width - 18))
            .Top = CInt(0.5 * (Me.Height - .Height - 70))
        End With

        ' Below 500 pixels the status label stops stretching, so it keeps its own size instead of
        ' filling the strip.
        If Me.Width < 500 Then
            lblZwischen.Spring = False
        Else
            lblZwischen.Spring = True
        End If

    End Sub

End Class
