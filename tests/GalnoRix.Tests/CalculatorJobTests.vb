Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' Steps through a window as a user takes them: on one STA thread for all, as the program's UI
''' thread, whose default forms (MDIMain with the texts and start values of its
''' Form_Initialisieren) stay from step to step; the message boxes answered.
''' </summary>
Public Module Fenster

    ''' <summary>
    ''' Steps queued by any test thread and run one after another by the single UI thread; the
    ''' collection is never completed, so that thread waits for further steps for as long as the
    ''' process runs.
    ''' </summary>
    Private ReadOnly Schritte As New Concurrent.BlockingCollection(Of Action)
    ''' <summary>
    ''' Created on the first call to AufSTA and kept afterwards, so the default forms built on it
    ''' are reused by later steps.
    ''' </summary>
    Private UI As Thread

    Public Sub AufSTA(ByVal Aktion As Action)
        ' The lock ensures that two tests arriving at once start only one UI thread.
        SyncLock Schritte
            If UI Is Nothing Then
                ' The thread takes steps from the queue in the order they were added, blocking
                ' while the queue is empty; as a background thread it does not keep the test
                ' process alive.
                UI = New Thread(Sub()
                                    For Each Schritt As Action In Schritte.GetConsumingEnumerable()
                                        Schritt()
                                    Next
                                End Sub) With {.IsBackground = True}
                ' The apartment state has to be set before Start; the clipboard and the modal
                ' message boxes used by the steps need an STA thread.
                UI.SetApartmentState(ApartmentState.STA)
                UI.Start()
            End If
        End SyncLock
        ' Fehler and Fertig are shared between the caller and the queued step, which fills and
        ' signals them.
        Dim Fehler As Exception = Nothing
        Dim Fertig As New ManualResetEvent(False)
        ' Only the wrapper runs on the UI thread; the caller stays here until that wrapper has
        ' finished.
        Schritte.Add(Sub()
                         Try
                             ' Reading the default MDIMain creates it on this thread if none
                             ' exists yet, so its initialisation has set the texts and start
                             ' values before Aktion runs.
                             Dim Haupt = GalnoRix.My.MyProject.Forms.MDIMain
                             Aktion()
                         Catch ex As Exception
                             Fehler = ex
                         Finally
                             ' The signal is set in Finally so the waiting test also wakes when
                             ' Aktion throws, such as a failed Assert.
                             Fertig.Set()
                         End Try
                     End Sub)
        Fertig.WaitOne()
        ' The step's exception is rethrown on the test thread, with the original one kept as the
        ' inner exception, so the test fails with its message.
        If Fehler IsNot Nothing Then Throw New Exception("on the STA thread", Fehler)
    End Sub

    ''' <summary>The text of the message box that Aktion shows, closed with Antwort; "" if none.</summary>
    Public Function Meldung(ByVal Aktion As Action, Optional ByVal Antwort As DialogResult = DialogResult.OK) As String
        Dim Text As String = ""
        ' A Windows Forms timer ticks on the thread that created it, here the UI thread; while
        ' Aktion waits in a modal message box, that box's message loop dispatches the ticks.
        Dim Uhr As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     ' The message box is recognised by its form type's name, and
                                     ' its text is read from the private field msgbox_text.
                                     If f.GetType.Name = "MessageBoxForm" Then
                                         Text = CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
                                         ' Setting DialogResult closes the modal box; the timer
                                         ' stops after the first box, so a second box would stay
                                         ' open.
                                         f.DialogResult = Antwort
                                         Uhr.Stop()
                                         Exit For
                                     End If
                                 Next
                             End Sub
        Uhr.Start()
        Try
            Aktion()
        Finally
            ' The timer is disposed in Finally; if no box appeared, Text is still "" and that is
            ' what the caller gets.
            Uhr.Dispose()
        End Try
        Return Text
    End Function

    ''' <summary>Clicks the button with this text in the window.</summary>
    Public Sub Klicken(ByVal c As Control, ByVal Text As String)
        Dim b As Button = Knopf(c, Text)
        ' A missing button fails the test with its caption instead of a null reference.
        Assert.True(b IsNot Nothing, "no button " & Text)
        b.PerformClick()
    End Sub

    Private Function Knopf(ByVal c As Control, ByVal Text As String) As Button
        ' Depth-first search: the control itself is checked before its children, in their
        ' collection order, and the first match wins.
        If TypeOf c Is Button AndAlso c.Text = Text Then Return CType(c, Button)
        For Each k As Control In c.Controls
            Dim b As Button = Knopf(k, Text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>Channel k reads Wert, as a poll's display pass takes it (processor off).</summary>
    Public Sub Lesen(ByVal k As Integer, ByVal Wert As Double)
        ' Stored with the invariant culture, so 0.5 always becomes "0.5" whatever the machine's
        ' decimal separator is.
        Variable.GlobalKanal(k) = Wert.ToString(Globalization.CultureInfo.InvariantCulture)
        ' Runs the display pass over the stored readings, as the poll would.
        STEUERFUNKTION.WerteAktualisieren()
    End Sub

    ''' <summary>Lets the window's timers run until Bedingung holds (at most five seconds).</summary>
    Public Function Warten(ByVal Bedingung As Func(Of Boolean)) As Boolean
        Dim Ende As Date = Now.AddSeconds(5)
        ' The condition is checked before the deadline, so one that already holds returns True
        ' without pumping messages.
        Do Until Bedingung()
            If Now > Ende Then Return False
            ' DoEvents lets this thread's timers and messages run; the 10 ms sleep spaces the
            ' checks.
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

End Module

''' <summary>
''' The CNC calculators and measurements, each through its window's own fields and
''' buttons: cone, bolt hole circle, linear pattern, midpoint, circle centre, angle and length.
''' </summary>
<Collection("Programmzustand")>
Public Class CalculatorJobTests

    ''' <summary>Angle from length and diameters, length back from the angle, too few values refused.</summary>
    <Fact>
    Public Sub Kegel_WinkelLaengeUndFehlendeWerte()
        ' Cone: (20 - 10) / 2 = 5 over a length of 50 gives atan(0.1) = 5.7106° as the half angle
        ' and 11.4212° as the full angle; Kd is filled as 10 from Kr 5.
        AufSTA(Sub()
                   Using f As New frmConeCalculator
                       f.Show()
                       Dim T = Variable.strfrmConeCalculator
                       f.txtL.Text = "50" : f.txtGD.Text = "20" : f.txtKr.Text = "5" : f.txta.Text = ""
                       Klicken(f, T(21))
                       Assert.Equal({"11.4212", "5.7106", "10"}, {f.txta.Text, f.txtah.Text, f.txtKd.Text})
                       ' Back the other way: a half angle of 26.565° has tangent 0.5, and (40 -
                       ' 10) / 2 = 15 divided by 0.5 gives a length of 30.
                       f.txtL.Text = "" : f.txtGD.Text = "40" : f.txtKd.Text = "10" : f.txta.Text = "53.1301"
                       Klicken(f, T(21))
                       Assert.Equal("30", f.txtL.Text)
                       f.txtL.Text = "" : f.txta.Text = ""
                       ' With neither the length nor the angle given, a message box appears and
                       ' the length field stays empty.
                       Assert.Equal(T(3) & "?", Meldung(Sub() Klicken(f, T(21))))
                       Assert.Equal("", f.txtL.Text)
                   End Using
               End Sub)
    End Sub

    ''' <summary>The holes become the points that the control panel steps through; a count that is no number is refused.</summary>
    <Fact>
    Public Sub Teilkreis_BohrungenWerdenPunkteDesBedienfelds()
        ' Holes on diameter 100 around (0, 0), starting at 0°: with 4 of them they lie at (50, 0),
        ' (0, 50), (-50, 0), (0, -50), and no fifth name is set.
        AufSTA(Sub()
                   Dim T = Variable.strfrmBoltHoleCircle
                   Dim Vorher = {Variable.optMm_checked(1), Variable.optMm_checked(2)}
                   Using f As New frmBoltHoleCircle
                       f.Show()
                       f.txtX.Text = "0" : f.txtY.Text = "0" : f.txtD.Text = "100" : f.txtA1.Text = "0" : f.txtA2.Text = "360"
                       f.txtN.Text = "4"
                       Klicken(f, T(5))
                       Assert.Equal({T(20) & "1", T(20) & "4", Nothing}, {Variable.PointNames(0), Variable.PointNames(3), Variable.PointNames(4)})
                       Assert.Equal({50D, 0D, 0D, 50D, -50D, 0D}, {Variable.Point(0, 0), Variable.Point(1, 0), Variable.Point(0, 1), Variable.Point(1, 1), Variable.Point(0, 2), Variable.Point(1, 2)})
                       Assert.Equal(4, GalnoRix.My.MyProject.Forms.frmPointCollection.dgvPoints.Rows.Count)
                       ' The control panel's hole keys: channels 1 and 2 (X and Y, mm) read 0 over hole 2.
                       Variable.optMm_checked(1) = True : Variable.optMm_checked(2) = True
                       ' The mm flags are restored in Finally, so a failed assertion does not
                       ' leave them set for later tests sharing the program state.
                       Try
                           With GalnoRix.My.MyProject.Forms.frmCP
                               .cmdHoles_Click(Nothing, EventArgs.Empty)
                               ' Stepping to hole 2 at (0, 50) sets the offsets 0 and -50, so the
                               ' readouts show 0 over that hole.
                               .cmdHolesNext_Click(Nothing, EventArgs.Empty)
                               Assert.Equal(0.0, Variable.AktualPointOffset(1))
                               Assert.Equal(-50.0, Variable.AktualPointOffset(2))
                               .cmdHoles_Click(Nothing, EventArgs.Empty)
                           End With
                       Finally
                           Variable.optMm_checked(1) = Vorher(0) : Variable.optMm_checked(2) = Vorher(1)
                       End Try
                       ' With 6 holes the pitch is 360 / 6 = 60°, and hole 2 lies at 50·cos 60° =
                       ' 25 and 50·sin 60° = 43.3013.
                       f.txtN.Text = "6"
                       Klicken(f, T(5))
                       Assert.Equal(T(20) & "6", Variable.PointNames(5))
                       Assert.Equal({25D, 43.3013D}, {Variable.Point(0, 1), Variable.Point(1, 1)})
                       Assert.Equal("60", f.txtA3.Text)
                       f.txtN.Text = "abc"
                       ' A count that is no number brings up a message box and leaves the points
                       ' of the last valid run in place.
                       Assert.Equal(T(9) & "?", Meldung(Sub() Klicken(f, T(5))))
                       Assert.Equal(T(20) & "6", Variable.PointNames(5))
                   End Using
                   ' The point list opened by the calculation is closed so that a later test gets
                   ' a new default instance.
                   GalnoRix.My.MyProject.Forms.frmPointCollection.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' A 3 by 2 grid from (1, 2): 10 apart at 0° gives x = 1, 11, 21; the reversed second direction
    ''' at 90° puts the next row 5 lower, at y = -3, starting again from x = 1; six points in all.
    ''' </summary>
    <Fact>
    Public Sub LinearesMuster_RasterInZweiRichtungen()
        AufSTA(Sub()
                   Using f As New frmLineHole
                       f.Show()
                       f.txtX.Text = "1" : f.txtY.Text = "2"
                       f.txtD1.Text = "10" : f.txtN1.Text = "3" : f.txtA1.Text = "0"
                       f.txtD2.Text = "5" : f.txtN2.Text = "2" : f.txtA2.Text = "90"
                       f.chkUmkehren2.Checked = True
                       Klicken(f, Variable.strfrmLineHole(5))
                       Assert.Equal(Variable.strfrmLineHole(20) & "6", Variable.PointNames(5))
                       Assert.Null(Variable.PointNames(6))
                       Assert.Equal({21D, 2D, 1D, -3D}, {Variable.Point(0, 2), Variable.Point(1, 2), Variable.Point(0, 3), Variable.Point(1, 3)})
                   End Using
                   GalnoRix.My.MyProject.Forms.frmPointCollection.Close()
               End Sub)
    End Sub

    ''' <summary>Edges measured from the readings 1 and 5 (and 2 and 4) with a tool of 0.5.</summary>
    <Fact>
    Public Sub Mittelpunkt_AusDenMesswerten()
        ' With a tool of 0.5: the midpoint is ((1 + 5) / 2, (2 + 4) / 2) = (3, 3); the lengths are
        ' 5 - 1 - 0.5 = 3.5 and 4 - 2 - 0.5 = 1.5; the corner is 1 + 0.25 and 2 + 0.25.
        AufSTA(Sub()
                   Dim T = Variable.strfrmMidPointFinder
                   Using f As New frmMidPointFinder
                       f.Show()
                       f.txtD.Text = "0.5"
                       Lesen(1, 1) : Lesen(2, 2) : Klicken(f, T(11)) : Klicken(f, T(14))
                       Lesen(1, 5) : Lesen(2, 4) : Klicken(f, T(12)) : Klicken(f, T(15))
                       Klicken(f, T(40))
                       Assert.Equal({"3", "3", "3.5", "1.5", "1.25", "2.25"}, {f.txtXm.Text, f.txtYm.Text, f.txtL.Text, f.txtB.Text, f.txtX0.Text, f.txtY0.Text})
                   End Using
               End Sub)
    End Sub

    ''' <summary>The circle through three points as the camera finds it, with its message for identical points.</summary>
    <Fact>
    Public Sub Kreismittelpunkt_AusDreiPunkten()
        AufSTA(Sub()
                   Dim T = Variable.strfrmCircleCenterFinder
                   Using f As New frmCircleCenterFinder
                       f.Show()
                       f.txtD.Text = "0"
                       f.txtP1X.Text = "0" : f.txtP1Y.Text = "3"
                       f.txtP2X.Text = "3" : f.txtP2Y.Text = "0"
                       f.txtP3X.Text = "0" : f.txtP3Y.Text = "-3"
                       ' (0, 3), (3, 0) and (0, -3) lie on the circle of radius 3 around (0, 0).
                       Klicken(f, T(28))
                       Assert.Equal({"0", "0", "6", "3"}, {f.txtXm.Text, f.txtYm.Text, f.txtGD.Text, f.txtR.Text})
                       f.txtP2X.Text = "0" : f.txtP2Y.Text = "3"
                       ' Two identical points give the message from entry 38 of the window's text
                       ' table instead of a circle.
                       Assert.Equal(T(38), Meldung(Sub() Klicken(f, T(28))))
                       ' A horizontal and a vertical chord: the corners of a right triangle.
                       f.txtP1X.Text = "0" : f.txtP1Y.Text = "0"
                       f.txtP2X.Text = "6" : f.txtP2Y.Text = "0"
                       f.txtP3X.Text = "0" : f.txtP3Y.Text = "8"
                       ' For a right triangle the centre is the midpoint of the hypotenuse, (0, 0)
                       ' to (6, 8), so (3, 4) with diameter 10; "" shows that no box appeared.
                       Assert.Equal("", Meldung(Sub() Klicken(f, T(28))))
                       Assert.Equal({"3", "4", "10", "5"}, {f.txtXm.Text, f.txtYm.Text, f.txtGD.Text, f.txtR.Text})
                   End Using
               End Sub)
    End Sub

    ''' <summary>Three points taken by the capture key of a switch input channel: 90°, then 45°.</summary>
    <Fact>
    Public Sub Winkel_PunkteVomTaster()
        AufSTA(Sub()
                   Dim T = Variable.strfrmAngleMeasurement
                   ' Three-point mode and key input on channel 1 are set here and reset in
                   ' Finally, because these globals are shared with other tests.
                   Variable.MSA3POINTS = True
                   Variable.MSATastereingabe(1) = True
                   Try
                       Using f As New frmAngleMeasurement
                           f.Show()
                           For Each Punkt In {(10, 0), (0, 0), (0, 10)}
                               Lesen(1, Punkt.Item1) : Lesen(2, Punkt.Item2)
                               STEUERFUNKTION.ProcessCapture(1)
                               ' Each capture is allowed to finish its push into the window before
                               ' the next point is read.
                               Assert.True(Warten(Function() Variable.MSAAutoPushRequest = 0))
                           Next
                           Assert.Equal({"10", "0", "0", "0", "0", "10"}, {f.P(1, 0).Text, f.P(1, 1).Text, f.P(2, 0).Text, f.P(2, 1).Text, f.P(4, 0).Text, f.P(4, 1).Text})
                           Assert.Equal("90", f.txtAngle.Text)
                           ' Moving the third point to (10, 10) makes the legs (10, 0) and (10,
                           ' 10) from the vertex (0, 0), which form 45°.
                           f.P(4, 0).Text = "10"
                           Klicken(f, T(28))
                           Assert.Equal("45", f.txtAngle.Text)
                       End Using
                   Finally
                       Variable.MSA3POINTS = False
                       Variable.MSATastereingabe(1) = False
                   End Try
               End Sub)
    End Sub

    ''' <summary>The length between the readings 5 and 10, copied to the clipboard.</summary>
    <Fact>
    Public Sub Laenge_ZwischenZweiMesswerten()
        AufSTA(Sub()
                   Dim T = Variable.strfrmLengthMeasurement
                   Using f As New frmLengthMeasurement
                       f.Show()
                       ' Channels 2 and 3 stay at 0, so only channel 1 changes between the two
                       ' readings: 10 - 5 = 5.
                       Lesen(2, 0) : Lesen(3, 0)
                       Lesen(1, 5) : Klicken(f, T(11))
                       Lesen(1, 10) : Klicken(f, T(15))
                       Klicken(f, T(28))
                       Assert.Equal("5", f.txtLength.Text)
                       Klicken(f, T(29))
                       ' The clipboard can only be read on an STA thread, which AufSTA provides.
                       Assert.Equal("5", Clipboard.GetText())
                   End Using
               End Sub)
    End Sub

End Class
