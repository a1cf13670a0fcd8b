''' <summary>
''' Tool table (frmTabelle): names (ToolNames) and the X, -X, Y, -Y, Z, -Z offsets (Tool) of the
''' 256 tools, with the actual tool (ActualTool); frmProzessor selects its row in dgvToolOffsets.
''' The actual tool's X, Y and Z offsets, or with "Offsets Invertieren" (ToolMode) its -X, -Y and
''' -Z offsets, are the tool offsets (AktualWerkzeugOffset) of the channels assigned to X, Y and Z
''' (ChannelAssignmentToolX/Y/Z, channel list index, 0 = channel 1).
''' </summary>
Public Class frmToolOffset
    Inherits frmTabelle

    Friend WithEvents chkInvertieren As New CheckBox With {.AutoSize = True}
    Friend cmbX, cmbY, cmbZ As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 80}
    Private lblZuordnung As New Label With {.AutoSize = True}

    Public Sub New()
        MyBase.New(ToolNames, Tool)
        pnlUnten.Controls.AddRange(New Control() {chkInvertieren, lblZuordnung, New Label With {.Text = "X", .AutoSize = True}, cmbX,
            New Label With {.Text = "Y", .AutoSize = True}, cmbY, New Label With {.Text = "Z", .AutoSize = True}, cmbZ})
    End Sub

    Friend ReadOnly Property dgvToolOffsets As DataGridView
        Get
            Return dgvTabelle
        End Get
    End Property

    Protected Overrides Property Aktuell As Integer
        Get
            Return ActualTool
        End Get
        Set(ByVal value As Integer)
            ActualTool = value
            WerkzeugSetzen()
        End Set
    End Property

    ''' <summary>The actual tool's offsets as the tool offsets of the assigned channels.</summary>
    Public Shared Sub WerkzeugSetzen()
        Dim Zuordnung() As Integer = {ChannelAssignmentToolX, ChannelAssignmentToolY, ChannelAssignmentToolZ}
        For a As Integer = 0 To 2
            Dim k As Integer = Zuordnung(a) + 1
            If k >= 1 And k <= 6 Then
                AktualWerkzeugOffset(k) = Tool(1 + 2 * a + If(ToolMode, 1, 0), ActualTool)
                AktualWerkzeugOffsetTemp(k) = AktualWerkzeugOffset(k)
            End If
        Next
    End Sub

    Private Sub frmToolOffset_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Beschriften(strfrmToolOffset, 2, 14)
        chkInvertieren.Text = strfrmToolOffset(10)
        chkInvertieren.Checked = ToolMode
        lblZuordnung.Text = strfrmToolOffset(24)
        Kanalzuordnung(strfrmToolOffset, cmbX, ChannelAssignmentToolX, Sub(i) ChannelAssignmentToolX = i)
        Kanalzuordnung(strfrmToolOffset, cmbY, ChannelAssignmentToolY, Sub(i) ChannelAssignmentToolY = i)
        Kanalzuordnung(strfrmToolOffset, cmbZ, ChannelAssignmentToolZ, Sub(i) ChannelAssignmentToolZ = i)
        IsfrmToolOffsetLoaded = True
    End Sub

    Private Sub chkInvertieren_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInvertieren.CheckedChanged
        If ToolMode = chkInvertieren.Checked Then Exit Sub
        ToolMode = chkInvertieren.Checked
        WerkzeugSetzen()
    End Sub

    Private Sub frmToolOffset_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmToolOffsetLoaded = False
    End Sub

End Class
