Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' The Mach3 job as the program joins it: the settings window's axis assignment and Ok (which
''' opens the server at the port of Settings/Mach3ModbusPort) reach the registers that a Modbus
''' client reads; the client list follows the clients; a command coil acts once per pulse.
''' </summary>
<Collection("Programmzustand")>
Public Class Mach3WindowTests
    Implements IDisposable

    Private ReadOnly Titel As String = GalnoRix.My.MyProject.Application.Info.Title
    ' Form_Initialisieren of the main window sets the shared memory and the start values the pass reads.
    Private ReadOnly Haupt As MDIMain = GalnoRix.My.MyProject.Forms.MDIMain
    Private ReadOnly Client As New TcpClient

    Public Sub Dispose() Implements IDisposable.Dispose
        Client.Close()
        Variable.myServer.CloseConnection()
        For k As Integer = 1 To 2
            Variable.ProzessorEnable(k) = False : Variable.Offset(k) = 0
        Next
    End Sub

    ''' <summary>Channels 1 and 2 through the processor (multiplier 1), whose result Mach3 reads.</summary>
    Private Shared Sub Kanaele(ByVal K1 As String, ByVal K2 As String)
        For k As Integer = 1 To 2
            Variable.ProzessorEnable(k) = True : Variable.Multiplikator(k) = 1
        Next
        Variable.GlobalKanal(1) = K1 : Variable.GlobalKanal(2) = K2
    End Sub

    ''' <summary>Reads holding registers of slave 1 as Mach3 does (function 3).</summary>
    Private Function Register(ByVal Adresse As Byte, ByVal Anzahl As Byte) As UShort()
        Dim s As NetworkStream = Client.GetStream()
        s.Write(New Byte() {0, 1, 0, 0, 0, 6, 1, 3, 0, Adresse, 0, Anzahl}, 0, 12)
        Dim Antwort(8 + 2 * Anzahl) As Byte, n As Integer = 0
        Do While n < Antwort.Length
            n += s.Read(Antwort, n, Antwort.Length - n)
        Loop
        Return Enumerable.Range(0, Anzahl).Select(Function(i) CUShort(Antwort(9 + 2 * i) * 256 + Antwort(10 + 2 * i))).ToArray()
    End Function

    Private Shared Function Warten(ByVal Bedingung As Func(Of Boolean)) As Boolean
        Dim Ende As Date = Now.AddSeconds(5)
        Do Until Bedingung()
            If Now > Ende Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' TCP Modbus on, X on channel 1 and Y on channel 2, Ok: a client reads the two channels in
    ''' registers 2-5; the window lists it and, once it has left, no longer.
    ''' </summary>
    <Fact>
    Public Sub Fenster_AchszuordnungErreichtDieRegisterUndDieClientlisteFolgt()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim Port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim Vorher As String = GetSetting(Titel, "Settings", "Mach3ModbusPort", "")
        SaveSetting(Titel, "Settings", "Mach3ModbusPort", Port.ToString)
        Variable.Mach3ActiveSlave = 1
        Dim f As frmMach3 = GalnoRix.My.MyProject.Forms.frmMach3
        f.Show()
        Try
            Dim Tafel As TableLayoutPanel = f.Controls.OfType(Of TableLayoutPanel)().First()
            Tafel.Controls.OfType(Of CheckBox)().First().Checked = True
            CType(ComPortWindowTests.Zeile(f, "X"), ComboBox).SelectedIndex = 0
            CType(ComPortWindowTests.Zeile(f, "Y"), ComboBox).SelectedIndex = 1
            Tafel.Controls.OfType(Of FlowLayoutPanel)().Last().Controls.OfType(Of Button)().First().PerformClick()
            Client.Connect(IPAddress.Loopback, Port)

            Kanaele("1.5", "-2.25")
            Register(2, 4)
            STEUERFUNKTION.WerteAktualisieren()
            Assert.Equal(Mach3.BrainEncoder(1.5D).Concat(Mach3.BrainEncoder(-2.25D)).ToArray(), Register(2, 4))

            f = GalnoRix.My.MyProject.Forms.frmMach3
            f.Show()
            Dim Liste As ListBox = f.Controls(0).Controls(0).Controls.OfType(Of ListBox)().First()
            Assert.True(Warten(Function() Liste.Items.Count = 1))
            ' The last request is answered and the list drawn; then the client leaves.
            STEUERFUNKTION.WerteAktualisieren()
            Assert.True(Warten(Function() Not Variable.RefreshfrmMach3))
            Client.Close()
            Assert.True(Warten(Function()
                                   STEUERFUNKTION.WerteAktualisieren()
                                   Return Liste.Items.Count = 0
                               End Function), "the list keeps the client that left")
        Finally
            f.Close()
            If Vorher = "" Then DeleteSetting(Titel, "Settings", "Mach3ModbusPort") Else SaveSetting(Titel, "Settings", "Mach3ModbusPort", Vorher)
        End Try
    End Sub

    ''' <summary>
    ''' Coil 16 (zero X) held over two passes zeroes channel 1 once; the next reading counts from
    ''' there. A pass before it does what is pending (a re-initialisation takes its time).
    ''' </summary>
    <Fact>
    Public Sub Befehl_NullXWirktEinmalJePuls()
        Variable.ChannelAssignmentX(1) = 0
        Variable.Mach3EventTime(2, 1) = 0
        Kanaele("1.5", "0")
        Variable.Offset(1) = 0
        STEUERFUNKTION.WerteAktualisieren()
        With Variable.myServer
            .ReadWriteSlave = 1
            .Holding(16) = True
            .UpdateSlaveRequest(1) = True
            STEUERFUNKTION.WerteAktualisieren()
            Variable.GlobalKanal(1) = "2"
            .UpdateSlaveRequest(1) = True
            STEUERFUNKTION.WerteAktualisieren()
            .ReadWriteSlave = 1
            .Holding(16) = False
        End With
        STEUERFUNKTION.WerteAktualisieren()
        Assert.Equal(0.5, Variable.ProzessorResultohneWerkzeugOffset(1), 6)
    End Sub

End Class
