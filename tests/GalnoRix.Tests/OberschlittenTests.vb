Imports System.Windows.Forms
Imports GalnoRix

Partial Public Class Programmlauf

    Private Function Schlitten() As String
        With GalnoRix.My.MyProject.Forms.frmOberschlitten
            Return .ledXOS.Value & " " & .ledZOS.Value
        End With
    End Function

    ''' <summary>X and Z of the top slide once they show Erwartet.</summary>
    Public Function Oberschlitten(ByVal Erwartet As String) As String
        Warten(Function() Schlitten() = Erwartet)
        Return CStr(Hauptfenster.Invoke(New Func(Of String)(AddressOf Schlitten)))
    End Function

    ''' <summary>Display > Oberschlitten, with the angle its field takes.</summary>
    Public Sub OberschlittenOeffnen(ByVal Winkel As Double)
        Hauptfenster.Invoke(Sub()
                                Variable.OSAa = Winkel
                                Hauptfenster.mnuOberschlitten.PerformClick()
                            End Sub)
    End Sub

    ''' <summary>"X - Achse Setzen": the value, then its Setzen key.</summary>
    Public Sub OberschlittenXSetzen(ByVal Wert As Double)
        Hauptfenster.Invoke(Sub()
                                Variable.OSAToBeSetX = Wert
                                Taste(GalnoRix.My.MyProject.Forms.frmOberschlitten, Variable.strfrmOberschlitten(7)).PerformClick()
                            End Sub)
    End Sub

    ''' <summary>The first key with this text, rows top to bottom.</summary>
    Private Shared Function Taste(ByVal c As Control, ByVal Text As String) As Button
        For Each k As Control In c.Controls
            If TypeOf k Is Button AndAlso k.Text = Text Then Return CType(k, Button)
            Dim b As Button = Taste(k, Text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

End Class

<Collection("Programmzustand")>
Public Class OberschlittenTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
    End Sub

    ''' <summary>
    ''' Channel 1 (the top slide's channel from the start) at 30°: X = reading x sin 30°, Z = reading
    ''' x cos 30°; X set to 2 follows the slide from there.
    ''' </summary>
    <Fact>
    Public Sub Slide_SplitsItsChannelAtTheAngleAndFollowsItFromTheSetValue()
        Assert.True(P.Programm.Initialisiert(), "device not initialised")
        P.Geraetedatei("1 A 25.4 mm")
        P.Programm.OberschlittenOeffnen(30)
        Assert.Equal("X12.700 X21.997", P.Programm.Oberschlitten("X12.700 X21.997"))
        P.Programm.OberschlittenXSetzen(2)
        Assert.Equal("X2.000 X21.997", P.Programm.Oberschlitten("X2.000 X21.997"))
        ' -12.7 mm: X moves by -38.1 x sin 30°
        P.Geraetedatei("1 A -12.7 mm")
        Assert.Equal("-17.050 -10.999", P.Programm.Oberschlitten("-17.050 -10.999"))
        P.Geraetedatei("1 A 12.34 mm")
    End Sub

End Class
