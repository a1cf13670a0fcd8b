Imports System.Drawing.Drawing2D

''' <summary>
''' Pantograph: draws the path of the X and Y channels (PantographChannelAssignmentX/Y) in
''' PantographDrawColor, always (PantographDrawOption 0), only while Z is at or below the draw
''' level (option 1, PantographDraw set by the Z events of PantographEvents) or not at all (2).
''' The DRO strip upnlDRO shows X, Y and Z; the display pass copies strDROX/Y/Z into it.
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
    Private Stift As PointF
    Private StiftGesetzt As Boolean

    Public Sub New()
        Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        For Each l As Label In {New Label With {.Text = "X"}, lblPOSX, lblXUnits, New Label With {.Text = "Y"}, lblPOSY, lblYUnits, New Label With {.Text = "Z"}, lblPOSZ, lblZUnits}
            l.AutoSize = True
            p.Controls.Add(l)
        Next
        upnlDRO.Controls.Add(p)
        Controls.Add(picZeichnung)
        Controls.Add(upnlDRO)
        Size = New Size(500, 500)
    End Sub

    Private Sub frmPantograph_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmPantograph(1)
        upnlDRO.Visible = PantographShowDRO
        MDIMain.MyPantographEvents.Intialize()
        IsfrmPantographLoaded = True
        SetZColor()
    End Sub

    Private Sub frmPantograph_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmPantographLoaded = False
    End Sub

    ''' <summary>A pen down: the path goes on from the current point in a new figure; Punkt marks the point itself with a dot of PantographToolSize.</summary>
    Public Sub DownDrawSinglePoint(ByVal Punkt As Boolean)
        mousePath.StartFigure()
        StiftGesetzt = False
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
    ''' A move of the X and Y channels: the DRO texts, and a line to the new point when drawing.
    ''' A point is (value + PantographOffset) x PantographScale pixels from the middle of the
    ''' picture, Y upwards; a scale never set (0) counts as 1.
    ''' </summary>
    Public Sub SetDrawValues(ByVal X As Double, ByVal Y As Double)
        strDROX = X.ToString("0.0000")
        strDROY = Y.ToString("0.0000")
        strDROZ = DisplayValue(PantographChannelAssignmentZ + 1).ToString("0.0000")
        Dim Neu As New PointF(CSng(picZeichnung.Width / 2 + (X + PantographOffsetX) * If(PantographXScale = 0, 1, PantographXScale)),
                              CSng(picZeichnung.Height / 2 - (Y + PantographOffsetY) * If(PantographYScale = 0, 1, PantographYScale)))
        If PantographDrawOption = 0 Or (PantographDrawOption = 1 And PantographDraw) Then
            If StiftGesetzt Then mousePath.AddLine(Stift, Neu)
            StiftGesetzt = True
            picZeichnung.Invalidate()
        End If
        Stift = Neu
    End Sub

    Private Sub picZeichnung_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picZeichnung.Paint
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Using p As New Pen(If(PantographDrawColor.IsEmpty, Color.Black, PantographDrawColor), Math.Max(PantographThickness, 1))
            e.Graphics.DrawPath(p, mousePath)
        End Using
    End Sub

End Class
