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
    ''' Kamera as the menu opens it (a worker, then BeginInvoke). The camera is paused as the window
    ''' is shown, as minimising pauses it: without a capture driver the grabber would otherwise end
    ''' at its first grab (Mono has no user32 SendMessageTimeout), and closing would find no threads
    ''' to stop. Returns the title, the X channel list's length and the Y selection once they run.
    ''' </summary>
    Public Function KameraOeffnen() As String
        Hauptfenster.Invoke(Sub()
                                Kamera = GalnoRix.My.MyProject.Forms.frmCamera
                                AddHandler Kamera.Shown, Sub() GetType(frmCamera).GetField("CameraPaused", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Kamera, True)
                                Hauptfenster.mnuCamera.PerformClick()
                            End Sub)
        If Not Warten(Function() Variable.IsfrmCameraLoaded AndAlso KameraThreads().All(Function(t) t IsNot Nothing AndAlso t.IsBusy)) Then Return "threads not running"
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
        Assert.Equal("Optischer Kantentaster|6|1", P.Programm.KameraOeffnen())
        Assert.True(P.Programm.KameraSchliessen(), "closing left the camera loaded or its threads running")
    End Sub

End Class
