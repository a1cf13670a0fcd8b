''' <summary>
''' Fixture table: names (FixtureNames) and the six channel values (Fixtures) of the 256 fixtures,
''' with the actual fixture (ActualFixture) selected, whose values the processor adds to the
''' channels. FormUpdate shows the stored values again.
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
        Beschriften(strfrmOffsets, 2, 10)
        IsfrmOffsetsLoaded = True
    End Sub

    Private Sub frmOffsets_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmOffsetsLoaded = False
    End Sub

End Class

''' <summary>
''' Shared body of the offset tables frmOffsets and frmToolOffset: one row per slot 0..255 with its
''' name and the six values Werte(1..6, slot). Edits are written back at once; the button below
''' (or a double click on the row header) makes the chosen row the actual one, after a question.
''' </summary>
Public MustInherit Class frmTabelle
    Inherits Form

    Protected WithEvents dgvTabelle As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .ColumnCount = 7, .RowHeadersWidth = 50, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Private lblAktuell As New Label With {.AutoSize = True}
    Protected WithEvents cmdAnwenden As New Button With {.AutoSize = True}
    ''' <summary>The row below the table: the actual slot, the button, and what a derived table adds.</summary>
    Protected pnlUnten As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
    Private ReadOnly Namen() As String
    Private ReadOnly Werte(,) As Decimal
    Private Texte() As String

    Protected Sub New(ByVal Namen() As String, ByVal Werte(,) As Decimal)
        Me.Namen = Namen
        Me.Werte = Werte
        Controls.Add(dgvTabelle)
        pnlUnten.Controls.AddRange(New Control() {lblAktuell, cmdAnwenden})
        Controls.Add(pnlUnten)
        dgvTabelle.Rows.Add(256)
        Size = New Size(640, 400)
    End Sub

    ''' <summary>The slot that is in use (ActualFixture, ActualTool).</summary>
    Protected MustOverride Property Aktuell As Integer

    ''' <summary>
    ''' Captions from a language table: 1 title, 3 to 9 the columns, 11 and 12 the question around a
    ''' name, 13 the actual slot; Zeile the row caption, Knopf the button.
    ''' </summary>
    Protected Sub Beschriften(ByVal Texte() As String, ByVal Zeile As Integer, ByVal Knopf As Integer)
        Me.Texte = Texte
        Text = Texte(1)
        cmdAnwenden.Text = Texte(Knopf)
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
        Dim d As Double
        If e.ColumnIndex = 0 Then
            Namen(e.RowIndex) = v
        ElseIf Double.TryParse(Replace(v & "", ",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then
            Werte(e.ColumnIndex, e.RowIndex) = CDec(d)
        Else
            ' Text that is no number is refused: the cell shows the stored value again.
            dgvTabelle.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Werte(e.ColumnIndex, e.RowIndex)
        End If
    End Sub

    Private Sub dgvTabelle_RowHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvTabelle.RowHeaderMouseDoubleClick
        dgvTabelle.CurrentCell = dgvTabelle.Rows(e.RowIndex).Cells(0)
        cmdAnwenden_Click(sender, e)
    End Sub

    ''' <summary>The row of the current cell, named by its name or else by the row caption and number, becomes the actual one.</summary>
    Private Sub cmdAnwenden_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnwenden.Click
        If dgvTabelle.CurrentCell Is Nothing Then Exit Sub
        Dim i As Integer = dgvTabelle.CurrentCell.RowIndex
        Dim Name As String = If(String.IsNullOrEmpty(Namen(i)), CStr(dgvTabelle.TopLeftHeaderCell.Value) & i, Namen(i))
        If MsgBox(Texte(11) & Name & Texte(12), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Aktuell = i
        FormUpdate()
        If IsfrmCPLoaded Then frmCP.FormUpdate()
    End Sub

End Class
