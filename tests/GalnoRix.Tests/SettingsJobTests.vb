Imports System.Globalization
Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' The settings file (XMLWriter as File > Save calls it, OpenFile as File > Open does), the CSV
''' import of the point collection and the user's shortcuts, on the state that MDIMain's
''' Form_Initialisieren leaves (shortcut table 0..46 with keys 0..255, network properties).
''' </summary>
<Collection("Programmzustand")>
Public Class SettingsJobTests
    Implements IDisposable

    ''' <summary>
    ''' Saved when the class is built so that Dispose can restore the culture that the facts switch
    ''' to de-DE.
    ''' </summary>
    Private ReadOnly Vorher As CultureInfo = Thread.CurrentThread.CurrentCulture
    Private ReadOnly Haupt As MDIMain = GalnoRix.My.MyProject.Forms.MDIMain
    Private ReadOnly Datei As String = IO.Path.GetTempFileName()

    ''' <summary>
    ''' xUnit creates and disposes one instance per fact, so each fact leaves shortcuts off and the
    ''' table empty for the next fact in the collection.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = Vorher
        Variable.EnableShortCuts = False
        Tabelle()
        IO.File.Delete(Datei)
    End Sub

    ''' <summary>An empty shortcut table, sized as Form_Initialisieren does.</summary>
    Private Shared Sub Tabelle()
        ' ReDim without Preserve drops the old entries, so entries 0 to NumberOfShortCuts are
        ' rebuilt and each one gets a fresh SCKeys array of 256 False flags, indexed by key code.
        ReDim Variable.UserShortCuts(Variable.NumberOfShortCuts)
        For i As Integer = 0 To Variable.NumberOfShortCuts
            ReDim Variable.UserShortCuts(i).SCKeys(255)
        Next
    End Sub

    <Fact>
    Public Sub Einstellungsdatei_SpeichernUndOeffnen_UnterKommaKultur()
        ' de-DE writes 1.5 as "1,5", so this checks that the value survives saving and opening
        ' under a comma culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Variable.RotaryFaktor(2) = 1.5
        Variable.blnMessdatum(3) = True
        Variable.ckbTz_text(1) = ","
        Variable.ProzessorKonfKanal = 2 : Variable.KeyboardKonfKanal = 4
        ' Keys.ControlKey is 17 and Keys.F5 is 116, the two indices expected at the end.
        Variable.UserShortCuts(12).SCKeys(Keys.ControlKey) = True
        Variable.UserShortCuts(12).SCKeys(Keys.F5) = True
        Variable.strConfSavePath = Datei
        OpenSaveXML.XMLWriter(Datei)

        ' The saved values are cleared first, so the asserts can only pass if OpenFile reads them
        ' back from the file.
        Variable.RotaryFaktor(2) = 0
        Variable.blnMessdatum(3) = False
        Variable.ckbTz_text(1) = ""
        Variable.KeyboardKonfKanal = 0
        Tabelle()
        Haupt.OpenFile(Datei)

        Assert.Equal(1.5, Variable.RotaryFaktor(2))
        Assert.True(Variable.blnMessdatum(3))
        Assert.Equal(",", Variable.ckbTz_text(1))
        Assert.Equal(4, CInt(Variable.KeyboardKonfKanal))
        ' Filtering 0..255 by flag gives the set keys in ascending order, so {17, 116} means
        ' Control+F5 and no other key.
        Assert.Equal({17, 116}, Enumerable.Range(0, 256).Where(Function(k) Variable.UserShortCuts(12).SCKeys(k)))
        Assert.Equal("GalnoRix Interface - " & IO.Path.GetFileName(Datei), Haupt.Text)
    End Sub

    <Fact>
    Public Sub Punktsammlung_CsvImport_KopfzeileUndPunkte()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        ' The header comes first, then two points; the second value of P1 has a decimal comma
        ' while the first has a point.
        IO.File.WriteAllLines(Datei, {"Name;X;Y;Z;D", "P1;1.5;-2,25;0;3", "P2;10;20;-5;6"})
        Variable.PointCollectionSeperator = Nothing
        Dim Form As frmPointCollection = GalnoRix.My.MyProject.Forms.frmPointCollection
        Form.Importieren(Datei)
        Try
            Assert.Equal("Y", Variable.DIMNames(2))
            ' Only two names are filled; the header line does not become a point.
            Assert.Equal({"P1", "P2", Nothing}, Variable.PointNames.Take(3))
            ' Point is indexed as (axis, row): (0,0) is X of P1, (1,0) is Y of P1, (2,1) is Z of
            ' P2.
            Assert.Equal(1.5D, Variable.Point(0, 0))
            Assert.Equal(-2.25D, Variable.Point(1, 0))
            Assert.Equal(-5D, Variable.Point(2, 1))
            Assert.Equal(2, GalnoRix.My.MyProject.Forms.frmPointCollection.dgvPoints.Rows.Count)
        Finally
            ' Closed even when an assert fails, so the form's state does not carry into later
            ' tests.
            GalnoRix.My.MyProject.Forms.frmPointCollection.Close()
        End Try
    End Sub

    ''' <summary>Entry 8 is the control panel's "-" key: it makes the value to be set negative.</summary>
    <Fact>
    Public Sub Tastenkuerzel_LoestSeineTasteAusUndLoslassenNichts()
        Variable.EnableShortCuts = True
        Variable.IsfrmCPShortCut = False
        Variable.UserShortCuts(8).SCKeys(Keys.ControlKey) = True
        Variable.UserShortCuts(8).SCKeys(Keys.Subtract) = True
        Variable.CPKonfKanal = 2
        Variable.ValueToBeSet(2) = 2.5D

        ' Control alone does not complete entry 8, so the value stays 2.5; Subtract, with Control
        ' still held, completes it and flips 2.5 to -2.5.
        ShortCut.ShortCutDetected(Keys.ControlKey, True)
        Assert.Equal(2.5D, Variable.ValueToBeSet(2))
        ShortCut.ShortCutDetected(Keys.Subtract, True)
        Assert.Equal(-2.5D, Variable.ValueToBeSet(2))
        ' With all keys let go, no entry without keys (41..46 choose a channel) may fire.
        ShortCut.ShortCutDetected(Keys.Subtract, False)
        ShortCut.ShortCutDetected(Keys.ControlKey, False)
        Assert.Equal(CByte(2), Variable.CPKonfKanal)
    End Sub

End Class
