Imports System.Globalization

''' <summary>
''' Text helpers of the channel decoders, the outputs and the settings readers. "IP" reads a number
''' with the invariant decimal point and also takes a comma for it, because ToString and CStr write
''' the separator of the current culture (a comma under German settings). Bit strings are written
''' MSB first, one "0" or "1" per bit.
''' </summary>
Module STRINGFUNCTIONS

    ''' <summary>Val with a comma read as the point: "-12,5 mm" gives -12.5, no number gives 0.</summary>
    Public Function ValIP(ByVal s As String) As Double
        Return Val(Replace(s, ",", "."))
    End Function

    ''' <summary>CDbl and CDec with a comma read as the point; text that is no number throws as there.</summary>
    Public Function CDblIP(ByVal s As String) As Double
        Return Double.Parse(Replace(s, ",", "."), NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    Public Function CDecIP(ByVal s As String) As Decimal
        Return Decimal.Parse(Replace(s, ",", "."), NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Keeps the digits, signs and separators of an entry, "12,5 mm" gives "12,5"; "0" if none.</summary>
    Public Function NumericString(ByVal s As String) As String
        Dim Ergebnis As String = ""
        For Each c As Char In s & ""
            If InStr("0123456789-.,", c) > 0 Then Ergebnis &= c
        Next
        Return If(Ergebnis = "", "0", Ergebnis)
    End Function

    ''' <summary>Eight characters, MSB first: Mid(BinByte(b), 8, 1) is bit 0.</summary>
    Public Function BinByte(ByVal b As Byte) As String
        Return Convert.ToString(b, 2).PadLeft(8, "0"c)
    End Function

    ''' <summary>Reverses the first n characters and keeps the rest; n beyond the end reverses all.</summary>
    Public Function ReverseIt(ByVal strS As String, ByVal n As Integer) As String
        If n > Len(strS) Then n = Len(strS)
        Return StrReverse(Left(strS, n)) & Mid(strS, n + 1)
    End Function

    ''' <summary>Value of a bit string, first character the MSB; "" gives 0.</summary>
    Public Function BintoDez(ByVal s As String) As Long
        Dim Wert As Long
        For Each c As Char In s & ""
            Wert = 2 * Wert + If(c = "1"c, 1, 0)
        Next
        Return Wert
    End Function

    Public Function NibbleToDez(ByVal s As String) As Byte
        Return CByte(BintoDez(s))
    End Function

    ''' <summary>Flips every bit character.</summary>
    Public Function Invert(ByVal bits As String) As String
        Return bits.Replace("0", "x").Replace("1", "0").Replace("x", "1")
    End Function

    ''' <summary>BCD bit string to its digits, four bits a digit, MSB first: "00010010" gives "12".</summary>
    Public Function BcdSplit(ByVal s As String) As String
        Dim Ziffern As String = ""
        For i As Integer = 1 To Len(s) Step 4
            Ziffern &= NibbleToDez(Mid(s, i, 4)).ToString
        Next
        Return Ziffern
    End Function

    ''' <summary>Two upper-case hex digits: 10 gives "0A".</summary>
    Public Function Byte2Hex(ByVal b As Byte) As String
        Return b.ToString("X2")
    End Function

    ''' <summary>Hex digits to a decimal string, as Byte.Parse reads it: "0A" gives "10", "" gives "0".</summary>
    Public Function HextoDez(ByVal s As String) As String
        Return CStr(Val("&H" & s))
    End Function

    ''' <summary>
    ''' TypA's text in the formats of the other decoders: mm with two decimals, inch with three or
    ''' four, degrees with four; Wert is the scaled magnitude as CStr wrote it.
    ''' </summary>
    Public Function TypAFormatmm(ByVal Wert As String) As String
        Return ValIP(Wert).ToString("####0.00") & " mm"
    End Function

    Public Function TypAFormatInch(ByVal Wert As String) As String
        Return ValIP(Wert).ToString("####0.000#") & " inch"
    End Function

    ''' <summary>
    ''' Wert is the millimetre reading times RotaryFaktor; as in TypB, BIN6 and TypMitutoyo the angle
    ''' is its hundredths times the rotary resolution.
    ''' </summary>
    Public Function TypAFormatdeg(ByVal Wert As String, ByVal Resolution As Double) As String
        Return (ValIP(Wert) * 100 * Resolution).ToString("####0.0000") & " °"
    End Function

    ''' <summary>
    ''' Degrees as "DDD°MMmSSs" (11 display places with the sign column), whole seconds. With
    ''' Vorzeichenstelle a positive angle gets "X", the blank digit, in the sign column.
    ''' </summary>
    Public Function DEG2DMS(ByVal v As Double, ByVal Vorzeichenstelle As Boolean) As String
        Dim Sekunden As Long = CLng(Math.Round(Math.Abs(v) * 3600))
        Dim DMS As String = (Sekunden \ 3600).ToString("000") & "°" & ((Sekunden \ 60) Mod 60).ToString("00") & "m" & (Sekunden Mod 60).ToString("00") & "s"
        If v < 0 Then Return "-" & DMS
        Return If(Vorzeichenstelle, "X", "") & DMS
    End Function

    ''' <summary>
    ''' Blank digits ("X") that fill a reading up to digits places: one place is the sign column,
    ''' each digit of s takes one, the decimal point and the unit none.
    ''' </summary>
    Public Function FillSpaces(ByVal s As String, ByVal digits As Integer) As String
        Dim Frei As Integer = digits - 1
        For Each c As Char In s & ""
            If Char.IsDigit(c) Then Frei -= 1
        Next
        Return If(Frei > 0, StrDup(Frei, "X"c), "")
    End Function

    ''' <summary>Puts sep in place of the decimal separator, whichever of "." and "," s has; no sep keeps s.</summary>
    Public Function Trennzeichensetzen(ByVal s As String, ByVal sep As String) As String
        If sep = "" Then Return s
        Return Replace(Replace(s, ",", sep), ".", sep)
    End Function

    ''' <summary>With checkstate 1 (checked) cuts the unit, everything from the first blank: "12.34 mm" gives "12.34".</summary>
    Public Function Killunits(ByVal s As String, ByVal checkstate As Byte) As String
        If checkstate <> 1 OrElse InStr(s, " ") = 0 Then Return s
        Return Left(s, InStr(s, " ") - 1)
    End Function

    Public Function CBoolInt(ByVal b As Boolean) As Integer
        Return InvertCBool(b)
    End Function

End Module
