Imports System.IO.Ports

''' <summary>
''' Serial port terminal (module ComPort): opens the port with the stored frmComPort* settings,
''' sends frmComPortSendString once on request, lists the traffic (lsvReceived: four bytes a row
''' and their characters, received red, sent blue) and shows the value decoded from it.
''' </summary>
Public Class frmComPort
    Inherits Form

    Friend lsvReceived As New ListView With {.View = View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True}
    Friend lblOutputValue As New Label With {.AutoSize = True}
    Friend lblReceivedByteCount As New Label With {.AutoSize = True}
    Private lblStatus As New Label With {.AutoSize = True}
    Private WithEvents cmdSend As New Button With {.AutoSize = True}
    Private WithEvents cmdClear As New Button With {.AutoSize = True}
    Private WithEvents tmrListe As New Timer With {.Interval = 100}
    Private Beschriftung(3) As Label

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
        Controls.Add(lsvReceived)
        Controls.Add(p)
        Size = New Size(420, 360)
    End Sub

    Private Sub frmComPort_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmComPort(1)
        Beschriftung(0).Text = strfrmComPort(26)
        Beschriftung(1).Text = strfrmComPort(28)
        Beschriftung(2).Text = strfrmComPort(49)
        cmdSend.Text = strfrmComPort(23)
        cmdClear.Text = strfrmComPort(18)
        tmrListe.Start()
        IsfrmComPortLoaded = True
    End Sub

    Private Sub frmComPort_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrListe.Stop()
        IsfrmComPortLoaded = False
    End Sub

    ''' <summary>Opens the port with the stored settings; frmComPortPortIsOpen tells the result.</summary>
    Public Sub OpenComPortWithParameters()
        frmComPortPortIsOpen = OpenCOMPort(frmComPortPort, frmComPortBaudrate, CType(frmComPortParity, Parity), frmComPortDatabits,
            CType(frmComPortStopbits, StopBits), False, CType(frmComPortFlowcontrol, Handshake)) = 1
    End Sub

    ''' <summary>The sender thread (Communicate) sends frmComPortSendString once when SendOnce is set.</summary>
    Public Sub cmdSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSend.Click
        SendOnce = True
    End Sub

    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClear.Click
        lsvReceived.Items.Clear()
    End Sub

    ''' <summary>Lists what the sender thread sent (it sets UpdateListView) and shows the port state.</summary>
    Private Sub tmrListe_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrListe.Tick
        If UpdateListView Then
            UpdateListView = False
            ComPortSentData2List(SendDataBytes)
        End If
        lblStatus.Text = strComPortCommunication
    End Sub

End Class
