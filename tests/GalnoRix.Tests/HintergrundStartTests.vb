Imports System.Threading
Imports System.Windows.Forms
Imports GalnoRix

Partial Public Class Programmlauf

    Private Ladevorgaenge As Integer

    ''' <summary>
    ''' The start as My.Application runs it: the message loop shows the main window and ends when it
    ''' is gone; Load is counted. Shown opens the command line, here the test host's arguments, as a
    ''' settings file, so an empty one lies there until Shown has run.
    ''' </summary>
    Public Function HintergrundStarten(ByVal Geraet As String) As String
        Environment.SetEnvironmentVariable("GALNORIX_DEVICE", Geraet)
        Dim Fehler As Exception = Nothing
        Dim Gezeigt As New ManualResetEvent(False)
        IO.File.WriteAllText(Command(), "<GalnoRix/>")
        UI = New Thread(Sub()
                            Try
                                Hauptfenster = GalnoRix.My.MyProject.Forms.MDIMain
                                AddHandler Hauptfenster.Load, Sub() Ladevorgaenge += 1
                                AddHandler Hauptfenster.Shown, Sub() Gezeigt.Set()
                                Application.Run(New ApplicationContext(Hauptfenster))
                            Catch ex As Exception
                                Fehler = ex
                                Gezeigt.Set()
                            End Try
                        End Sub)
        UI.SetApartmentState(ApartmentState.STA)
        UI.Start()
        Dim Rechtzeitig As Boolean = Gezeigt.WaitOne(60000)
        IO.File.Delete(Command())
        If Not Rechtzeitig Then Return "MDIMain was not shown"
        Return If(Fehler Is Nothing, "", Fehler.ToString)
    End Function

    ''' <summary>The tray state: window shown, tray Initialisieren enabled, Load count, channel 1's text for Mach3.</summary>
    Public Function Tray(ByVal Kanal1 As String) As String
        Warten(Function() Variable.OutputText(1) = Kanal1)
        Return CStr(Hauptfenster.Invoke(Function() Hauptfenster.Visible & " " & Hauptfenster.InitilizeTSMItem.Enabled & " " & Ladevorgaenge & " " & Variable.OutputText(1)))
    End Function

    Public Sub TrayOeffnen()
        Hauptfenster.Invoke(Sub() Hauptfenster.OpenTSMItem.PerformClick())
    End Sub

    ''' <summary>Tray Schliessen; True once the program's UI thread has ended.</summary>
    Public Function TraySchliessen() As Boolean
        Hauptfenster.BeginInvoke(Sub() Hauptfenster.CloseTSMItem.PerformClick())
        Return UI.Join(30000)
    End Function

End Class

<Collection("Programmzustand")>
Public Class HintergrundStartTests

    ''' <summary>
    ''' "Im Hintergrund Starten" stored under HKLM\Software\GalnoRix (a registry of its own here):
    ''' the window stays hidden while the device is polled, the tray opens it without a second Load
    ''' and closes the program.
    ''' </summary>
    <Fact>
    Public Sub BackgroundStart_PollsInTheTrayOpensAndCloses()
        Dim Registry As String = IO.Path.Combine(IO.Path.GetTempPath(), "galnorix-hklm-" & Guid.NewGuid.ToString("N"))
        Dim Schluessel As String = IO.Path.Combine(Registry, "LocalMachine", "software", "galnorix")
        IO.Directory.CreateDirectory(Schluessel)
        IO.File.WriteAllText(IO.Path.Combine(Schluessel, "values.xml"), "<values><value name=""RunningMinimized"" type=""string"">1</value><value name=""ShowMessage"" type=""string"">0</value></values>")
        Dim Geraet As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(Geraet, {"firmware 3.75", "serial 1 2 3 4 5 6 7", "1 A 12.34 mm"})
        Dim Vorher As String = Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Registry)
        Try
            Dim Domaene As AppDomain = AppDomain.CreateDomain("GalnoRix Hintergrund", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Dim Programm = CType(Domaene.CreateInstanceAndUnwrap(GetType(Programmlauf).Assembly.FullName, GetType(Programmlauf).FullName), Programmlauf)
            Assert.Equal("", Programm.HintergrundStarten(Geraet))
            Assert.Equal("False True 1 12.34 mm", Programm.Tray("12.34 mm"))
            Programm.TrayOeffnen()
            Assert.Equal("True True 1 12.34 mm", Programm.Tray("12.34 mm"))
            Assert.True(Programm.TraySchliessen(), "tray Schliessen did not end the program")
        Finally
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Vorher)
            IO.File.Delete(Geraet)
            IO.Directory.Delete(Registry, True)
        End Try
    End Sub

End Class
