''' <summary>
''' Debug view of the last 64-byte WiFi reply (WifiByte), one row per byte.
''' </summary>
Friend Class Form2
    Inherits System.Windows.Forms.Form

    Private dgvWifiBytes As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .ColumnCount = 4}

    Public Sub New()
        Me.Text = "WifiByte"
        Me.Size = New Size(300, 500)
        dgvWifiBytes.Columns(0).HeaderText = "Index"
        dgvWifiBytes.Columns(1).HeaderText = "Hex"
        dgvWifiBytes.Columns(2).HeaderText = "Dez"
        dgvWifiBytes.Columns(3).HeaderText = "ASCII"
        Me.Controls.Add(dgvWifiBytes)
    End Sub

    ''' <summary>
    ''' Shows the bytes; Neu clears the rows of the previous reply first, otherwise they are added
    ''' below.
    ''' </summary>
    Public Sub updateDataGridView(ByVal WifiByte() As Byte, ByVal Neu As Boolean)
        If Neu Then dgvWifiBytes.Rows.Clear()
        For i As Integer = 0 To WifiByte.Length - 1
            dgvWifiBytes.Rows.Add(i, Byte2Hex(WifiByte(i)), WifiByte(i), If(WifiByte(i) >= 32 And WifiByte(i) < 127, Chr(WifiByte(i)), ""))
        Next
    End Sub

End Class
