Imports System.Windows.Forms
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
        Assert.Equal("X0.4858 inch", P.Programm.Anzeige("X0.4858 inch"))
        P.Programm.NullenBeiErfassung()
        P.Geraetedatei("1 A 12.34 mm pressed")
        Assert.Equal("X0.000 inch", P.Programm.Anzeige("X0.000 inch"))
        ' once the zero line is off again, 13.34 mm on the scale is 1 mm from the zero point
        Assert.True(P.Programm.NullimpulsVorbei())
        P.Geraetedatei("1 A 13.34 mm")
        Assert.Equal("X0.0394 inch", P.Programm.Anzeige("X0.0394 inch"))
    End Sub

End Class
