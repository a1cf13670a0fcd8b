Imports LED7SegmentWU

''' <summary>
''' Top slide (Oberschlitten) display: the reading of the top slide channel ChannelAssignmentOSA
''' (ledOSA, written by the display pass) split at the slide angle OSAa into its X and Z parts
''' (ledXOS, ledZOS), with the direction, diameter, channel summation and offset settings.
''' </summary>
Public Class frmOberschlitten
    Inherits Form

    Friend ledOSA, ledXOS, ledZOS As New LED7Segment With {.Dock = DockStyle.Fill}
    Private Beschriftung(2) As Label
    Private WithEvents tmrWerte As New Timer With {.Interval = 100}

    Public Sub New()
        Dim p As New TableLayoutPanel With {.ColumnCount = 2, .RowCount = 3, .Dock = DockStyle.Fill}
        p.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 80))
        Dim Led() As LED7Segment = {ledOSA, ledXOS, ledZOS}
        For i As Integer = 0 To 2
            p.RowStyles.Add(New RowStyle(SizeType.Percent, 33))
            Beschriftung(i) = New Label With {.AutoSize = True, .Anchor = AnchorStyles.Left}
            p.Controls.Add(Beschriftung(i))
            p.Controls.Add(Led(i))
        Next
        Controls.Add(p)
        Size = New Size(420, 260)
    End Sub

    Private Sub frmOberschlitten_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmOberschlitten(1)
        Beschriftung(0).Text = strfrmOberschlitten(3)
        Beschriftung(1).Text = strfrmOberschlitten(21)
        Beschriftung(2).Text = strfrmOberschlitten(22)
        IsfrmOberschlittenLoaded = True
        tmrWerte.Start()
    End Sub

    Private Sub frmOberschlitten_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrWerte.Stop()
        IsfrmOberschlittenLoaded = False
    End Sub

    ''' <summary>
    ''' X = length x sin(OSAa), Z = length x cos(OSAa) of the top slide reading; OSAvzx and OSAvzz
    ''' reverse them, OSA2Xx doubles X (diameter), OSAAddToX/Z add the channel OSAChannelToAddToX/Z
    ''' times OSAMultiplikatorX/Z, and OSAOffsetX/Z is added last.
    ''' </summary>
    Public Sub OSASetValues()
        Dim k As Integer = ChannelAssignmentOSA
        Dim L As Double = DisplayValue(k)
        Dim x As Double = L * Math.Sin(OSAa * Math.PI / 180) * If(OSAvzx, -1, 1) * If(OSA2Xx, 2, 1)
        Dim z As Double = L * Math.Cos(OSAa * Math.PI / 180) * If(OSAvzz, -1, 1)
        If OSAAddToX And OSAChannelToAddToX > 0 Then x += OSAMultiplikatorX * DisplayValue(OSAChannelToAddToX)
        If OSAAddToZ And OSAChannelToAddToZ > 0 Then z += OSAMultiplikatorZ * DisplayValue(OSAChannelToAddToZ)
        Dim Format As String = If(optMm_checked(k), "0.000", "0.0000")
        ' Positive values get "X", the blank digit, in the sign column, as in GlobalKanalAngepasst.
        Dim Zeigen = Sub(Led As LED7Segment, v As Double)
                         Led.Stellenanzahl = DisplayDigits(k)
                         Led.Value = If(v < 0, "", "X") & v.ToString(Format, Globalization.CultureInfo.InvariantCulture)
                     End Sub
        Zeigen(ledXOS, x + OSAOffsetX)
        Zeigen(ledZOS, z + OSAOffsetZ)
        ledOSA.Stellenanzahl = DisplayDigits(k)
    End Sub

    ''' <summary>The display pass calls OSASetValues only when a summed channel changes; the slide itself is followed here.</summary>
    Private Sub tmrWerte_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrWerte.Tick
        OSASetValues()
    End Sub

End Class
