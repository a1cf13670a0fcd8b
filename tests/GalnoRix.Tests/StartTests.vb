Imports System.Threading
Imports System.Linq
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' The program as My.Application starts it: MDIMain on its own UI thread, in an application domain
''' of its own so that its global state and the other tests' stay apart. The program's default form
''' instances belong to the UI thread, so every question goes through Invoke.
''' </summary>
Public Class Programmlauf
    Inherits MarshalByRefObject

    Private Hauptfenster As MDIMain
    Private UI As Thread

    Public Function Starten(ByVal Geraet As String) As String
        Environment.SetEnvironmentVariable("GALNORIX_DEVICE", Geraet)
        Dim Fehler As Exception = Nothing
        Dim Gezeigt As New ManualResetEvent(False)
        UI = New Thread(Sub()
                            Try
                                Hauptfenster = GalnoRix.My.MyProject.Forms.MDIMain
                                Try
                                    Hauptfenster.Show()
                                Catch ex As IO.FileNotFoundException
                                    ' MDIMain_Shown opens the command line as a settings file, and
                                    ' here that holds the test host's arguments.
                                End Try
                                Gezeigt.Set()
                                Application.Run(Hauptfenster)
                            Catch ex As Exception
                                Fehler = ex
                                Gezeigt.Set()
                            End Try
                        End Sub)
        UI.SetApartmentState(ApartmentState.STA)
        UI.Start()
        If Not Gezeigt.WaitOne(60000) Then Return "MDIMain was not shown"
        Return If(Fehler Is Nothing, "", Fehler.ToString)
    End Function

    Public Function Warten(ByVal Bedingung As Func(Of Boolean)) As Boolean
        Dim Ende As Date = Now.AddSeconds(20)
        Do Until CBool(Hauptfenster.Invoke(Bedingung))
            If Now > Ende Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    Public Function Initialisiert() As Boolean
        Return Warten(Function() Variable.IsInitialized AndAlso Hauptfenster.Visible)
    End Function

    Public Function Firmware() As String
        Return Variable.FirmwareVersionMSB & "." & Variable.FirmwareVersionLSB
    End Function

    ''' <summary>The input ports that the status strip marks as carrying a channel.</summary>
    Public Function Kanaele() As String
        Warten(Function() Variable.ChannelConnected(1))
        Return CStr(Hauptfenster.Invoke(Function() String.Join(" ", Enumerable.Range(1, 6).Where(Function(k) Variable.ChannelConnected(k)))))
    End Function

    Public Sub KanalAnzeigeOeffnen()
        Hauptfenster.Invoke(Sub() Hauptfenster.mnuKanal1.PerformClick())
    End Sub

    Public Function Anzeige(ByVal Wert As String) As String
        Dim Text As Func(Of String) = Function() GalnoRix.My.MyProject.Forms.frmAnzK1.Anzeige.Value
        Warten(Function() Text() = Wert)
        Return CStr(Hauptfenster.Invoke(Text))
    End Function

    ''' <summary>File > Schliessen, with Yes to the exit question.</summary>
    Public Function Beenden() As Boolean
        Hauptfenster.BeginInvoke(Sub() Hauptfenster.mnuSchliessen.PerformClick())
        Dim Ende As Date = Now.AddSeconds(30)
        Do Until UI.Join(100) OrElse Now > Ende
            Try
                Hauptfenster.BeginInvoke(Sub()
                                             Dim Frage = GalnoRix.My.MyProject.Forms.frmMessageBox
                                             If Frage.Visible Then Frage.cmdJa.PerformClick()
                                         End Sub)
            Catch ex As InvalidOperationException
                ' the main window is already gone
            End Try
        Loop
        Return Not UI.IsAlive
    End Function

End Class

Public Class ProgrammStart
    Implements IDisposable

    Public ReadOnly Geraet As String = IO.Path.GetTempFileName()
    Public ReadOnly Programm As Programmlauf
    Private ReadOnly Domaene As AppDomain

    Public Sub New()
        Geraetedatei("1 A 12.34 mm")
        Domaene = AppDomain.CreateDomain("GalnoRix", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Programm = CType(Domaene.CreateInstanceAndUnwrap(GetType(Programmlauf).Assembly.FullName, GetType(Programmlauf).FullName), Programmlauf)
        Assert.Equal("", Programm.Starten(Geraet))
    End Sub

    Public Sub Geraetedatei(ByVal Kanal1 As String)
        IO.File.WriteAllLines(Geraet, {"firmware 3.75", "serial 1 2 3 4 5 6 7", Kanal1, "2 B -1.2345 inch"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim Beendet As Boolean = Programm.Beenden()
        IO.File.Delete(Geraet)
        Assert.True(Beendet, "File > Exit did not close the program")
    End Sub

End Class

<Collection("Programmzustand")>
Public Class StartTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
    End Sub

    <Fact>
    Public Sub Start_InitialisesTheDeviceAndShowsItsChannels()
        Assert.True(P.Programm.Initialisiert(), "device not initialised")
        Assert.Equal("3.75", P.Programm.Firmware())
        Assert.Equal("1 2", P.Programm.Kanaele())
    End Sub

    <Fact>
    Public Sub Reading_ReachesItsChannelDisplayAndFollowsTheDevice()
        P.Programm.KanalAnzeigeOeffnen()
        ' 12.34 mm in the channel's unit, mm from the start.
        Assert.Equal("X12.34 mm", P.Programm.Anzeige("X12.34 mm"))
        ' Mach3 reads the channel's text from the shared memory that another process opens by name.
        Dim Mach3Sicht As New clsMemMap("GalnoRixKanal1", 256)
        Assert.False(Mach3Sicht.IsNew)
        ' The layout of writeStringAuto: the character count, then UTF-16 characters.
        Assert.Equal("12.34 mm", Runtime.InteropServices.Marshal.PtrToStringUni(Mach3Sicht.mapAddress + 4, Mach3Sicht.readInt32(0)))
        Mach3Sicht.close()
        P.Geraetedatei("1 A -7.5 mm")
        Assert.Equal("-7.50 mm", P.Programm.Anzeige("-7.50 mm"))
        IO.File.Delete(P.Geraet)
        Assert.Equal("-----------", P.Programm.Anzeige("-----------"))
        P.Geraetedatei("1 A 12.34 mm")
    End Sub

End Class
