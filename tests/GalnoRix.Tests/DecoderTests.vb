Imports System.Collections
Imports System.Globalization
Imports System.Threading
Imports GalnoRix

''' <summary>
''' The channel decoders, the channel output formatting and the Excellon reader, run under a
''' culture whose decimal separator is a comma or a point, as on the users' machines. They rest on
''' the text helpers of STRINGFUNCTIONS (bit order, BCD, invariant decimal point, separator, units).
''' </summary>
<Collection("Programmzustand")>
Public Class DecoderTests
    Implements IDisposable

    ''' <summary>
    ''' Captured when the instance is constructed, so Dispose can put back the culture the test
    ''' thread had before Kultur changed it.
    ''' </summary>
    Private ReadOnly Vorher As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = Vorher
    End Sub

    ''' <summary>
    ''' Switching between de-DE (comma) and en-US (point) shows whether the decimal separator
    ''' follows the thread culture or the program's own settings.
    ''' </summary>
    Private Shared Sub Kultur(ByVal Name As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(Name)
    End Sub

    ''' <summary>Wire bytes of a reading whose decoder reverses the bits; T is the reversed word, MSB first.</summary>
    Private Shared Function Draht(ByVal T As String) As Byte()
        ' Reversing the text puts the wire's bit order back. For example, a 24-character T gives 3
        ' bytes, each parsed MSB first from 8 characters. Any trailing characters beyond a
        ' multiple of 8 are dropped by the integer division.
        Dim w As String = StrReverse(T)
        Dim b(w.Length \ 8 - 1) As Byte
        For i As Integer = 0 To b.Length - 1
            b(i) = Convert.ToByte(w.Substring(8 * i, 8), 2)
        Next
        Return b
    End Function

    Private Shared Sub KanalA(ByVal T As Integer)
        ' The count is masked to 24 bits and padded to 24 digits, giving 3 bytes from index 5. For
        ' Not 10000, the masked value is &HFFD8EF, which has bit 23 set.
        Draht(Convert.ToString(T And &HFFFFFF, 2).PadLeft(24, "0"c)).CopyTo(STEUERFUNKTION.emf_A, 5)
    End Sub

    Private Shared Function Bcd(ByVal Ziffern As String) As String
        Dim s As String = ""
        For Each c As Char In Ziffern
            ' AscW(c) - 48 turns a digit character '0' to '9' into its value. Each value becomes 4
            ' bits, so "012345" gives 24 bits.
            s &= Convert.ToString(AscW(c) - 48, 2).PadLeft(4, "0"c)
        Next
        Return s
    End Function

    <Fact>
    Public Sub TypA_ReadsInvertedPositiveAndPlainNegativeCountsPerUnit()
        Kultur("de-DE")
        STEUERFUNKTION.nA = 5
        ' Under de-DE the expected text uses a decimal comma. The same wire bytes are read first
        ' as mm, then as degrees through the rotary resolution and factor.
        KanalA(Not 10000) ' bit 23 set: positive, the count sent inverted
        STEUERFUNKTION.einheitTypA = "mm"
        Assert.Equal("12,40 mm", STEUERFUNKTION.TypA())
        Variable.RotaryResolutionValue(1) = 0.36
        Variable.RotaryFaktor(1) = 1
        STEUERFUNKTION.einheitTypA = "°"
        Assert.Equal("446,4844 °", STEUERFUNKTION.TypA())
        KanalA(10000) ' bit 23 clear: negative
        STEUERFUNKTION.einheitTypA = "inch"
        Assert.Equal("-0,4883 inch", STEUERFUNKTION.TypA())
    End Sub

    <Fact>
    Public Sub TypB_ReadsBcdDigitsWithUnitHalfStepAndSignFlags()
        Kultur("de-DE")
        STEUERFUNKTION.nB = 2
        ' 8 flag bits plus 24 BCD bits make 32 bits, which are written as 4 bytes from index 2.
        Draht("00000101" & Bcd("012345")).CopyTo(STEUERFUNKTION.emf_B, 2) ' mm, negative
        Assert.Equal("-123,45 mm", STEUERFUNKTION.TypB(0, True))
        Draht("00000010" & Bcd("001234")).CopyTo(STEUERFUNKTION.emf_B, 2) ' inch + 0.0005
        Assert.Equal("1,2345 inch", STEUERFUNKTION.TypB(0, True))
        Assert.Equal("31,36 mm", STEUERFUNKTION.TypB(1, True))
        Assert.Equal("False", STEUERFUNKTION.SetoptUnits)
    End Sub

    <Fact>
    Public Sub AdapterId_IsComparedBitReversed()
        ' The same first byte with a different second byte gives another adapter name. A changed
        ' first byte gives no name.
        Assert.Equal(" QUAD ", STEUERFUNKTION.AdapterTypeByVal(&H55, &H85))
        Assert.Equal(" ANLOG ", STEUERFUNKTION.AdapterTypeByVal(&H55, &H8B))
        Assert.Equal("", STEUERFUNKTION.AdapterTypeByVal(&HAA, &H85))
    End Sub

    <Fact>
    Public Sub Verarbeiten_SetsChosenSeparatorCutsUnitsAndProcessorReadsItBack()
        ' The culture is en-US, yet the chosen separator "," appears in the output. The multiplier
        ' of 2 turns 12,40 into 24,80 for the global channel value.
        Kultur("en-US")
        STEUERFUNKTION.nA = 5
        KanalA(Not 10000)
        STEUERFUNKTION.kanalfertig = "6"
        STEUERFUNKTION.typKanal1 = "48"
        STEUERFUNKTION.typKanal1AB = "A"
        Variable.optMm_checked(1) = True
        Variable.ckbTz_text(1) = ","
        Variable.ckbUs_checkstate(1) = 1
        Variable.GlobalUnitsKanal(1) = 1
        Variable.ProzessorEnable(1) = True
        Variable.Multiplikator(1) = 2
        STEUERFUNKTION.Verarbeiten()
        Assert.Equal("12,40", Variable.OutputText(1))
        Assert.Equal("24,80", Variable.NPGlobalKanal(1))
        ' With the culture now de-DE and the separator ".", the key data uses a point. This shows
        ' the chosen setting wins over the culture.
        Kultur("de-DE")
        Variable.ckbUs_checkstate(1) = 0
        Variable.ckbTz_text(1) = "."
        Variable.ProzessorEnable(1) = False
        STEUERFUNKTION.Verarbeiten()
        Assert.Equal("12.40 mm", Variable.strKeyData(1))
    End Sub

    <Fact>
    Public Sub ExcellonReader_ReadsToolSizeAndCoordinatesWithInvariantPoint()
        Kultur("de-DE")
        Variable.ExcellonProcessingTime = 50000000
        ' The tool size and coordinates are parsed with a point despite de-DE. The asserts scale
        ' X125000 to 12.5 and Y-30000 to -3.
        Excellon.ExcellonReader(New ArrayList From {"M71", "T1C0.5", "T1", "X125000Y-30000", "M30"})
        Assert.Equal(1, Variable.NumberOfHoles)
        Assert.Equal(0.5D, Variable.Holes(1).Diameter)
        Assert.Equal(12.5D, Variable.Holes(1).X)
        Assert.Equal(-3D, Variable.Holes(1).Y)
    End Sub

    <Fact>
    Public Sub Capture_AppendsPrefixedReadingToTheChannelFile()
        Dim Datei As String = IO.Path.GetTempFileName()
        Variable.strFileOutputPath(2) = Datei
        Variable.blnFileEnable(2) = True
        Variable.blnFilePrefixEnable(2) = True
        Variable.strFilePrefix(2) = "P: "
        Variable.NPGlobalKanal(2) = "12.40 mm"
        STEUERFUNKTION.ProcessCapture(2)
        STEUERFUNKTION.ProcessCapture(2)
        ' Closing and clearing the writer releases the file for reading. Resetting the enable flag
        ' keeps this shared program state from reaching later tests.
        Variable.IntoFileWriter(2).Close()
        Variable.IntoFileWriter(2) = Nothing
        Variable.blnFileEnable(2) = False
        Assert.Equal({"P: 12.40 mm", "P: 12.40 mm"}, IO.File.ReadAllLines(Datei))
        IO.File.Delete(Datei)
    End Sub

End Class
