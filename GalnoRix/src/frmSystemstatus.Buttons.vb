' Handles the buttons and check boxes of the six-channel status form. Each tz check box sets its
' caption to "." or "," and copies its text and state into Variable.ckbTz_text and
' Variable.ckbTz_checkstate at the channel's index, 1 to 6. Capture buttons pass their channel
' number to STEUERFUNKTION.ProcessCapture, while zero buttons only stamp a time and raise a
' per-channel request flag for other code to act on. Ok and Cancel call SetUndoValues or
' UndoChanges for channels 1 to 6 before closing. Reset sends the single byte 255 over USB, or
' over Wifi when the USB pipes are unusable, and expects it echoed back.
Option Strict Off
Option Explicit On
Partial Friend Class frmSystemstatus
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach directly to these controls' events.
    ''' </summary>
    Public WithEvents optKanal3inch As System.Windows.Forms.RadioButton
    Public WithEvents optKanal2mm As System.Windows.Forms.RadioButton
    Public WithEvents optKanal2inch As System.Windows.Forms.RadioButton
    Public WithEvents cmdKanal6capt As System.Windows.Forms.Button
    Public WithEvents cmdKanal6zero As System.Windows.Forms.Button
    Public WithEvents cmdKanal5zero As System.Windows.Forms.Button
    Public WithEvents cmdQuadrature As System.Windows.Forms.Button
    Public WithEvents cmdBIN6 As System.Windows.Forms.Button
    Public WithEvents cmd21BIT As System.Windows.Forms.Button
    Public WithEvents cmdMitutoyo As System.Windows.Forms.Button
    Public WithEvents ckbKanal1Deg As System.Windows.Forms.CheckBox
    Public WithEvents ckbKanal6Deg As System.Windows.Forms.CheckBox
    Public WithEvents ckbKanal5Deg As System.Windows.Forms.CheckBox
    Public WithEvents ckbKanal4Deg As System.Windows.Forms.CheckBox
    Public WithEvents ckbKanal3Deg As System.Windows.Forms.CheckBox
    Public WithEvents ckbKanal2Deg As System.Windows.Forms.CheckBox
    Public WithEvents cmdRotary As System.Windows.Forms.Button
    Public WithEvents lblWifistatus As System.Windows.Forms.Label
    Public WithEvents lblWifi As System.Windows.Forms.Label
    Public WithEvents cmdAnalog As System.Windows.Forms.Button
    Public WithEvents cmdNetwork As System.Windows.Forms.Button

    ''' <summary>
    ''' Skips all work while IsInitializing is true, so setting the box during form setup writes
    ''' nothing into the Variable arrays.
    ''' </summary>
    Private Sub ckbKanal1tz_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckbKanal1tz.CheckStateChanged
        If IsInitializing Then
            Exit Sub
        End If
        With ckbKanal1tz
            ' An Indeterminate state matches neither test, so the caption keeps its previous text,
            ' but that state is still stored below.
            If .CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .Text = "."
            End If
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                .Text = ","
            End If
            ' Index 1 is this channel, so both arrays must reach at least index 6 for the handlers
            ' below.
            Variable.ckbTz_text(1) = .Text
            Variable.ckbTz_checkstate(1) = .CheckState
        End With
    End Sub

    ''' <summary>
    ''' Same logic as channel 1, stored at index 2.
    ''' </summary>
    Private Sub ckbKanal2tz_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckbKanal2tz.CheckStateChanged
        If IsInitializing Then
            Exit Sub
        End If
        With ckbKanal2tz
            If .CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .Text = "."
            End If
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                .Text = ","
            End If
            Variable.ckbTz_text(2) = .Text
            Variable.ckbTz_checkstate(2) = .CheckState
        End With
    End Sub

    ''' <summary>
    ''' Same logic as channel 1, stored at index 3.
    ''' </summary>
    Private Sub ckbKanal3tz_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckbKanal3tz.CheckStateChanged
        If IsInitializing Then
            Exit Sub
        End If
        With ckbKanal3tz
            If .CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .Text = "."
            End If
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                .Text = ","
            End If
            Variable.ckbTz_text(3) = .Text
            Variable.ckbTz_checkstate(3) = .CheckState
        End With
    End Sub

    ''' <summary>
    ''' Same logic as channel 1, stored at index 4.
    ''' </summary>
    Private Sub ckbKanal4tz_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckbKanal4tz.CheckStateChanged
        If IsInitializing Then
            Exit Sub
        End If
        With ckbKanal4tz
            If .CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .Text = "."
            End If
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                .Text = ","
            End If
            Variable.ckbTz_text(4) = .Text
            Variable.ckbTz_checkstate(4) = .CheckState
        End With
    End Sub

    ''' <summary>
    ''' Same logic as channel 1, stored at index 5.
    ''' </summary>
    Private Sub ckbKanal5tz_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckbKanal5tz.CheckStateChanged
        If IsInitializing Then
            Exit Sub
        End If
        With ckbKanal5tz
            If .CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .Text = "."
            End If
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                .Text = ","
            End If
            Variable.ckbTz_text(5) = .Text
            Variable.ckbTz_checkstate(5) = .CheckState
        End With
    End Sub

    ''' <summary>
    ''' Same logic as channel 1, stored at index 6.
    ''' </summary>
    Private Sub ckbKanal6tz_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckbKanal6tz.CheckStateChanged
        If IsInitializing Then
            Exit Sub
        End If
        With ckbKanal6tz
            If .CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .Text = "."
            End If
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                .Text = ","
            End If
            Variable.ckbTz_text(6) = .Text
            Variable.ckbTz_checkstate(6) = .CheckState
        End With
    End Sub

    ''' <summary>
    ''' Runs UndoChanges for every channel 1 to 6 before closing, so the form is still open while
    ''' the channels are processed.
    ''' </summary>
    Public Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Dim i As Byte

        For i = 1 To 6
            UndoChanges(i)
        Next
        Me.Close()

    End Sub

    Public Sub cmdInitialize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInitialize.Click
        ' Hands the work to the main window's menu handler and passes this form as the sender.
        MDIMain.mnuInitialisieren_Click(Me, New System.EventArgs())
    End Sub

    Public Sub cmdKanal1capt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal1capt.Click
        ' The extra parentheses make the constant an expression, so it is passed by value; channel
        ' numbers here run from 1 to 6.
        STEUERFUNKTION.ProcessCapture((1))
    End Sub

    Private Sub cmdKanal1zero_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal1zero.Click
        ' Records the click time in ticks of 100 nanoseconds and raises the request flag. Nothing
        ' is sent to the device here; other code must read Zero1Request and Zero1TimeFlag.
        Zero1TimeFlag = System.DateTime.Now.Ticks
        Zero1Request = True
    End Sub

    Public Sub cmdKanal2capt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal2capt.Click
        STEUERFUNKTION.ProcessCapture((2))
    End Sub

    Private Sub cmdKanal2zero_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal2zero.Click
        Zero2TimeFlag = System.DateTime.Now.Ticks
        Zero2Request = True
    End Sub

    Public Sub cmdKanal3capt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal3capt.Click
        STEUERFUNKTION.ProcessCapture((3))
    End Sub

    Private Sub cmdKanal3zero_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal3zero.Click
        Zero3TimeFlag = System.DateTime.Now.Ticks
        Zero3Request = True
    End Sub

    Public Sub cmdKanal4capt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal4capt.Click
        STEUERFUNKTION.ProcessCapture((4))
    End Sub

    Private Sub cmdKanal4zero_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal4zero.Click
        Zero4TimeFlag = System.DateTime.Now.Ticks
        Zero4Request = True
    End Sub

    Public Sub cmdKanal5capt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal5capt.Click
        STEUERFUNKTION.ProcessCapture((5))
    End Sub

    Public Sub cmdKanal6capt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKanal6capt.Click
        STEUERFUNKTION.ProcessCapture((6))
    End Sub
    ''' <summary>
    ''' Calls SetUndoValues for each channel 1 to 6, then closes, which mirrors cmdCancel_Click.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Dim i As Byte

        For i = 1 To 6
            SetUndoValues(i)
        Next
        Me.Close()

    End Sub

    Private Sub Reset()
        ' VB array bounds give upper indexes, so each packet buffer holds 65 bytes, 0 to 64, and
        ' only byte 0 is used.
        Dim OutPacket_Renamed(64) As Byte
        Dim InPacket_Renamed(64) As Byte
        Dim Length As Integer
        Dim numInputBytes As Integer

        ' Opens the device only when it is not already open. The matching USBOffen test at the end
        ' closes it again, so an already open connection is left as found.
        If USBOffen = False Then
            OpenMPUSBDevice()
        End If

        ' Both pipe handles must differ from -1 to use USB; otherwise the code falls through to
        ' the Wifi branch.
        If myOutPipe <> -1 And myInPipe <> -1 Then

            ' Length is read back after the call as the reply length, and numInputBytes is set to
            ' 1 for the one-byte exchange.
            Length = 1

            OutPacket_Renamed(0) = 255

            numInputBytes = 1
            ' Only a return value of 1 leads to the echo check. Any other result ends silently
            ' without a message.
            If SendReceivePacket(OutPacket_Renamed, numInputBytes, InPacket_Renamed, Length, 1000, 1000) = 1 Then

                ' For example, a reply of length 1 holding 255 passes, while length 0, or length 1
                ' holding 0, shows the failure message.
                If Length <> 1 Or InPacket_Renamed(0) <> 255 Then
                    MsgBox("Failed to Reset")
                End If

            End If
        Else
            ' If neither the USB pipes nor Wifi are available, nothing is sent and no message
            ' appears.
            If WifiConnected Then
                Length = 1

                OutPacket_Renamed(0) = 255

                numInputBytes = 1
                ' Same one-byte exchange and echo check as the USB branch, sent through the Wifi
                ' connection.
                If WifiSendReceivePacket(OutPacket_Renamed, numInputBytes, InPacket_Renamed, Length, 1000, 1000) = 1 Then
                    If Length <> 1 Or InPacket_Renamed(0) <> 255 Then
                        MsgBox("Failed to Reset")
                    End If
                End If
            End If
        End If

        If USBOffen = False Then
            CloseMPUSBDevice()
        End If

    End Sub
    'UPGRADE_NOTE: Form_Initialize wurde aktualisiert. Klicken Sie hier, um weitere Informationen zu erhalten: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Form_Initialisieren()

        ' Only forwards to FormularInitialisieren, which does the actual setup.
        FormularInitialisieren()

    End Sub

End Class
