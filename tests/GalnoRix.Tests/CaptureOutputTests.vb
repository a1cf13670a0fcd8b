Imports System.Windows.Forms
Imports System.Linq
Imports GalnoRix

Partial Public Class Programmlauf

    ''' <summary>CNC > Referenzschalter > Kanal 1 Nullen: a capture on channel 1 zeroes it.</summary>
    Public Sub NullenBeiErfassung()
        Hauptfenster.Invoke(Sub() Hauptfenster.mnuZeroOnCaptureK1.PerformClick())
    End Sub

    ''' <summary>Waits until the zero pulse of channel 1 (ZeroDauer) is over.</summary>
    Public Function NullimpulsVorbei() As Boolean
        Return Warten(Function() Not Variable.Zero1Request)
    End Function

End Class

''' <summary>
''' The zero output as the whole program runs it: a capture on a channel that is to be zeroed pulses
''' its zero line (Zero, ZeroDauer long), and the device counts from there.
''' </summary>
<Collection("Programmzustand")>
Public Class ZeroOutputTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
    End Sub

    <Fact>
    Public Sub Capture_ZeroesTheChannelWhichThenFollowsTheDevice()
        Assert.True(P.Programm.Initialisiert(), "device not initialised")
        P.Programm.KanalAnzeigeOeffnen()
        Assert.Equal("X12.34 mm", P.Programm.Anzeige("X12.34 mm"))
        P.Programm.NullenBeiErfassung()
        P.Geraetedatei("1 A 12.34 mm pressed")
        Assert.Equal("X0.00 mm", P.Programm.Anzeige("X0.00 mm"))
        ' once the zero line is off again, 13.34 mm on the scale is 1 mm from the zero point
        Assert.True(P.Programm.NullimpulsVorbei())
        P.Geraetedatei("1 A 13.34 mm")
        Assert.Equal("X1.00 mm", P.Programm.Anzeige("X1.00 mm"))
    End Sub

End Class

''' <summary>
''' The outputs of a capture (ProcessCapture) as their windows set them up: the file output of a
''' channel and the auto capture.
''' </summary>
<Collection("Programmzustand")>
Public Class CaptureOutputTests

    ''' <summary>MDIMain made as the program makes it (Form_Initialisieren: language, start values).</summary>
    Private ReadOnly Haupt As MDIMain = GalnoRix.My.MyProject.Forms.MDIMain

    Private Shared Function Steuerelemente(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Steuerelemente(x)))
    End Function

    Private Shared Sub Klick(ByVal f As Form, ByVal Text As String)
        Steuerelemente(f).OfType(Of Button).First(Function(b) b.Text = Text).PerformClick()
    End Sub

    ''' <summary>Text typed into a field, which writes it when it is left.</summary>
    Private Shared Sub Eingabe(ByVal t As TextBox, ByVal Text As String)
        t.Text = Text
        GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(t, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Channel 3 chosen in Datei > Konfiguration, its target file typed, output switched on there
    ''' (the menu ticks with it), the index command put before the prefix, Ok: two captures give two
    ''' lines, and Datei Beenden closes the file.
    ''' </summary>
    <Fact>
    Public Sub FileOutput_SetUpInItsWindow_WritesALinePerCapture()
        Dim Datei As String = IO.Path.GetTempFileName()
        Dim f As Form = GalnoRix.My.MyProject.Forms.frmFileKonfig
        f.Show()
        Steuerelemente(f).OfType(Of ComboBox).First().SelectedIndex = 2
        Application.DoEvents()
        Assert.EndsWith("3", f.Text)
        Dim Felder() As TextBox = Steuerelemente(f).OfType(Of TextBox).ToArray()
        Dim Schalter() As CheckBox = Steuerelemente(f).OfType(Of CheckBox).ToArray()
        Eingabe(Felder(0), Datei)
        Schalter(0).Checked = True
        Assert.True(Haupt.mnuFileKanal3.Checked)
        Schalter(1).Checked = True
        Eingabe(Felder(1), " - ")
        Klick(f, Variable.strfrmFileKonfig(39))
        Klick(f, Variable.strfrmFileKonfig(30))
        Dim i As Integer = Variable.FileMessungsIndex(3)
        Variable.NPGlobalKanal(3) = "1.50 mm"
        STEUERFUNKTION.ProcessCapture(3)
        STEUERFUNKTION.ProcessCapture(3)
        f = GalnoRix.My.MyProject.Forms.frmFileKonfig
        f.Show()
        Klick(f, Variable.strfrmFileKonfig(28))
        Klick(f, Variable.strfrmFileKonfig(30))
        Haupt.mnuFileKanal3.PerformClick()
        Assert.Equal({i + 1 & " - 1.50 mm", i + 2 & " - 1.50 mm"}, IO.File.ReadAllLines(Datei))
        IO.File.Delete(Datei)
    End Sub

    ''' <summary>
    ''' Auto capture of channel 2 into a CSV file with the index and channel columns: on the switch,
    ''' a line for each capture that ProcessCapture reports and none without one; on the timer at two
    ''' a second, a line at once and none in the next pass.
    ''' </summary>
    <Fact>
    Public Sub AutoCapture_WritesTheChosenColumnsOnSwitchAndOnTimer()
        Dim Datei As String = IO.Path.GetTempFileName()
        Variable.CPTWriteColumn(0) = True : Variable.CPTWriteColumn(2) = True
        Variable.CPTModus = 3 : Variable.CPTSwitchEventEnabled(2) = True
        Try
            STEUERFUNKTION.CPTDateiErzeugen(Datei)
            STEUERFUNKTION.CPTStarten(True)
            Variable.NPGlobalKanal(2) = "1.25 mm"
            STEUERFUNKTION.ProcessCapture(2) : STEUERFUNKTION.AutoCapture() : STEUERFUNKTION.AutoCapture()
            Variable.NPGlobalKanal(2) = "2.5 mm"
            STEUERFUNKTION.ProcessCapture(2) : STEUERFUNKTION.AutoCapture()
            Variable.CPTModus = 1 : Variable.CPTCapturePerSec = 2
            STEUERFUNKTION.CPTStarten(True)
            STEUERFUNKTION.AutoCapture() : STEUERFUNKTION.AutoCapture()
            STEUERFUNKTION.CPTDateiBeenden()
            Assert.Equal({"Index;Kanal 2", "1;1.25", "2;2.5", "3;2.5"}, IO.File.ReadAllLines(Datei))
        Finally
            STEUERFUNKTION.CPTDateiBeenden()
            Variable.CPTWriteColumn(0) = False : Variable.CPTWriteColumn(2) = False
            Variable.CPTSwitchEventEnabled(2) = False
            IO.File.Delete(Datei)
        End Try
    End Sub

End Class
