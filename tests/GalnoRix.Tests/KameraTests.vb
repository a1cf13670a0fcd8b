Imports System.ComponentModel
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports GalnoRix

Partial Public Class Programmlauf

    Private Kamera As frmCamera

    ''' <summary>The camera window's grabber and video threads (BackgroundWorkers it starts itself).</summary>
    Private Function KameraThreads() As BackgroundWorker()
        Return {"GrabberThread", "VideoThread"}.Select(Function(n) CType(GetType(frmCamera).GetField(n, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Kamera), BackgroundWorker)).ToArray()
    End Function

    ''' <summary>
    ''' Kamera as the menu opens it (a worker, then BeginInvoke). Without a capture driver the camera
    ''' stays off: its threads leave at once and Start can be clicked again. Returns the title, the X
    ''' channel list's length and the Y selection then.
    ''' </summary>
    Public Function KameraOeffnen() As String
        Hauptfenster.Invoke(Sub()
                                Kamera = GalnoRix.My.MyProject.Forms.frmCamera
                                Hauptfenster.mnuCamera.PerformClick()
                            End Sub)
        If Not Warten(Function() Variable.IsfrmCameraLoaded AndAlso Kamera.mnuStartCamera.Enabled AndAlso KameraThreads().All(Function(t) t IsNot Nothing AndAlso Not t.IsBusy)) Then Return "camera not off"
        Return CStr(Hauptfenster.Invoke(Function() Kamera.Text & "|" & Kamera.cmbX.Items.Count & "|" & Kamera.cmbY.SelectedIndex))
    End Function

    ''' <summary>Kamera > Schliessen: the loaded flag goes and the threads leave.</summary>
    Public Function KameraSchliessen() As Boolean
        Hauptfenster.Invoke(Sub() Kamera.mnuClose.PerformClick())
        Return Warten(Function() Not Variable.IsfrmCameraLoaded AndAlso Kamera.IsDisposed AndAlso Not KameraThreads().Any(Function(t) t.IsBusy))
    End Function

End Class

<Collection("Programmzustand")>
Public Class KameraTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
    End Sub

    <Fact>
    Public Sub Kamera_LaedtMitTextenUndSchliesstSeineThreads()
        Assert.True(P.Programm.Initialisiert(), "device not initialised")
        Assert.Equal("Optischer Kantentaster|6|1", P.Programm.KameraOeffnen())
        Assert.True(P.Programm.KameraSchliessen(), "closing left the camera loaded or its threads running")
    End Sub

End Class
