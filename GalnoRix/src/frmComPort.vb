Imports System.IO.Ports

''' <summary>
''' Serial port terminal (module ComPort): its settings (port, line, decoding, sending; the
''' controls write the frmComPort* values at once, Ok keeps them in the Temp twins and Abbrechen
''' restores them from there), Open and Close with the connection status, sends
''' frmComPortSendString once on request, lists the traffic (lsvReceived: four bytes a row and
''' their characters, received red, sent blue) and shows the value decoded from it.
''' </summary>
Public Class frmComPort
    Inherits Form

    ''' <summary>
    ''' Six columns are made in New: a narrow first column, four byte columns of width 40 for the
    ''' four bytes of a row, and a wider last column of width 80 for their characters.
    ''' </summary>
    Friend lsvReceived As New ListView With {.View = View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True}
    Friend lblOutputValue As New Label With {.AutoSize = True}
    Friend lblReceivedByteCount As New Label With {.AutoSize = True}
    Private lblStatus As New Label With {.AutoSize = True}
    Private WithEvents cmdSend As New Button With {.AutoSize = True}
    Private WithEvents cmdClear As New Button With {.AutoSize = True}
    Private WithEvents cmdOpen As New Button With {.AutoSize = True}
    Private WithEvents cmdClose As New Button With {.AutoSize = True}
    Private WithEvents cmdRefresh As New Button With {.AutoSize = True}
    Private WithEvents cmdOk As New Button With {.AutoSize = True}
    Private WithEvents cmdCancel As New Button With {.AutoSize = True}
    ''' <summary>
    ''' The timer ticks on the UI thread every 100 ms, so the list and the status label are only
    ''' changed from there, never from the sender thread.
    ''' </summary>
    Private WithEvents tmrListe As New Timer With {.Interval = 100}
    ''' <summary>
    ''' Set in Load from the return value of Auswahl; cmdRefresh is only placed in Load, so its
    ''' click always finds the combo box.
    ''' </summary>
    Private cmbPort As ComboBox
    ''' <summary>
    ''' The bound 3 gives four labels, indexes 0 to 3; Load gives 0 to 2 the captions that stand
    ''' before the status, the byte count and the decoded value.
    ''' </summary>
    Private Beschriftung(3) As Label
    ''' <summary>
    ''' Set only by cmdCancel; closing with Ok or the window's close button leaves it False, so the
    ''' values the controls already wrote stay.
    ''' </summary>
    Private Verwerfen As Boolean
    ' GetComPortByteArray und ComPortSendData: 1 ASCII, 2 Hex, 3 Bin, 4 DEC
    Private ReadOnly Datentypen() As String = {"ASCII => A", "Hex => 0A B1", "Bin => 00001010 10110001", "DEC => 010 177"}

    ''' <summary>
    ''' Builds the parts that do not depend on the language strings; Load then fills in texts and
    ''' adds the settings rows.
    ''' </summary>
    Public Sub New()
        lsvReceived.Columns.Add("", 20)
        For i As Integer = 1 To 4
            lsvReceived.Columns.Add("", 40)
        Next
        lsvReceived.Columns.Add("", 80)
        Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        For i As Integer = 0 To 3
            Beschriftung(i) = New Label With {.AutoSize = True}
        Next
        p.Controls.AddRange(New Control() {Beschriftung(0), lblStatus, Beschriftung(1), lblReceivedByteCount, Beschriftung(2), lblOutputValue, cmdSend, cmdClear})
        ' Docking follows the reverse of the adding order: the left settings panel docks first
        ' over the full height, the bottom panel then takes the bottom of the remaining width, and
        ' the list fills the rest.
        Controls.Add(lsvReceived)
        Controls.Add(p)
        ' Die Einstellungen links, in der Tafel von FormAufbau
        Controls.Add(New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Left, .Padding = New Padding(8)})
        Size = New Size(820, 760)
    End Sub

    Private Sub frmComPort_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmComPort(1)
        Beschriftung(0).Text = strfrmComPort(26)
        Beschriftung(1).Text = strfrmComPort(28)
        Beschriftung(2).Text = strfrmComPort(49)
        cmdSend.Text = strfrmComPort(23)
        cmdClear.Text = strfrmComPort(18)
        cmdOpen.Text = strfrmComPort(15)
        cmdClose.Text = strfrmComPort(16)
        cmdRefresh.Text = strfrmComPort(19)
        cmdOk.Text = strfrmComPort(3)
        cmdCancel.Text = strfrmComPort(2)
        ' Called before any setting control exists, so the Temp twins hold the values from when
        ' the form opened, and Abbrechen goes back to exactly those.
        SetUndoValues()

        Beschriften(Me, strfrmComPort, 6)
        ' The port list is read once and then reused; only cmdRefresh reads it again.
        If strAvailableComPorts Is Nothing Then GetComPorts()
        ' No entry is preselected and the callback does nothing, because the port is taken from
        ' the combo box text, not from the selected index.
        cmbPort = Auswahl(Me, strfrmComPort(7), strAvailableComPorts, 0, strAvailableComPorts.Length - 1, -1, Sub(i) Return)
        ' DropDown lets a port name be typed that is not in the list.
        cmbPort.DropDownStyle = ComboBoxStyle.DropDown
        ' This assignment comes before the handler below is attached, so it does not write the
        ' value back; a chosen entry "COM3 *" is later stored as "COM3".
        cmbPort.Text = frmComPortPort
        ' " *" markiert in GetComPorts einen belegten Port
        AddHandler cmbPort.TextChanged, Sub() frmComPortPort = cmbPort.Text.Replace(" *", "")
        Zeile(Me, String.Empty, cmdRefresh)
        Feld(Me, strfrmComPort(8), frmComPortBaudrate, Sub(s) frmComPortBaudrate = CInt(ValIP(s)))
        ' The list index is the data bit count minus 5: 8 gives index 3, and the callback adds 5
        ' back; a stored value below 5 gives -1, no selection.
        Auswahl(Me, strfrmComPort(9), {"5", "6", "7", "8"}, 0, 3, Math.Max(frmComPortDatabits - 5, -1), Sub(i) frmComPortDatabits = i + 5)
        ' GetNames lists the names in order of their values, and Parity, StopBits and Handshake
        ' start at 0 without gaps, so the index is the enum value that OpenComPortWithParameters
        ' casts back.
        Auswahl(Me, strfrmComPort(10), [Enum].GetNames(GetType(Parity)), 0, 4, frmComPortParity, Sub(i) frmComPortParity = i)
        Auswahl(Me, strfrmComPort(11), [Enum].GetNames(GetType(StopBits)), 0, 3, frmComPortStopbits, Sub(i) frmComPortStopbits = i)
        Auswahl(Me, strfrmComPort(12), [Enum].GetNames(GetType(Handshake)), 0, 3, frmComPortFlowcontrol, Sub(i) frmComPortFlowcontrol = i)
        Schalter(Me, strfrmComPort(13), frmComPortOpenOnStart, Sub(b) frmComPortOpenOnStart = b)
        ' The same variable is reused below for the Ok and Abbrechen row.
        Dim Knoepfe As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        Knoepfe.Controls.AddRange(New Control() {cmdOpen, cmdClose})
        Zeile(Me, strfrmComPort(14), Knoepfe)

        Beschriften(Me, strfrmComPort, 35)
        ' Data types are stored 1-based (1 ASCII to 4 DEC) against a 0-based list: Hex is stored
        ' as 2 and shown at index 1.
        Auswahl(Me, strfrmComPort(36), Datentypen, 0, 3, frmComPortStartByteType - 1, Sub(i) frmComPortStartByteType = i + 1)
        ' Without a caption, this field sits under the type choice it belongs to.
        Feld(Me, String.Empty, frmComPortStartByteString, Sub(s) frmComPortStartByteString = s)
        ' The minus and plus strings have no type of their own; OpenComPortWithParameters decodes
        ' them with the start byte type, so they must be written in the same notation.
        Feld(Me, strfrmComPort(37), frmComPortMinusByteString, Sub(s) frmComPortMinusByteString = s)
        Feld(Me, strfrmComPort(38), frmComPortPlusByteString, Sub(s) frmComPortPlusByteString = s)
        Feld(Me, strfrmComPort(39) & " (" & strfrmComPort(40) & ")", frmComPortPackageSize, Sub(s) frmComPortPackageSize = CShort(ValIP(s)))
        ' Only the two entries 46 and 47 are offered; stored as 1 or 2.
        Auswahl(Me, strfrmComPort(45), strfrmComPort, 46, 47, frmComPortEncoding - 1, Sub(i) frmComPortEncoding = i + 1)
        Feld(Me, strfrmComPort(48), frmComPortMultiplikator, Sub(s) frmComPortMultiplikator = CDec(ValIP(s)))

        Beschriften(Me, strfrmComPort, 20)
        Feld(Me, strfrmComPort(21), frmComPortSendString, Sub(s) frmComPortSendString = s)
        ' Same 1-based mapping as the start byte type.
        Auswahl(Me, String.Empty, Datentypen, 0, 3, frmComPortSendDataType - 1, Sub(i) frmComPortSendDataType = i + 1)
        Schalter(Me, strfrmComPort(22), frmComPortSendOnStart, Sub(b) frmComPortSendOnStart = b)
        Schalter(Me, strfrmComPort(24), frmComPortSendLoop, Sub(b) frmComPortSendLoop = b)
        Feld(Me, "ms", frmComPortLoopTime, Sub(s) frmComPortLoopTime = CInt(ValIP(s)))
        Schalter(Me, strfrmComPort(25), frmComPortWait4Data, Sub(b) frmComPortWait4Data = b)
        Knoepfe = New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        Knoepfe.Controls.AddRange(New Control() {cmdOk, cmdCancel})
        Zeile(Me, String.Empty, Knoepfe)

        ' Started only after all controls exist, since each tick writes lblStatus.
        tmrListe.Start()
        IsfrmComPortLoaded = True
    End Sub

    Private Sub frmComPort_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Stopped first so no tick runs while the form is closing.
        tmrListe.Stop()
        ' Erst hier: ein Feld mit dem Fokus schreibt beim Schliessen noch seinen Text
        If Verwerfen Then UndoChanges()
        IsfrmComPortLoaded = False
    End Sub

    ''' <summary>
    ''' Opens the port with the stored settings; frmComPortPortIsOpen tells the result. The start
    ''' and sign bytes that the receive handler searches are built here from the current strings.
    ''' </summary>
    Public Sub OpenComPortWithParameters()
        ' The arrays are built only here, so changed start or sign strings take effect at the next
        ' open, not on a port that is already open.
        frmComPortStartByteArray = GetComPortByteArray(frmComPortStartByteString, frmComPortStartByteType)
        frmComPortMinusByteArray = GetComPortByteArray(frmComPortMinusByteString, frmComPortStartByteType)
        frmComPortPlusByteArray = GetComPortByteArray(frmComPortPlusByteString, frmComPortStartByteType)
        ' Only a return value of 1 counts as open; any other value leaves the flag False.
        frmComPortPortIsOpen = OpenCOMPort(frmComPortPort, frmComPortBaudrate, CType(frmComPortParity, Parity), frmComPortDatabits,
            CType(frmComPortStopbits, StopBits), False, CType(frmComPortFlowcontrol, Handshake)) = 1
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpen.Click
        OpenComPortWithParameters()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        CloseCOMPort()
        ' Cleared without checking, so the flag shows closed even if the port was not open.
        frmComPortPortIsOpen = False
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRefresh.Click
        GetComPorts()
        cmbPort.Items.Clear()
        cmbPort.Items.AddRange(strAvailableComPorts)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        ' Makes the current values the new undo state; Verwerfen stays False, so FormClosed keeps
        ' them.
        SetUndoValues()
        Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' Restoring waits for FormClosed, after a focused field has written its text, so that text
        ' is undone too.
        Verwerfen = True
        Close()
    End Sub

    ''' <summary>The sender thread (Communicate) sends frmComPortSendString once when SendOnce is set.</summary>
    Public Sub cmdSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSend.Click
        ' Nothing is sent on the UI thread; the click only sets the flag.
        SendOnce = True
    End Sub

    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClear.Click
        ' Empties the list only; the byte count and the decoded value labels keep their text.
        lsvReceived.Items.Clear()
    End Sub

    ''' <summary>Lists what the sender thread sent (it sets UpdateListView) and shows the port state.</summary>
    Private Sub tmrListe_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrListe.Tick
        If UpdateListView Then
            ' Reset before listing, so a new send flagged while the list is filled is shown at a
            ' later tick.
            UpdateListView = False
            ComPortSentData2List(SendDataBytes)
        End If
        ' Copied on every tick, so the label shows the state text at most 100 ms late.
        lblStatus.Text = strComPortCommunication
    End Sub

    ''' <summary>Keeps the current settings in the Temp twins, which Abbrechen goes back to.</summary>
    Private Sub SetUndoValues()
        ' Each of the twenty settings the form edits has a Temp twin here, the same twenty that
        ' UndoChanges restores.
        frmComPortPortTemp = frmComPortPort
        frmComPortBaudrateTemp = frmComPortBaudrate
        frmComPortDatabitsTemp = frmComPortDatabits
        frmComPortParityTemp = frmComPortParity
        frmComPortStopbitsTemp = frmComPortStopbits
        frmComPortFlowcontrolTemp = frmComPortFlowcontrol
        frmComPortOpenOnStartTemp = frmComPortOpenOnStart
        frmComPortSendStringTemp = frmComPortSendString
        frmComPortSendDataTypeTemp = frmComPortSendDataType
        frmComPortSendOnStartTemp = frmComPortSendOnStart
        frmComPortSendLoopTemp = frmComPortSendLoop
        frmComPortWait4DataTemp = frmComPortWait4Data
        frmComPortLoopTimeTemp = frmComPortLoopTime
        frmComPortPackageSizeTemp = frmComPortPackageSize
        frmComPortStartByteTypeTemp = frmComPortStartByteType
        frmComPortStartByteStringTemp = frmComPortStartByteString
        frmComPortMinusByteStringTemp = frmComPortMinusByteString
        frmComPortPlusByteStringTemp = frmComPortPlusByteString
        frmComPortEncodingTemp = frmComPortEncoding
        frmComPortMultiplikatorTemp = frmComPortMultiplikator
    End Sub

    ''' <summary>
    ''' Restores the values only; an open port keeps the settings it was opened with, and the byte
    ''' arrays stay as last built until the next open.
    ''' </summary>
    Private Sub UndoChanges()
        frmComPortPort = frmComPortPortTemp
        frmComPortBaudrate = frmComPortBaudrateTemp
        frmComPortDatabits = frmComPortDatabitsTemp
        frmComPortParity = frmComPortParityTemp
        frmComPortStopbits = frmComPortStopbitsTemp
        frmComPortFlowcontrol = frmComPortFlowcontrolTemp
        frmComPortOpenOnStart = frmComPortOpenOnStartTemp
        frmComPortSendString = frmComPortSendStringTemp
        frmComPortSendDataType = frmComPortSendDataTypeTemp
        frmComPortSendOnStart = frmComPortSendOnStartTemp
        frmComPortSendLoop = frmComPortSendLoopTemp
        frmComPortWait4Data = frmComPortWait4DataTemp
        frmComPortLoopTime = frmComPortLoopTimeTemp
        frmComPortPackageSize = frmComPortPackageSizeTemp
        frmComPortStartByteType = frmComPortStartByteTypeTemp
        frmComPortStartByteString = frmComPortStartByteStringTemp
        frmComPortMinusByteString = frmComPortMinusByteStringTemp
        frmComPortPlusByteString = frmComPortPlusByteStringTemp
        frmComPortEncoding = frmComPortEncodingTemp
        frmComPortMultiplikator = frmComPortMultiplikatorTemp
    End Sub

End Class
