''' <summary>
''' Point collection: the holes of an Excellon file (Holes, in mm, the coordinates times the scale
''' ExcellonScale) or the points of an imported CSV coordinate table, a calculated hole pattern or
''' taken readings (PointNames and Point), with the holes mode. MDIMain sets frmPointCollectionText,
''' EnableScale and DataType before Show; Zeigen sets them for the points. "Aktuell:" takes the
''' readings of the channels assigned to X, Y and Z (ChannelAssignmentPointX/Y/Z) as a new point;
''' "Speichern Unter" writes the table as a CSV file that the import reads back.
''' </summary>
Friend Class frmPointCollection
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvPoints As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .ColumnCount = 5}
    Friend WithEvents txtScale As New TextBox With {.Width = 80}
    Friend WithEvents chkHolesMode As New CheckBox With {.AutoSize = True}
    Friend WithEvents lblScale As New Label With {.AutoSize = True}
    Friend WithEvents cmdAktuell, cmdSpeichern As New Button With {.AutoSize = True}
    Friend cmbX, cmbY, cmbZ As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 80}
    Private lblZuordnung As New Label With {.AutoSize = True}

    Public Sub New()
        Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        pnl.Controls.AddRange(New Control() {lblScale, txtScale, chkHolesMode, cmdAktuell, cmdSpeichern, lblZuordnung,
            New Label With {.Text = "X", .AutoSize = True}, cmbX, New Label With {.Text = "Y", .AutoSize = True}, cmbY, New Label With {.Text = "Z", .AutoSize = True}, cmbZ})
        pnl.SetFlowBreak(cmdSpeichern, True)
        Me.Controls.Add(dgvPoints)
        Me.Controls.Add(pnl)
        Me.Size = New Size(620, 400)
    End Sub

    Private Sub frmPointCollection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = frmPointCollectionText
        lblScale.Text = strfrmPointCollection(10)
        chkHolesMode.Text = strfrmPointCollection(11)
        chkHolesMode.Checked = HolesMode
        txtScale.Text = ExcellonScale.ToString(Globalization.CultureInfo.InvariantCulture)
        txtScale.Enabled = EnableScale
        cmdAktuell.Text = strfrmPointCollection(14)
        cmdSpeichern.Text = strfrmPointCollection(40)
        lblZuordnung.Text = strfrmPointCollection(24)
        Kanalzuordnung(strfrmPointCollection, cmbX, ChannelAssignmentPointX, Sub(i) ChannelAssignmentPointX = i)
        Kanalzuordnung(strfrmPointCollection, cmbY, ChannelAssignmentPointY, Sub(i) ChannelAssignmentPointY = i)
        Kanalzuordnung(strfrmPointCollection, cmbZ, ChannelAssignmentPointZ, Sub(i) ChannelAssignmentPointZ = i)
        Dim Spalten() As Integer = {3, 4, 6, 8, 2}
        For c As Integer = 0 To 4
            dgvPoints.Columns(c).HeaderText = strfrmPointCollection(Spalten(c))
        Next
        Fuellen()
        IsfrmPointCollectionLoaded = True
    End Sub

    ''' <summary>The rows of the table.</summary>
    Private Sub Fuellen()
        dgvPoints.Rows.Clear()
        ' Excellon.ExcellonReader sets PointNames to Nothing; its holes start at index 1.
        If PointNames Is Nothing Then
            For i As Integer = 1 To NumberOfHoles
                dgvPoints.Rows.Add(Holes(i).Tool, Holes(i).X * ExcellonScale, Holes(i).Y * ExcellonScale, Holes(i).Z, Holes(i).Diameter)
            Next
        Else
            For i As Integer = 0 To 255
                If PointNames(i) IsNot Nothing Then dgvPoints.Rows.Add(PointNames(i), Point(0, i), Point(1, i), Point(2, i), Point(3, i))
            Next
        End If
    End Sub

    Private Sub frmPointCollection_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmPointCollectionLoaded = False
    End Sub

    ''' <summary>A scale that is no number is refused and the stored one stays.</summary>
    Private Sub txtScale_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtScale.Validated
        Dim v As Double
        If Zahl(txtScale, strfrmPointCollection(10), v) Then
            ExcellonScale = CDec(v)
            Fuellen()
        Else
            txtScale.Text = ExcellonScale.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub

    Private Sub chkHolesMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHolesMode.CheckedChanged
        HolesMode = chkHolesMode.Checked
    End Sub

    ''' <summary>
    ''' The readings of the channels assigned to X, Y and Z as the next point, named by its number,
    ''' in the units of the points (DataType 2 inch, else mm). Excellon holes give way to a new list.
    ''' </summary>
    Private Sub cmdAktuell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAktuell.Click
        Dim Zuordnung() As Integer = {ChannelAssignmentPointX, ChannelAssignmentPointY, ChannelAssignmentPointZ}
        For a As Integer = 0 To 2
            If Zuordnung(a) < 0 Or Zuordnung(a) > 5 Then
                MsgBox(strfrmPointCollection(31 + a), MsgBoxStyle.Information)
                Exit Sub
            End If
        Next
        If PointNames Is Nothing Then
            ReDim PointNames(255)
            ReDim Point(3, 255)
            ActualPoint = 0
            DataType = CByte(1 + UnitCoordinates)
            EnableScale = False
            txtScale.Enabled = False
        End If
        Dim n As Integer = Array.FindLastIndex(PointNames, Function(p) p IsNot Nothing) + 1
        If n > 255 Then Exit Sub
        PointNames(n) = CStr(n + 1)
        For a As Integer = 0 To 2
            Dim k As Integer = Zuordnung(a) + 1
            Point(a, n) = CDec(DisplayValue(k) * If(optMm_checked(k), 1, 25.4) / If(DataType = 2, 25.4, 1))
        Next
        Fuellen()
    End Sub

    Private Sub cmdSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSpeichern.Click
        Using dlg As New SaveFileDialog With {.Title = strfrmPointCollection(40), .Filter = strfrmPointCollection(41), .DefaultExt = Replace(strfrmPointCollection(43), "*.", "")}
            If dlg.ShowDialog = DialogResult.OK Then Speichern(dlg.FileName)
        End Using
    End Sub

    ''' <summary>The table as the import reads it: the column captions, then one line a row.</summary>
    Public Sub Speichern(ByVal Datei As String)
        Dim Trenner As String = If(String.IsNullOrEmpty(PointCollectionSeperator), ";", PointCollectionSeperator)
        PointCollectionFileWriter = New IO.StreamWriter(Datei)
        Try
            Dim Felder(4) As String
            For c As Integer = 0 To 4
                Felder(c) = dgvPoints.Columns(c).HeaderText
            Next
            PointCollectionFileWriter.WriteLine(Join(Felder, Trenner))
            For Each r As DataGridViewRow In dgvPoints.Rows
                For c As Integer = 0 To 4
                    Felder(c) = Convert.ToString(r.Cells(c).Value, Globalization.CultureInfo.InvariantCulture)
                Next
                PointCollectionFileWriter.WriteLine(Join(Felder, Trenner))
            Next
        Finally
            PointCollectionFileWriter.Close()
        End Try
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
    ''' opens anew with the imported points. A file that cannot be read, holds no point or a field
    ''' that is no number gives the message of an empty table and leaves the points as they were.
    ''' </summary>
    Public Sub Importieren(ByVal Datei As String)
        Dim Trenner As String = If(String.IsNullOrEmpty(PointCollectionSeperator), ";", PointCollectionSeperator)
        Dim n As Integer = 0
        Dim Namen(255), Koepfe(255) As String
        Dim Werte(3, 255) As Decimal
        Try
            PointCollectionFileReader = New IO.StreamReader(Datei)
            Dim Zeile As String = PointCollectionFileReader.ReadLine
            Do While Zeile IsNot Nothing And n <= 255
                Dim f() As String = Split(Zeile, Trenner)
                If f.Length > 1 Then
                    If n = 0 And Not IsNumeric(f(1)) Then
                        For j As Integer = 0 To Math.Min(f.Length, 256) - 1
                            Koepfe(j) = f(j)
                        Next
                    Else
                        Namen(n) = f(0)
                        For j As Integer = 1 To Math.Min(f.Length - 1, 4)
                            Werte(j - 1, n) = CDecIP(f(j))
                        Next
                        n += 1
                    End If
                End If
                Zeile = PointCollectionFileReader.ReadLine
            Loop
        Catch ex As Exception When TypeOf ex Is FormatException Or TypeOf ex Is OverflowException Or TypeOf ex Is IO.IOException Or TypeOf ex Is UnauthorizedAccessException
            n = 0
        Finally
            If PointCollectionFileReader IsNot Nothing Then PointCollectionFileReader.Close()
        End Try
        If n = 0 Then
            MsgBox(strfrmPointCollection(30), MsgBoxStyle.Information)
            Exit Sub
        End If
        PointNames = Namen
        Point = Werte
        DIMNames = Koepfe

        frmPointCollectionImportText = Datei
        Zeigen(strfrmPointCollection(44) & IO.Path.GetFileName(Datei))
    End Sub

    ''' <summary>
    ''' Opens the point collection anew with the points in PointNames and Point, in the units of
    ''' UnitCoordinates and without scale; the first point is the actual one.
    ''' </summary>
    Public Sub Zeigen(ByVal Titel As String)
        ActualPoint = 0
        EnableScale = False
        DataType = CByte(1 + UnitCoordinates)
        frmPointCollectionText = Titel
        If IsfrmPointCollectionLoaded Then Me.Close()
        My.Forms.frmPointCollection.Show()
    End Sub

End Class
