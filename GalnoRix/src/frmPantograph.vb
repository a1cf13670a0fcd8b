Imports System.Drawing.Drawing2D

''' <summary>
''' Pantograph: draws the path of the X and Y channels (PantographChannelAssignmentX/Y) in
''' PantographDrawColor, always (PantographDrawOption 0), only while Z is at or below the draw
''' level (option 1, PantographDraw set by the Z events of PantographEvents) or not at all (2).
''' The DRO strip upnlDRO shows X, Y and Z; the display pass copies strDROX/Y/Z into it. The key
''' strip clears the drawing, chooses the colour and the draw option, zeroes X and Y, and sets
''' the offset, the scale and the filter (a move below PantographFilter in X and Y is not drawn).
''' </summary>
Public Class frmPantograph
    Inherits Form

    Public PantographDraw As Boolean
    ''' <summary>The drawn path; each pen down starts a new figure, SetMarkers marks each pen up.</summary>
    Public mousePath As New GraphicsPath
    Public strDROX, strDROY, strDROZ As String
    Friend upnlDRO As New UserPanel With {.Dock = DockStyle.Top, .Height = 28}
    Friend lblPOSX, lblPOSY, lblPOSZ, lblXUnits, lblYUnits, lblZUnits As New Label
    Private WithEvents picZeichnung As New PictureBox With {.Dock = DockStyle.Fill, .BackColor = Color.White}
    Friend WithEvents cmdLoeschen, cmdFarbe, cmdNullen As New Button With {.AutoSize = True}
    Friend WithEvents cmbZeichnen As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend txtOffsetX, txtOffsetY, txtScaleX, txtScaleY, txtFilter As New TextBox With {.Width = 50}
    Private lblOffsetX, lblOffsetY, lblScaleX, lblScaleY, lblFilter As New Label With {.AutoSize = True}
    ''' <summary>The last point taken, as reading and as point of the picture.</summary>
    Private LetztesX, LetztesY As Double
    Private Stift As PointF

    Public Sub New()
        Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        For Each l As Label In {New Label With {.Text = "X"}, lblPOSX, lblXUnits, New Label With {.Text = "Y"}, lblPOSY, lblYUnits, New Label With {.Text = "Z"}, lblPOSZ, lblZUnits}
            l.AutoSize = True
            p.Controls.Add(l)
        Next
        upnlDRO.Controls.Add(p)
        Dim t As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        t.Controls.AddRange(New Control() {cmdLoeschen, cmdFarbe, cmbZeichnen, cmdNullen, lblOffsetX, txtOffsetX, lblOffsetY, txtOffsetY, lblScaleX, txtScaleX, lblScaleY, txtScaleY, lblFilter, txtFilter})
        Controls.Add(picZeichnung)
        Controls.Add(upnlDRO)
        Controls.Add(t)
        Size = New Size(640, 560)
    End Sub

    Private Sub frmPantograph_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmPantograph(1)
        upnlDRO.Visible = PantographShowDRO
        cmdLoeschen.Text = strfrmPantograph(3)
        cmdFarbe.Text = strfrmPantograph(6)
        cmdNullen.Text = strfrmPantograph(27)
        cmbZeichnen.Items.AddRange(New Object() {strfrmPantograph(7), strfrmPantograph(8), strfrmPantograph(9)})
        If PantographDrawOption >= 0 And PantographDrawOption <= 2 Then cmbZeichnen.SelectedIndex = PantographDrawOption
        For Each f In {Tuple.Create(lblOffsetX, txtOffsetX, 12, PantographOffsetX), Tuple.Create(lblOffsetY, txtOffsetY, 13, PantographOffsetY),
                       Tuple.Create(lblScaleX, txtScaleX, 15, PantographXScale), Tuple.Create(lblScaleY, txtScaleY, 16, PantographYScale), Tuple.Create(lblFilter, txtFilter, 25, PantographFilter)}
            f.Item1.Text = strfrmPantograph(f.Item3)
            Anzeigen(f.Item2, f.Item4)
            AddHandler f.Item2.Validated, AddressOf Feld_Validated
        Next
        MDIMain.MyPantographEvents.Intialize()
        ' A pen already down as the window opens draws from here on, from the point where it stands.
        PantographDraw = DisplayValue(PantographChannelAssignmentZ + 1) <= PantographDrawZLevel
        LetztesX = DisplayValue(PantographChannelAssignmentX + 1)
        LetztesY = DisplayValue(PantographChannelAssignmentY + 1)
        Stift = Bildpunkt(LetztesX, LetztesY)
        IsfrmPantographLoaded = True
        SetZColor()
    End Sub

    ''' <summary>Offset, scale and filter from their fields; text that is no number is refused.</summary>
    Private Sub Feld_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Dim v(4) As Double
        Dim Felder() As TextBox = {txtOffsetX, txtOffsetY, txtScaleX, txtScaleY, txtFilter}
        Dim Texte() As Integer = {12, 13, 15, 16, 25}
        For i As Integer = 0 To 4
            If Not Zahl(Felder(i), strfrmPantograph(Texte(i)), v(i)) Then Exit Sub
        Next
        PantographOffsetX = v(0) : PantographOffsetY = v(1)
        PantographXScale = v(2) : PantographYScale = v(3)
        PantographFilter = v(4)
        ' The next line starts where the pen stands in the new offset and scale.
        Stift = Bildpunkt(LetztesX, LetztesY)
    End Sub

    Private Sub cmdLoeschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLoeschen.Click
        mousePath.Reset()
        picZeichnung.Invalidate()
    End Sub

    Private Sub cmdFarbe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFarbe.Click
        Using dlg As New ColorDialog With {.Color = PantographDrawColor}
            If dlg.ShowDialog = DialogResult.OK Then PantographDrawColor = dlg.Color
        End Using
        SetZColor()
        picZeichnung.Invalidate()
    End Sub

    Private Sub cmbZeichnen_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbZeichnen.SelectedIndexChanged
        PantographDrawOption = cmbZeichnen.SelectedIndex
    End Sub

    Private Sub cmdNullen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNullen.Click
        ZeroDecoder(PantographChannelAssignmentX + 1)
        ZeroDecoder(PantographChannelAssignmentY + 1)
    End Sub

    Private Sub frmPantograph_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmPantographLoaded = False
    End Sub

    ''' <summary>A pen down: the path goes on from the current point in a new figure; Punkt marks the point itself with a dot of PantographToolSize.</summary>
    Public Sub DownDrawSinglePoint(ByVal Punkt As Boolean)
        mousePath.StartFigure()
        If Punkt Then
            Dim r As Single = Math.Max(PantographToolSize, 1) / 2.0F
            mousePath.AddEllipse(Stift.X - r, Stift.Y - r, 2 * r, 2 * r)
            picZeichnung.Invalidate()
        End If
    End Sub

    ''' <summary>The Z reading shows in the draw colour while the pen is down.</summary>
    Public Sub SetZColor()
        lblPOSZ.ForeColor = If(PantographDraw, PantographDrawColor, upnlDRO.ForeColor)
    End Sub

    ''' <summary>
    ''' A point is (value + PantographOffset) x PantographScale pixels from the middle of the
    ''' picture, Y upwards; a scale never set (0) counts as 1.
    ''' </summary>
    Private Function Bildpunkt(ByVal X As Double, ByVal Y As Double) As PointF
        Return New PointF(CSng(picZeichnung.Width / 2 + (X + PantographOffsetX) * If(PantographXScale = 0, 1, PantographXScale)),
                          CSng(picZeichnung.Height / 2 - (Y + PantographOffsetY) * If(PantographYScale = 0, 1, PantographYScale)))
    End Function

    ''' <summary>
    ''' A move of the X and Y channels: the DRO texts, and a line from the last point to the new one
    ''' when drawing. A move below PantographFilter in both X and Y is left for the next.
    ''' </summary>
    Public Sub SetDrawValues(ByVal X As Double, ByVal Y As Double)
        strDROX = X.ToString("0.0000")
        strDROY = Y.ToString("0.0000")
        strDROZ = DisplayValue(PantographChannelAssignmentZ + 1).ToString("0.0000")
        If Math.Abs(X - LetztesX) < PantographFilter And Math.Abs(Y - LetztesY) < PantographFilter Then Exit Sub
        Dim Neu As PointF = Bildpunkt(X, Y)
        If PantographDrawOption = 0 Or (PantographDrawOption = 1 And PantographDraw) Then
            mousePath.AddLine(Stift, Neu)
            picZeichnung.Invalidate()
        End If
        Stift = Neu
        LetztesX = X
        LetztesY = Y
    End Sub

    Private Sub picZeichnung_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picZeichnung.Paint
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Using p As New Pen(If(PantographDrawColor.IsEmpty, Color.Black, PantographDrawColor), Math.Max(PantographThickness, 1))
            e.Graphics.DrawPath(p, mousePath)
        End Using
    End Sub

End Class
