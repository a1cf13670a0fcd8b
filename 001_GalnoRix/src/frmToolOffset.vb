''' <summary>
''' Tool table (frmTabelle): names (ToolNames) and the X, -X, Y, -Y, Z, -Z offsets (Tool) of the
''' 256 tools, with the actual tool (ActualTool); frmProzessor selects its row in dgvToolOffsets.
''' </summary>
Public Class frmToolOffset
    Inherits frmTabelle

    Public Sub New()
        MyBase.New(ToolNames, Tool)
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
        End Set
    End Property

    Private Sub frmToolOffset_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Beschriften(strfrmToolOffset, 2)
        IsfrmToolOffsetLoaded = True
    End Sub

    Private Sub frmToolOffset_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmToolOffsetLoaded = False
    End Sub

End Class
