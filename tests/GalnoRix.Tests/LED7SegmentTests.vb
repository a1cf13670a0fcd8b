Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports LED7SegmentWU

' The seven-segment display control: how the texts that STEUERFUNKTION.ValueUpdate and Mach3 send are laid
' out in its places, and what it draws.
Public Class LED7SegmentTests

    <Fact>
    Public Sub Ziffern_rechtsbuendig_mit_Vorzeichen_und_Punkt()
        ' A channel reading: "X" keeps the sign place dark, the point belongs to the place before it.
        Assert.Equal({"", "", "bc", "abdeg.", "abcdg", "bcfg", "abcdef"}, LED7Segment.Segmente("X12.340", 7))
        ' The culture's comma; Mach3's leading space is a dark place, the unit text takes none.
        Assert.Equal({"", "", "bc.", "abdeg", "acdfg"}, LED7Segment.Segmente(" 1,25 inch", 5))
        ' A text longer than the display (the dashes of a lost channel) shows its rightmost places.
        Assert.Equal({"g", "g", "g"}, LED7Segment.Segmente("-----------", 3))
    End Sub

    <Fact>
    Public Sub Dollar_zeichnet_die_genannten_Segmente()
        ' Degrees, minutes and seconds marks as STEUERFUNKTION.ValueUpdate replaces them.
        Assert.Equal({"", "bc", "abfg", "abcdg", "abcdef", "f", "bf"},
                     LED7Segment.Segmente("1$abfgxxxx30$fxxxxxxx$bfxxxxxx", 7))
    End Sub

    ' Columns of the rendered display that hold a lit pixel.
    Private Shared Function LeuchtendeSpalten(led As LED7Segment) As List(Of Integer)
        Dim Spalten As New List(Of Integer)
        Using bmp As New Bitmap(led.Width, led.Height)
            led.DrawToBitmap(bmp, New Rectangle(0, 0, led.Width, led.Height))
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    If bmp.GetPixel(x, y).ToArgb() = led.ForeColor.ToArgb() Then Spalten.Add(x) : Exit For
                Next
            Next
        End Using
        Return Spalten
    End Function

    <Fact>
    Public Sub Zeichnet_rechtsbuendig_blinkt_und_macht_Platz_fuer_die_Einheit()
        Using led As New LED7Segment With {.Size = New Size(80, 40), .Stellenanzahl = 2, .Value = "X8"}
            Dim Ohne As List(Of Integer) = LeuchtendeSpalten(led)
            Assert.NotEmpty(Ohne)
            Assert.True(Ohne.Min() >= 40, "the blank place is dark, the 8 in the right half")

            led.Unitsfont = 1 ' mm: the unit image from the resources narrows the digits
            Assert.True(LeuchtendeSpalten(led).Max() < Ohne.Max())

            led.Digits_On = False
            Assert.Empty(LeuchtendeSpalten(led))
        End Using
    End Sub

End Class
