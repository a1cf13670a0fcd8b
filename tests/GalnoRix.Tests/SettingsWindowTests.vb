Imports System.Linq
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' The settings windows as a user works them, in the running program: the window opened for a
''' channel configures that channel, a change shows where the program reads it, Abbrechen drops it.
''' </summary>
Partial Public Class Programmlauf

    Private Function ImUI(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Hauptfenster.Invoke(f), T)
    End Function

    Private Shared Function Text(ByVal Tabelle As String, ByVal i As Integer) As String
        Return CType(GetType(Variable).GetField(Tabelle).GetValue(Nothing), String())(i)
    End Function

    ''' <summary>The controls of the open window of this class, with their own controls.</summary>
    Private Shared Function Steuerelemente(ByVal Fenster As String) As IEnumerable(Of Control)
        Dim frm As Form = Application.OpenForms.Cast(Of Form).First(Function(f) f.GetType.Name = Fenster)
        Dim Alle As New List(Of Control)
        Dim Sammeln As Action(Of Control) = Sub(c)
                                                Alle.Add(c)
                                                For Each k As Control In c.Controls
                                                    Sammeln(k)
                                                Next
                                            End Sub
        Sammeln(frm)
        Return Alle
    End Function

    ''' <summary>Display > Kanal k.</summary>
    Public Sub DisplayOeffnen(ByVal k As Integer)
        ImUI(Function()
               CType(GetType(MDIMain).GetProperty("mnuKanal" & k, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Hauptfenster), ToolStripMenuItem).PerformClick()
               Return True
           End Function)
    End Sub

    ''' <summary>The Konfiguration of display k's context menu; the caption of the window it opens.</summary>
    Public Function DisplayKonfigurieren(ByVal k As Integer) As String
        Return ImUI(Function()
                      Application.OpenForms.OfType(Of frmAnzK).First(Function(f) f.Text = Text("strfrmAnzK" & k, 1)).ContextMenuStrip.Items(1).PerformClick()
                      Return GalnoRix.My.MyProject.Forms.frmAnzKonfig.Text
                  End Function)
    End Function

    ''' <summary>Clicks the button or check box captioned with text i of the table in the open window Fenster.</summary>
    Public Sub Klicken(ByVal Fenster As String, ByVal Tabelle As String, ByVal i As Integer)
        ImUI(Function()
               Dim c As Control = Steuerelemente(Fenster).First(Function(s) s.Text = Text(Tabelle, i) AndAlso TypeOf s Is ButtonBase)
               If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = Not CType(c, CheckBox).Checked Else CType(c, Button).PerformClick()
               Return True
           End Function)
    End Sub

    ''' <summary>Chooses text i of the table in the list of the open window Fenster that holds it.</summary>
    Public Sub Waehlen(ByVal Fenster As String, ByVal Tabelle As String, ByVal i As Integer)
        Dim Eintrag As String = Text(Tabelle, i)
        Warten(Function() Steuerelemente(Fenster).OfType(Of ComboBox).Any(Function(c) c.Items.Contains(Eintrag)))
        ImUI(Function()
               Steuerelemente(Fenster).OfType(Of ComboBox).First(Function(c) c.Items.Contains(Eintrag)).SelectedItem = Eintrag
               Return True
           End Function)
    End Sub

    Public Sub Zeigen(ByVal Fenster As String)
        ImUI(Function()
               CType(GalnoRix.My.MyProject.Forms.GetType.GetProperty(Fenster).GetValue(GalnoRix.My.MyProject.Forms), Form).Show()
               Return True
           End Function)
    End Sub

    ''' <summary>The caption of the open window Fenster, once it ends with Ende (or after the wait).</summary>
    Public Function Titel(ByVal Fenster As String, ByVal Ende As String) As String
        Dim Text As Func(Of String) = Function() Application.OpenForms.Cast(Of Form).First(Function(f) f.GetType.Name = Fenster).Text
        Warten(Function() Text().EndsWith(Ende))
        Return ImUI(Text)
    End Function

    ''' <summary>Whether display k shows its title line and its unit, as "title unit".</summary>
    Public Function DisplayZeigt(ByVal k As Integer) As String
        Return ImUI(Function()
                      Dim f As frmAnzK = Application.OpenForms.OfType(Of frmAnzK).First(Function(a) a.Text = Text("strfrmAnzK" & k, 1))
                      Return f.Controls.OfType(Of Label).First.Visible & " " & f.Anzeige.Units_On
                  End Function)
    End Function

    ''' <summary>Eingabegeräte > Initialisieren, then waits until channel k is read as adapter Typ.</summary>
    Public Function Initialisieren(ByVal k As Integer, ByVal Typ As String) As Boolean
        ImUI(Function()
               Hauptfenster.mnuInitialisieren_Click(Nothing, EventArgs.Empty)
               Return True
           End Function)
        Return Warten(Function() CStr(GetType(STEUERFUNKTION).GetField("typKanal" & k & "AB").GetValue(Nothing)) = Typ)
    End Function

    ''' <summary>The text of channel k as the decoders give it, once it reads Wert (or after the wait).</summary>
    Public Function Kanaltext(ByVal k As Integer, ByVal Wert As String) As String
        Warten(Function() Variable.GlobalKanal(k) = Wert)
        Return Variable.GlobalKanal(k)
    End Function

End Class

<Collection("Programmzustand")>
Public Class SettingsWindowTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
        Assert.True(P.Programm.Initialisiert(), "device not initialised")
    End Sub

    <Fact>
    Public Sub DisplaySetting_ReachesTheDisplayOfItsChannel_OkKeepsAbbrechenDrops()
        P.Programm.DisplayOeffnen(2)
        Assert.EndsWith("2", P.Programm.DisplayKonfigurieren(2))
        Assert.Equal("False False", P.Programm.DisplayZeigt(2))
        P.Programm.Klicken("frmAnzKonfig", "strfrmAnzKonfig", 24)          ' Bezeichnung anzeigen
        Assert.Equal("True False", P.Programm.DisplayZeigt(2))
        P.Programm.Klicken("frmAnzKonfig", "strfrmAnzKonfig", 50)          ' Ok
        P.Programm.DisplayKonfigurieren(2)
        P.Programm.Klicken("frmAnzKonfig", "strfrmAnzKonfig", 23)          ' Einheiten anzeigen
        Assert.Equal("True True", P.Programm.DisplayZeigt(2))
        P.Programm.Klicken("frmAnzKonfig", "strfrmAnzKonfig", 51)          ' Abbrechen
        Assert.Equal("True False", P.Programm.DisplayZeigt(2))
    End Sub

    <Fact>
    Public Sub AdapterSetting_ReachesTheDecoderOfTheChosenChannel_AbbrechenDrops()
        IO.File.WriteAllLines(P.Geraet, {"firmware 3.75", "1 A 12.34 mm", "2 B -1.2345 inch", "3 QUAD 10000 mm"})
        Assert.True(P.Programm.Initialisieren(3, " QUAD "), "channel 3 not read as a quadrature adapter")
        ' Resolution 0 (0.1 µm a count) until the window sets another; mm from the start.
        Assert.Equal("1.0000 mm", P.Programm.Kanaltext(3, "1.0000 mm"))
        P.Programm.Zeigen("frmQuadraturAdapter")
        P.Programm.Waehlen("frmQuadraturAdapter", "strQuadraturAdapter", 5)        ' Kanal 3
        Assert.EndsWith("3", P.Programm.Titel("frmQuadraturAdapter", "3"))
        P.Programm.Waehlen("frmQuadraturAdapter", "strQuadraturAdapter", 22)       ' 1 µm
        Assert.Equal("10.000 mm", P.Programm.Kanaltext(3, "10.000 mm"))
        P.Programm.Klicken("frmQuadraturAdapter", "strQuadraturAdapter", 12)       ' Abbrechen
        Assert.Equal("1.0000 mm", P.Programm.Kanaltext(3, "1.0000 mm"))
        P.Geraetedatei("1 A 12.34 mm")
    End Sub

End Class
