Imports System.IO.Ports
Imports System.Reflection
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' Device jobs through the program's own code: the serial port terminal decodes what arrives on
''' the port, the switching outputs reach the device, the pantograph follows the readings.
''' </summary>
<Collection("Programmzustand")>
Public Class DeviceJobTests

    Private Declare Function pipe Lib "libc" (ByVal fd() As Integer) As Integer
    Private Declare Function write Lib "libc" (ByVal fd As Integer, ByVal b() As Byte, ByVal n As IntPtr) As IntPtr
    Private Declare Function close Lib "libc" (ByVal fd As Integer) As Integer

    ''' <summary>
    ''' The serial line is a pipe: Mono opens no pseudo-terminal as a port (it sets modem lines) and
    ''' raises no DataReceived, so the test gives the open port Mono's own stream on the pipe's read
    ''' end, writes the device's bytes into it and calls the receive handler as the event would.
    ''' </summary>
    <Fact>
    Public Sub Seriell_PaketWirdZumWert()
        Dim Leitung(1) As Integer
        Assert.Equal(0, pipe(Leitung))
        Dim F As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim Strom As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(SerialPort).Assembly.GetType("System.IO.Ports.SerialPortStream"))
        Strom.GetType().GetField("fd", F).SetValue(Strom, Leitung(0))
        GetType(SerialPort).GetField("stream", F).SetValue(ComPort.MyComPort, Strom)
        GetType(SerialPort).GetField("is_open", F).SetValue(ComPort.MyComPort, True)
        ' As MDIMain_Load and the settings set them: start "S", signs "+" and "-", 4 bytes, x 2.
        Variable.frmComPortStartByteType = 1 : Variable.frmComPortStartByteString = "S"
        Variable.frmComPortPlusByteString = "+" : Variable.frmComPortMinusByteString = "-"
        ComPort.frmComPortPlusByteArray = ComPort.GetComPortByteArray("+", 1)
        ComPort.frmComPortMinusByteArray = ComPort.GetComPortByteArray("-", 1)
        ComPort.frmComPortStartByteArray = Nothing
        Variable.frmComPortPackageSize = 4 : Variable.frmComPortMultiplikator = 2D
        ComPort.ComPortProcessData = True
        ComPort.rcvQ.Clear()
        For i As Integer = 1 To 256 : ComPort.rcvQ.Enqueue(255) : Next
        Dim Empfangen = Function(Bytes As Byte(), Kodierung As Integer) As String
                            Variable.frmComPortEncoding = Kodierung
                            write(Leitung(1), Bytes, New IntPtr(Bytes.Length))
                            ComPort.ComPortDataReceivedHandler()
                            Return GalnoRix.My.MyProject.Forms.frmComPort.lblOutputValue.Text
                        End Function
        Try
            Assert.Equal("-2.5", Empfangen(Text.Encoding.ASCII.GetBytes("xxS-1.25"), 1))
            Assert.Equal(600D, CDec(Empfangen(New Byte() {Asc("S"), Asc("+"), 0, 0, 1, &H2C}, 2)))
            Assert.Equal(600D, ComPort.frmComPortResult)
        Finally
            ComPort.MyComPort.Close()
            close(Leitung(1))
        End Try
    End Sub

    ''' <summary>
    ''' An output switched high and low with the output control form's buttons (clicked without
    ''' the MDI window that showing the form needs) goes out to the device in the next poll.
    ''' </summary>
    <Fact>
    Public Sub Ausgang_ErreichtDasGeraet()
        Dim Vorher As String = Environment.GetEnvironmentVariable("GALNORIX_DEVICE")
        Dim Datei As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(Datei, {"firmware 3.75", "1 A 1 mm"})
        Environment.SetEnvironmentVariable("GALNORIX_DEVICE", Datei)
        Variable.FirmwareVersionMSB = 3 : Variable.FirmwareVersionLSB = 75
        Variable.IOOutputManual(1) = False
        Dim Klick As MethodInfo = GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
        Try
            Using f As New frmIOOutputControl
                Klick.Invoke(f.cmdP1H, {EventArgs.Empty}) : STEUERFUNKTION.Emfangen()
                Assert.Equal(CByte(1), MPUSBAPI.Ausgaenge(1))
                Klick.Invoke(f.cmdP1L, {EventArgs.Empty}) : STEUERFUNKTION.Emfangen()
                Assert.Equal(CByte(0), MPUSBAPI.Ausgaenge(1))
            End Using
        Finally
            Environment.SetEnvironmentVariable("GALNORIX_DEVICE", Vorher)
            IO.File.Delete(Datei)
        End Try
    End Sub

    ''' <summary>X, Y and Z readings reach the pantograph's DRO and its pen, as the display pass hands them on.</summary>
    <Fact>
    Public Sub Pantograph_FolgtDenWerten()
        Variable.PantographChannelAssignmentX = 0 : Variable.PantographChannelAssignmentY = 1 : Variable.PantographChannelAssignmentZ = 2
        Variable.PantographDrawOption = 1 : Variable.PantographDrawZLevel = 0 : Variable.PantographShowDRO = True
        Variable.GlobalKanal(3) = "5" : STEUERFUNKTION.WerteAktualisieren()        ' pen up
        Dim f As frmPantograph = GalnoRix.My.MyProject.Forms.frmPantograph
        f.Show()
        Try
            Variable.GlobalKanal(1) = "1.5" : Variable.GlobalKanal(2) = "-2" : Variable.GlobalKanal(3) = "-0.25"
            STEUERFUNKTION.WerteAktualisieren()
            Assert.Equal({"1.5000", "-2.0000", "-0.2500"}, {f.lblPOSX.Text, f.lblPOSY.Text, f.lblPOSZ.Text})
            Assert.True(f.PantographDraw)
        Finally
            f.Close()
        End Try
    End Sub

End Class
