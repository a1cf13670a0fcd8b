''' <summary>
''' Records the shortcut of the control frmCP passed in MySCControl (ShortCut.ProcessShortcut):
''' every key pressed or released while the window is open (MDIMain's keyboard hook calls
''' SetShortCut) joins the combination, which starts anew after a 3 second pause as in
''' ShortCutDetected. OK stores it in the control's UserShortCuts entry.
''' </summary>
Public Class frmShortCut
    Inherits Form

    Private lblPrompt As New Label With {.AutoSize = True, .MaximumSize = New Size(360, 0)}
    Private lblShortCut As New Label With {.AutoSize = True}
    Private WithEvents cmdOk As New Button
    Private WithEvents cmdCancel As New Button
    Private Zeit As Long

    Public Sub New()
        Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        p.Controls.AddRange(New Control() {lblPrompt, lblShortCut, cmdOk, cmdCancel})
        Controls.Add(p)
        Size = New Size(400, 200)
    End Sub

    Private Sub frmShortCut_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmShortCut(5)
        lblPrompt.Text = frmShortCutstrPrompt
        lblShortCut.Text = strfrmShortCut(17) & frmShortCutstring
        cmdOk.Text = strfrmShortCut(1)
        cmdCancel.Text = strfrmShortCut(2)
        ReDim UserShortCutTemp.SCKeys(255)
        IsfrmShortCutLoaded = True
    End Sub

    Private Sub frmShortCut_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmShortCutLoaded = False
        ResetMyShortCuts()
    End Sub

    Public Sub SetShortCut(ByVal Key As Keys)
        If Key < 0 Or Key > 254 Then Exit Sub
        If Now.Ticks > Zeit + 30000000 Then ReDim UserShortCutTemp.SCKeys(255)
        Zeit = Now.Ticks
        UserShortCutTemp.SCKeys(Key) = True
        Dim s As String = ""
        For i As Integer = 0 To 254
            If UserShortCutTemp.SCKeys(i) Then s &= If(s = "", "", " + ") & MyKeys(i)
        Next
        lblShortCut.Text = strfrmShortCut(17) & s
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        ' The channel box keeps the shortcut of the current channel in entry 40 + CPKonfKanal; every
        ' other control keeps it in entry Tag / 10.
        Dim i As Integer = If(MySCControl.Name = "cmbChannel", 40 + CPKonfKanal, CInt(MySCControl.Tag) \ 10)
        UserShortCuts(i).SCKeys = CType(UserShortCutTemp.SCKeys.Clone(), Boolean())
        Close()
        frmCP.FormUpdate()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

End Class
