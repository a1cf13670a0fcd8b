Imports LED7SegmentWU

''' <summary>
''' Mach3 link (module Mach3, Modbus server myServer): the slaves 1 to 10 (red while in feed hold;
''' a click makes one the active slave), the active slave's Mach3 DROs in the LED controls
''' (GetMach3DROs), its deviations from the channels (UpdateDeviation, run by this window's timer)
''' and the connected clients, refreshed when RefreshfrmMach3 is set.
''' </summary>
Public Class frmMach3
    Inherits Form

    Friend lblSlave1, lblSlave2, lblSlave3, lblSlave4, lblSlave5, lblSlave6, lblSlave7, lblSlave8, lblSlave9, lblSlave10 As New Label
    Friend lblFeedHold As New Label With {.AutoSize = True}
    Friend lblMach3XDeviation, lblMach3YDeviation, lblMach3ZDeviation, lblMach34Deviation As New Label
    Friend lblMach3XDevVal, lblMach3YDevVal, lblMach3ZDevVal, lblMach34DevVal As New Label
    Friend ledMach3X, ledMach3Y, ledMach3Z, ledMach34 As New LED7Segment
    Private lstClients As New ListBox With {.Height = 60, .Width = 250}
    Private lblDROs As New Label With {.AutoSize = True}
    Private lblClients As New Label With {.AutoSize = True}
    Private WithEvents tmrAnzeige As New Timer With {.Interval = 200}
    Private Slaves() As Label

    Public Sub New()
        Slaves = {lblSlave1, lblSlave2, lblSlave3, lblSlave4, lblSlave5, lblSlave6, lblSlave7, lblSlave8, lblSlave9, lblSlave10}
        Dim p As New TableLayoutPanel With {.ColumnCount = 4, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        Dim Kopf As New FlowLayoutPanel With {.AutoSize = True}
        For i As Integer = 0 To 9
            Slaves(i).AutoSize = True
            Slaves(i).Tag = i + 1
            AddHandler Slaves(i).Click, AddressOf lblSlave_Click
        Next
        Kopf.Controls.AddRange(Slaves)
        Kopf.Controls.Add(lblFeedHold)
        p.Controls.Add(Kopf)
        p.SetColumnSpan(Kopf, 4)
        p.Controls.Add(lblDROs)
        p.SetColumnSpan(lblDROs, 4)
        Dim Achse() As String = {"X", "Y", "Z", "4"}
        Dim Led() As LED7Segment = {ledMach3X, ledMach3Y, ledMach3Z, ledMach34}
        Dim Abw() As Label = {lblMach3XDeviation, lblMach3YDeviation, lblMach3ZDeviation, lblMach34Deviation}
        Dim Wert() As Label = {lblMach3XDevVal, lblMach3YDevVal, lblMach3ZDevVal, lblMach34DevVal}
        For i As Integer = 0 To 3
            Led(i).Size = New Size(220, 40)
            Led(i).Stellenanzahl = 11
            Abw(i).AutoSize = True
            Wert(i).AutoSize = True
            p.Controls.AddRange(New Control() {New Label With {.Text = Achse(i), .AutoSize = True}, Led(i), Abw(i), Wert(i)})
        Next
        p.Controls.Add(lblClients)
        p.Controls.Add(lstClients)
        p.SetColumnSpan(lstClients, 3)
        Controls.Add(p)
        Size = New Size(560, 380)
    End Sub

    Private Sub frmMach3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        lblDROs.Text = strfrmMach3(20)
        lblClients.Text = strfrmMach3(8)
        lblFeedHold.Text = strfrmMach3(23)
        For Each l As Label In {lblMach3XDeviation, lblMach3YDeviation, lblMach3ZDeviation, lblMach34Deviation}
            l.Text = strfrmMach3(27)
        Next
        For i As Integer = 1 To 10
            Slaves(i - 1).Text = If(String.IsNullOrEmpty(Mach3SlaveDescription(i)), CStr(i), Mach3SlaveDescription(i))
        Next
        Titel()
        RefreshfrmMach3 = True
        IsfrmMach3Loaded = True
        tmrAnzeige.Start()
    End Sub

    Private Sub frmMach3_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrAnzeige.Stop()
        IsfrmMach3Loaded = False
    End Sub

    Private Sub Titel()
        Text = strfrmMach3(1) & strfrmMach3(35) & Mach3ActiveSlave
        For i As Integer = 1 To 10
            Slaves(i - 1).BorderStyle = If(i = Mach3ActiveSlave, BorderStyle.FixedSingle, BorderStyle.None)
        Next
    End Sub

    Private Sub lblSlave_Click(ByVal sender As Object, ByVal e As EventArgs)
        Mach3ActiveSlave = CByte(CType(sender, Label).Tag)
        Titel()
    End Sub

    Private Sub tmrAnzeige_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnzeige.Tick
        UpdateDeviation()
        If RefreshfrmMach3 Then
            RefreshfrmMach3 = False
            lstClients.Items.Clear()
            For Each c As ClientProperties In ListOfConnectedClients
                lstClients.Items.Add(c.MyEndpoint)
            Next
        End If
    End Sub

End Class
