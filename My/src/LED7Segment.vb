Option Strict On

Imports System.Collections.Generic

Namespace LED7SegmentWU

    ''' <summary>
    ''' Seven-segment LED display of the channel, speed, Mach3 and Oberschlitten windows. Value is
    ''' shown right-aligned in Stellenanzahl places: digits and "-" light their segments, "X", a
    ''' space or any other character leaves its place dark, the unit text after the reading takes
    ''' no place, "$" with the next eight characters
    ''' lights the segments named there (a top, b top right, c bottom right, d bottom, e bottom
    ''' left, f top left, g middle; x none), and "." or "," lights the point of the place before.
    ''' The unit image that Unitsfont selects stands to the right of the digits.
    ''' </summary>
    Public Class LED7Segment
        Inherits UserControl

        ' Segments of "0".."9" and "-"
        Private Const Zeichen As String = "0123456789-"
        Private Shared ReadOnly Muster() As String = {"abcdef", "bc", "abdeg", "abcdg", "bcfg", "acdfg", "acdefg", "abc", "abcdefg", "abcdfg", "g"}

        Private mValue As String = ""
        Private mUnitsfont As Short
        Private mStellenanzahl As Integer = 7
        Private mDigitsOn As Boolean = True
        Private mUnitsOn As Boolean = True
        Private mEinheit As Image

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            BackColor = Color.Black
            ForeColor = Color.Red
        End Sub

        Public Property Value As String
            Get
                Return mValue
            End Get
            Set(v As String)
                mValue = v
                Invalidate()
            End Set
        End Property

        Public Property Stellenanzahl As Integer
            Get
                Return mStellenanzahl
            End Get
            Set(v As Integer)
                mStellenanzahl = v
                Invalidate()
            End Set
        End Property

        ''' <summary>False darkens the digits (the display blinks by toggling it); the unit stays.</summary>
        Public Property Digits_On As Boolean
            Get
                Return mDigitsOn
            End Get
            Set(v As Boolean)
                mDigitsOn = v
                Invalidate()
            End Set
        End Property

        ''' <summary>False hides the unit image (a display whose units are switched off).</summary>
        Public Property Units_On As Boolean
            Get
                Return mUnitsOn
            End Get
            Set(v As Boolean)
                mUnitsOn = v
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The unit code of GlobalUnitsKanal: 1 mm, 2 inch (optInch + 1), 3 U/min, 4 rpm, 5 degree
        ''' (rotary), 6 analog; any other code shows no unit.
        ''' </summary>
        Public Property Unitsfont As Short
            Get
                Return mUnitsfont
            End Get
            Set(v As Short)
                mUnitsfont = v
                Select Case v
                    Case 1 : mEinheit = My.Resources.mmSource
                    Case 2 : mEinheit = My.Resources.inchSource
                    Case 3 : mEinheit = My.Resources.UminSource
                    Case 4 : mEinheit = My.Resources.rpmSource
                    Case 5 : mEinheit = My.Resources.DegreeSource
                    Case 6 : mEinheit = My.Resources.AnalogSource
                    Case Else : mEinheit = Nothing
                End Select
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The lit segments of each of the Anzahl places, left to right, for the text Wert (see the
        ''' class summary); "." is the decimal point. Wert is right-aligned: its rightmost places
        ''' are shown, and places it does not fill stay dark.
        ''' </summary>
        Public Shared Function Segmente(Wert As String, Anzahl As Integer) As String()
            Dim Liste As New List(Of String)
            ' The unit text after the reading (" mm", " inch") is shown by the unit image and
            ' takes no place.
            Dim Ende As Integer = Len(Wert)
            For p As Integer = 2 To Len(Wert)
                If Mid(Wert, p, 1) = " " AndAlso "0123456789.,".Contains(Mid(Wert, p - 1, 1)) Then
                    Ende = p - 1
                    Exit For
                End If
            Next
            Dim i As Integer = 1
            Do While i <= Ende
                Dim z As String = Mid(Wert, i, 1)
                If z = "$" Then
                    Liste.Add(Replace(Mid(Wert, i + 1, 8), "x", ""))
                    i += 8
                ElseIf z = "." Or z = "," Then
                    If Liste.Count = 0 Then Liste.Add("")
                    Liste(Liste.Count - 1) &= "."
                Else
                    Dim k As Integer = Zeichen.IndexOf(z)
                    Liste.Add(If(k < 0, "", Muster(k)))
                End If
                i += 1
            Loop
            Dim Stellen(Math.Max(Anzahl, 0) - 1) As String
            For s As Integer = 0 To Stellen.Length - 1
                Dim j As Integer = Liste.Count - Stellen.Length + s
                Stellen(s) = If(j >= 0, Liste(j), "")
            Next
            Return Stellen
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim h As Single = ClientSize.Height
            Dim b As Single = ClientSize.Width
            If mEinheit IsNot Nothing AndAlso mUnitsOn Then
                ' The unit takes the lower half of the height at the right edge.
                Dim ub As Single = mEinheit.Width * h / 2 / mEinheit.Height
                b -= ub
                e.Graphics.DrawImage(mEinheit, b, h / 2, ub, h / 2)
            End If
            If Not mDigitsOn OrElse mStellenanzahl < 1 Then Return

            Dim sw As Single = b / mStellenanzahl
            Dim t As Single = Math.Max(1, Math.Min(sw / 8, h / 12))
            Dim Stellen() As String = Segmente(mValue, mStellenanzahl)
            Using Pinsel As New SolidBrush(ForeColor)
                For i As Integer = 0 To Stellen.Length - 1
                    For Each s As Char In Stellen(i)
                        e.Graphics.FillRectangle(Pinsel, Segment(s, i * sw + sw / 10, h / 10, sw * 0.6F, h * 0.8F, t))
                    Next
                Next
            End Using
        End Sub

        ' The rectangle of segment s in a digit of width w and height hh at (x, y), bars t thick.
        Private Shared Function Segment(s As Char, x As Single, y As Single, w As Single, hh As Single, t As Single) As RectangleF
            Dim m As Single = y + (hh - t) / 2
            Dim u As Single = y + hh - t
            Select Case s
                Case "a"c : Return New RectangleF(x + t, y, w - 2 * t, t)
                Case "g"c : Return New RectangleF(x + t, m, w - 2 * t, t)
                Case "d"c : Return New RectangleF(x + t, u, w - 2 * t, t)
                Case "f"c : Return New RectangleF(x, y + t, t, m - y - t)
                Case "b"c : Return New RectangleF(x + w - t, y + t, t, m - y - t)
                Case "e"c : Return New RectangleF(x, m + t, t, u - m - t)
                Case "c"c : Return New RectangleF(x + w - t, m + t, t, u - m - t)
                Case "."c : Return New RectangleF(x + w + t / 2, u, t, t)
            End Select
            Return RectangleF.Empty
        End Function

    End Class

End Namespace
