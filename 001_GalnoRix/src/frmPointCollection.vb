''' <summary>
''' Point collection: the holes of an Excellon file (Holes, in mm) or the points of an imported
''' CSV coordinate table (PointNames and Point), with the stored scale and holes mode. MDIMain sets
''' frmPointCollectionText, EnableScale and DataType before Show; the import sets them itself.
''' </summary>
Friend Class frmPointCollection
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvPoints As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .ColumnCount = 5}
    Friend WithEvents txtScale As New TextBox With {.Width = 80}
    Friend WithEvents chkHolesMode As New CheckBox With {.AutoSize = True}
    Friend WithEvents lblScale As New Label With {.AutoSize = True}

    Public Sub New()
        Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        pnl.Controls.AddRange(New Control() {lblScale, txtScale, chkHolesMode})
        Me.Controls.Add(dgvPoints)
        Me.Controls.Add(pnl)
        Me.Size = New Size(520, 400)
    End Sub

    Private Sub frmPointCollection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = frmPointCollectionText
        lblScale.Text = strfrmPointCollection(10)
        chkHolesMode.Text = strfrmPointCollection(11)
        chkHolesMode.Checked = HolesMode
        txtScale.Text = ExcellonScale.ToString(Globalization.CultureInfo.InvariantCulture)
        txtScale.Enabled = EnableScale
        Dim Spalten() As Integer = {3, 4, 6, 8, 2}
        For c As Integer = 0 To 4
            dgvPoints.Columns(c).HeaderText = strfrmPointCollection(Spalten(c))
        Next
        ' Excellon.ExcellonReader sets PointNames to Nothing; its holes start at index 1.
        If PointNames Is Nothing Then
            For i As Integer = 1 To NumberOfHoles
                dgvPoints.Rows.Add(i, Holes(i).X, Holes(i).Y, Holes(i).Z, Holes(i).Diameter)
            Next
        Else
            For i As Integer = 0 To 255
                If PointNames(i) IsNot Nothing Then dgvPoints.Rows.Add(PointNames(i), Point(0, i), Point(1, i), Point(2, i), Point(3, i))
            Next
        End If
        IsfrmPointCollectionLoaded = True
    End Sub

    Private Sub frmPointCollection_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmPointCollectionLoaded = False
    End Sub

    Private Sub txtScale_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtScale.Validated
        ExcellonScale = CDecIP(txtScale.Text)
    End Sub

    Private Sub chkHolesMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHolesMode.CheckedChanged
        HolesMode = chkHolesMode.Checked
    End Sub

    Public Sub cmdImport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Datei As String
        Using dlg As New OpenFileDialog With {.Title = strfrmPointCollection(42), .Filter = strfrmPointCollection(41), .DefaultExt = strfrmPointCollection(43)}
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            Datei = dlg.FileName
        End Using
        Importieren(Datei)
    End Sub

    ''' <summary>
    ''' Reads a CSV coordinate table into PointNames and Point (at most 256 points): one point a
    ''' line, "name; X; Y; Z; diameter" with the invariant decimal point and PointCollectionSeperator
    ''' (";" while none is set) between the fields. A first line whose X is no number holds the
    ''' column names (DIMNames). The units are those of UnitCoordinates. Then the point collection
    ''' opens anew with the imported points.
    ''' </summary>
    Public Sub Importieren(ByVal Datei As String)
        Dim Trenner As String = If(String.IsNullOrEmpty(PointCollectionSeperator), ";", PointCollectionSeperator)
        Dim n As Integer = 0
        ReDim PointNames(255)
        ReDim Point(3, 255)
        ReDim DIMNames(255)
        PointCollectionFileReader = New IO.StreamReader(Datei)
        Try
            Dim Zeile As String = PointCollectionFileReader.ReadLine
            Do While Zeile IsNot Nothing And n <= 255
                Dim f() As String = Split(Zeile, Trenner)
                If f.Length > 1 Then
                    If n = 0 And Not IsNumeric(f(1)) Then
                        For j As Integer = 0 To Math.Min(f.Length, 256) - 1
                            DIMNames(j) = f(j)
                        Next
                    Else
                        PointNames(n) = f(0)
                        For j As Integer = 1 To Math.Min(f.Length - 1, 4)
                            Point(j - 1, n) = CDecIP(f(j))
                        Next
                        n += 1
                    End If
                End If
                Zeile = PointCollectionFileReader.ReadLine
            Loop
        Finally
            PointCollectionFileReader.Close()
        End Try
        If n = 0 Then
            MsgBox(strfrmPointCollection(30), MsgBoxStyle.Information)
            Exit Sub
        End If

        ActualPoint = 0
        EnableScale = False
        DataType = CByte(1 + UnitCoordinates)
        frmPointCollectionImportText = Datei
        frmPointCollectionText = strfrmPointCollection(44) & IO.Path.GetFileName(Datei)
        If IsfrmPointCollectionLoaded Then Me.Close()
        My.Forms.frmPointCollection.Show()
    End Sub

End Class
