Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' Offset and tool tables, Excellon import, point collection and pantograph, through
''' their windows' controls and the processor as the display pass runs it.
''' </summary>
<Collection("Programmzustand")>
Public Class OffsetPointJobTests

    ''' <summary>
    ''' Only the form's direct children are searched; the result is the first grid found, or Nothing
    ''' when there is none.
    ''' </summary>
    Private Shared Function Tabelle(ByVal f As Form) As DataGridView
        For Each c As Control In f.Controls
            If TypeOf c Is DataGridView Then Return CType(c, DataGridView)
        Next
        Return Nothing
    End Function

    ''' <summary>Fixture 1 adds 5 to channel 1 once applied (not when the question is denied); tool 3 adds its X, inverted its -X offset.</summary>
    <Fact>
    Public Sub Offsets_ZeileAnwendenGehtInDieAnzeige()
        ' The windows and message boxes run on an STA thread. Shared Variable state is reset in
        ' Finally, because other tests in the collection read it.
        AufSTA(Sub()
                   ' Channel 1 runs through the processor with multiplier 1 and no offset, so each
                   ' result is the reading plus the applied offsets. Fixture 1 holds 5; tool 3
                   ' holds 2 and -1.
                   Variable.ProzessorEnable(1) = True : Variable.Multiplikator(1) = 1 : Variable.Offset(1) = 0
                   Variable.Fixtures(1, 1) = 5
                   Variable.Tool(1, 3) = 2 : Variable.Tool(2, 3) = -1
                   Try
                       Using f As New frmOffsets
                           f.Show()
                           ' Row 1 is fixture 1.
                           Tabelle(f).CurrentCell = Tabelle(f).Rows(1).Cells(1)
                           Dim T = Variable.strfrmOffsets
                           ' The apply key asks first. Answering No leaves ActualFixture at 0;
                           ' answering Yes makes it 1.
                           Assert.Equal(T(11) & T(2) & "1" & T(12), Meldung(Sub() Klicken(f, T(10)), DialogResult.No))
                           Assert.Equal(0, Variable.ActualFixture)
                           Meldung(Sub() Klicken(f, T(10)), DialogResult.Yes)
                           Assert.Equal(1, Variable.ActualFixture)
                       End Using
                       ' Reading 2 plus fixture 5 gives 7.
                       STEUERFUNKTION.Prozessor(1, "2")
                       Assert.Equal(7.0, Variable.ProzessorResult(1))
                       Using f As New frmToolOffset
                           f.Show()
                           ' Row 3 is tool 3: 2 + 5 + 2 = 9. Inverted, the result is 2 + 5 + (-1)
                           ' = 6, so inversion takes Tool(2, 3) in place of Tool(1, 3).
                           f.dgvToolOffsets.CurrentCell = f.dgvToolOffsets.Rows(3).Cells(0)
                           Meldung(Sub() Klicken(f, Variable.strfrmToolOffset(14)), DialogResult.Yes)
                           STEUERFUNKTION.Prozessor(1, "2")
                           Assert.Equal(9.0, Variable.ProzessorResult(1))
                           f.chkInvertieren.Checked = True
                           STEUERFUNKTION.Prozessor(1, "2")
                           Assert.Equal(6.0, Variable.ProzessorResult(1))
                       End Using
                   Finally
                       ' Fixture, tool and tool-offset values go back to zero so later tests see
                       ' no offsets.
                       Variable.ProzessorEnable(1) = False
                       Variable.Fixtures(1, 1) = 0 : Variable.ActualFixture = 0
                       Variable.Tool(1, 3) = 0 : Variable.Tool(2, 3) = 0 : Variable.ActualTool = 0 : Variable.ToolMode = False
                       Variable.AktualWerkzeugOffset(1) = 0 : Variable.AktualWerkzeugOffsetTemp(1) = 0
                   End Try
               End Sub)
    End Sub

    ''' <summary>Two tools, three holes, in a metric and an inch file, read in the time Form_Initialisieren gives; an empty file has no holes.</summary>
    <Fact>
    Public Sub Excellon_MetrischUndZoll()
        AufSTA(Sub()
                   Dim Datei As String = Path.GetTempFileName()
                   ' Writes the lines, parses them and returns the count, the diameters of holes 1
                   ' and 3, X of holes 1 to 3 and Y of hole 3. Holes are numbered from 1.
                   Dim Lesen = Function(Zeilen As String()) As Decimal()
                                   File.WriteAllLines(Datei, Zeilen)
                                   Excellon.ExcellonReader(Excellon.TextFileReader(Datei))
                                   Dim h = Variable.Holes
                                   Return {Variable.NumberOfHoles, h(1).Diameter, h(3).Diameter, h(1).X, h(2).X, h(3).X, h(3).Y}
                               End Function
                   Try
                       ' In metric (M71), coordinates are divided by 10000, so X100000 is 10 and
                       ' Y-25000 is -2.5. In inch (M72), values become mm: C0.035 is 0.889, X10000
                       ' is one inch (25.4), Y2500 is 6.35.
                       Assert.Equal({3D, 0.8D, 1.2D, 10D, 20D, 15D, -2.5D}, Lesen({"M48", "M71", "T1C0.8", "T2C1.2", "%", "T1", "X100000Y50000", "X200000Y50000", "T2", "X150000Y-25000", "M30"}))
                       Assert.Equal({3D, 0.889D, 3.175D, 25.4D, 50.8D, -38.1D, 6.35D}, Lesen({"M48", "M72", "T1C0.035", "T2C0.125", "%", "T1", "X10000Y5000", "X20000Y5000", "T2", "X-15000Y2500", "M30"}))
                       ' Each hole keeps the tool selected before it; these come from the inch
                       ' file read last.
                       Assert.Equal({"T1", "T2"}, {Variable.Holes(2).Tool, Variable.Holes(3).Tool})
                       ' A line with text after the Y value, and a hole after the end M30: neither is read.
                       Dim Gelesen As Decimal() = Nothing
                       ' No message text appears, and the values equal the first file's, so
                       ' neither X250000 nor X300000 became a hole.
                       Assert.Equal("", Meldung(Sub() Gelesen = Lesen({"M48", "M71", "T1C0.8", "T2C1.2", "%", "T1", "X100000Y50000", "X200000Y50000", "X250000Y50000 ;", "T2", "X150000Y-25000", "M30", "X300000Y0"})))
                       Assert.Equal({3D, 0.8D, 1.2D, 10D, 20D, 15D, -2.5D}, Gelesen)
                       ' An empty file sets NumberOfHoles to 0 rather than keeping the previous
                       ' three.
                       File.WriteAllText(Datei, "")
                       Excellon.ExcellonReader(Excellon.TextFileReader(Datei))
                       Assert.Equal(0, Variable.NumberOfHoles)
                   Finally
                       File.Delete(Datei)
                   End Try
               End Sub)
    End Sub

    ''' <summary>Two points taken from the readings are saved and read back; a field that is no number and a scale that is none are refused.</summary>
    <Fact>
    Public Sub Punktsammlung_AktuellSpeichernUndZurueck()
        AufSTA(Sub()
                   Dim T = Variable.strfrmPointCollection
                   Dim Datei As String = Path.GetTempFileName()
                   ' Fresh arrays hold 256 names and 4 x 256 coordinates; channels 1 and 2 are set
                   ' to mm.
                   ReDim Variable.PointNames(255)
                   ReDim Variable.Point(3, 255)
                   Variable.optMm_checked(1) = True : Variable.optMm_checked(2) = True
                   Try
                       Dim f = GalnoRix.My.MyProject.Forms.frmPointCollection
                       f.Show()
                       ' Each T(14) click stores the current readings as the next point: first
                       ' (1.5, -2), then (3, 4).
                       Lesen(1, 1.5) : Lesen(2, -2) : Lesen(3, 0) : Klicken(f, T(14))
                       Lesen(1, 3) : Lesen(2, 4) : Klicken(f, T(14))
                       f.Speichern(Datei)
                       ' Names are cleared before importing, so the names checked must come from
                       ' the file. The third slot stays Nothing because only two points were
                       ' saved.
                       ReDim Variable.PointNames(255)
                       f.Importieren(Datei)
                       Assert.Equal({"1", "2", Nothing}, {Variable.PointNames(0), Variable.PointNames(1), Variable.PointNames(2)})
                       Assert.Equal({1.5D, -2D, 3D, 4D}, {Variable.Point(0, 0), Variable.Point(1, 0), Variable.Point(0, 1), Variable.Point(1, 1)})
                       f = GalnoRix.My.MyProject.Forms.frmPointCollection
                       Assert.Equal(2, f.dgvPoints.Rows.Count)

                       ' A line whose third field is x is refused with message T(30), and the
                       ' points already loaded remain.
                       File.WriteAllLines(Datei, {"A;1;x;0;0"})
                       Assert.Equal(T(30), Meldung(Sub() f.Importieren(Datei)))
                       Assert.Equal("2", Variable.PointNames(1))
                       f.txtScale.Text = "abc"
                       ' OnValidated is protected, so it is called through reflection to run the
                       ' scale check as leaving the field would. The text abc is refused and
                       ' ExcellonScale keeps 1.
                       Dim Validiert As MethodInfo = GetType(Control).GetMethod("OnValidated", BindingFlags.Instance Or BindingFlags.NonPublic)
                       Assert.Equal(T(10) & "?", Meldung(Sub() Validiert.Invoke(f.txtScale, {EventArgs.Empty})))
                       Assert.Equal(1D, Variable.ExcellonScale)
                       f.Close()
                   Finally
                       Variable.optMm_checked(1) = False : Variable.optMm_checked(2) = False
                       File.Delete(Datei)
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' A square from four readings with the pen down since the window opened, the first segment
    ''' after a new pen-down, and the clear key.
    ''' </summary>
    <Fact>
    Public Sub Pantograph_QuadratMitStiftUnten()
        AufSTA(Sub()
                   ' X, Y and Z follow channels 1, 2 and 3 (indices 0 to 2). Z at -1 is below draw
                   ' level 0, so the pen is down from the start.
                   Variable.PantographChannelAssignmentX = 0 : Variable.PantographChannelAssignmentY = 1 : Variable.PantographChannelAssignmentZ = 2
                   Variable.PantographDrawOption = 1 : Variable.PantographDrawZLevel = 0 : Variable.PantographFilter = 0
                   Lesen(1, 0) : Lesen(2, 0) : Lesen(3, -1)
                   Dim f As frmPantograph = GalnoRix.My.MyProject.Forms.frmPantograph
                   f.Show()
                   Try
                       ' Returns the path points with consecutive repeats removed, so each reading
                       ' that moves adds one point.
                       Dim Strecke = Function() As List(Of PointF)
                                         Dim l As New List(Of PointF)
                                         For Each p As PointF In f.mousePath.PathPoints
                                             If l.Count = 0 OrElse l(l.Count - 1) <> p Then l.Add(p)
                                         Next
                                         Return l
                                     End Function
                       ' Screen Y runs downward at one pixel per unit: reading (10, 10) lands at
                       ' Mitte + (10, -10), where Mitte is the starting point at reading (0, 0).
                       For Each p In {(10, 0), (10, 10), (0, 10), (0, 0)}
                           Lesen(1, p.Item1) : Lesen(2, p.Item2)
                       Next
                       Dim Mitte As PointF = Strecke()(0)
                       Assert.Equal({Mitte, Mitte + New SizeF(10, 0), Mitte + New SizeF(10, -10), Mitte + New SizeF(0, -10), Mitte}, Strecke())
                       ' Z 1 lifts the pen and X moves to 20 undrawn. Z -1 lowers it, and Y 10
                       ' draws from (20, 0) to (20, -10). These are points 5 and 6, after the five
                       ' of the square.
                       Lesen(3, 1) : Lesen(1, 20) : Lesen(3, -1) : Lesen(2, 10)
                       Assert.Equal({Mitte + New SizeF(20, 0), Mitte + New SizeF(20, -10)}, Strecke().GetRange(5, 2))
                       ' The clear key empties the path.
                       Klicken(f, Variable.strfrmPantograph(3))
                       Assert.Equal(0, f.mousePath.PointCount)
                   Finally
                       f.Close()
                   End Try
               End Sub)
    End Sub

End Class
