''' <summary>
''' Fixture table: names (FixtureNames) and the six channel values (Fixtures) of the 256 fixtures,
''' with the actual fixture (ActualFixture) selected. FormUpdate shows the stored values again.
''' </summary>
Public Class frmOffsets
    Inherits frmTabelle

    Public Sub New()
        MyBase.New(FixtureNames, Fixtures)
    End Sub

    Protected Overrides Property Aktuell As Integer
        Get
            Return ActualFixture
        End Get
        Set(ByVal value As Integer)
            ActualFixture = value
        End Set
    End Property

    Private Sub frmOffsets_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Beschriften(strfrmOffsets, 2)
        IsfrmOffsetsLoaded = True
    End Sub

    Private Sub frmOffsets_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmOffsetsLoaded = False
    End Sub

End Class

''' <summary>
''' Shared body of the offset tables frmOffsets and frmToolOffset: one row per slot 0..255 with its
''' name and the six values Werte(1..6, slot). Edits are written back at once; a double click makes
''' the row the actual one.
''' </summary>
Public MustInherit Class frmTabelle
    Inherits Form

    Protected WithEvents dgvTabelle As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .ColumnCount = 7, .RowHeadersWidth = 50, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Private lblAktuell As New Label With {.Dock = DockStyle.Bottom}
    Private ReadOnly Namen() As String
    Private ReadOnly Werte(,) As Decimal
    Private Texte() As String

    Protected Sub New(ByVal Namen() As String, ByVal Werte(,) As Decimal)
        Me.Namen = Namen
        Me.Werte = Werte
        Controls.Add(dgvTabelle)
        Controls.Add(lblAktuell)
        dgvTabelle.Rows.Add(256)
        Size = New Size(640, 400)
    End Sub

    ''' <summary>The slot that is in use (ActualFixture, ActualTool).</summary>
    Protected MustOverride Property Aktuell As Integer

    ''' <summary>Captions from a language table: 1 title, 3 to 9 the columns, 13 the actual slot; Zeile the row caption.</summary>
    Protected Sub Beschriften(ByVal Texte() As String, ByVal Zeile As Integer)
        Me.Texte = Texte
        Text = Texte(1)
        For c As Integer = 0 To 6
            dgvTabelle.Columns(c).HeaderText = Texte(3 + c)
            dgvTabelle.Columns(c).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For i As Integer = 0 To 255
            dgvTabelle.Rows(i).HeaderCell.Value = CStr(i)
        Next
        dgvTabelle.TopLeftHeaderCell.Value = Texte(Zeile)
        FormUpdate()
    End Sub

    Public Sub FormUpdate()
        If Texte Is Nothing Then Exit Sub
        For i As Integer = 0 To 255
            dgvTabelle.Rows(i).Cells(0).Value = Namen(i)
            For c As Integer = 1 To 6
                dgvTabelle.Rows(i).Cells(c).Value = Werte(c, i)
            Next
        Next
        lblAktuell.Text = Texte(13) & " " & Aktuell
        dgvTabelle.Rows(Aktuell).Selected = True
    End Sub

    Private Sub dgvTabelle_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvTabelle.CellEndEdit
        Dim v As String = CStr(dgvTabelle.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        If e.ColumnIndex = 0 Then Namen(e.RowIndex) = v Else Werte(e.ColumnIndex, e.RowIndex) = CDecIP(v)
    End Sub

    Private Sub dgvTabelle_RowHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvTabelle.RowHeaderMouseDoubleClick
        Aktuell = e.RowIndex
        FormUpdate()
    End Sub

End Class
