Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports GalnoRix

Partial Public Class Programmlauf

    ''' <summary>
    ''' I/O > Output Ereignisgesteuert, and in it a rule on channel 1: on ("Ein"), entering the range
    ''' sets and leaving it clears the output, which is P2; the range 1 around 0 is stored as Enter
    ''' in its field stores it.
    ''' </summary>
    Public Function RegelSetzen() As Boolean
        Hauptfenster.Invoke(Sub()
                                Hauptfenster.mnuIO.PerformClick()
                                GalnoRix.My.MyProject.Forms.frmIO.cmdOutputControl.PerformClick()
                                With GalnoRix.My.MyProject.Forms.frmIOOutputControl
                                    .chkEnableP1.Checked = True
                                    .cmbERP1.SelectedIndex = 1
                                    .cmbLRP1.SelectedIndex = 2
                                    .cmbP1.SelectedIndex = 1
                                End With
                                Variable.IOOutputRange(1) = 1
                            End Sub)
        Return Variable.IsfrmIOOutputControlLoaded
    End Function

    ''' <summary>
    ''' Outputs 1 and 2 as the device stand-in last received them, once channel 1's reading is inside
    ''' (or outside) the range and output 2 is Wert.
    ''' </summary>
    Public Function Ausgaenge(ByVal Innen As Boolean, ByVal Wert As Byte) As String
        Warten(Function() (Math.Abs(Variable.DisplayValue(1)) <= 1) = Innen AndAlso MPUSBAPI.Ausgaenge(2) = Wert)
        Return MPUSBAPI.Ausgaenge(1) & " " & MPUSBAPI.Ausgaenge(2)
    End Function

    ''' <summary>
    ''' The on-screen keyboard opened from its menu, the processor's factor field (channel 1) emptied
    ''' and focused, as frmCamera's keyboard buttons focus their field, and the keys 1 2 . 5 and
    ''' Enter clicked; the field's text and the factor it stored.
    ''' </summary>
    Public Function TastaturTippen() As String
        Return CStr(Hauptfenster.Invoke(Function()
                                            Hauptfenster.mnuProzessor.PerformClick()
                                            Hauptfenster.mnuOnScreenKeyboard.PerformClick()
                                            Dim Feld As TextBox = GalnoRix.My.MyProject.Forms.frmProzessor.txtMultiplikator
                                            GalnoRix.My.MyProject.Forms.frmProzessor.chkEnable.Checked = True
                                            Feld.Text = ""
                                            Feld.Focus()
                                            Dim Tasten = GalnoRix.My.MyProject.Forms.frmKeyboard.Controls(0).Controls.OfType(Of Button)()
                                            Dim Klick As MethodInfo = GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
                                            For Each t As String In {"1", "2", ".", "5", "↵"}
                                                Klick.Invoke(Tasten.First(Function(b) b.Text = t), {EventArgs.Empty})
                                            Next
                                            Dim Ergebnis As String = Feld.Text & "|" & Variable.Multiplikator(Variable.ProzessorKonfKanal).ToString(Globalization.CultureInfo.InvariantCulture)
                                            GalnoRix.My.MyProject.Forms.frmProzessor.cmdCancel.Focus()      ' as a click moves it there first
                                            GalnoRix.My.MyProject.Forms.frmProzessor.cmdCancel.PerformClick()
                                            GalnoRix.My.MyProject.Forms.frmKeyboard.Close()
                                            Return Ergebnis
                                        End Function))
    End Function

End Class

''' <summary>Switching outputs by event rules, and the on-screen keyboard typing into a field.</summary>
<Collection("Programmzustand")>
Public Class AusgangsregelTastaturTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
    End Sub

    ''' <summary>Channel 1 leaves the range 1 around 0, comes back into it and leaves again.</summary>
    <Fact>
    Public Sub Regel_SchaltetDenAusgangDenSieNennt()
        Assert.True(P.Programm.Initialisiert(), "device not initialised")
        Assert.True(P.Programm.RegelSetzen(), "the output control did not open")
        Try
            P.Geraetedatei("1 A 100 mm")
            Assert.Equal("0 0", P.Programm.Ausgaenge(False, 0))
            P.Geraetedatei("1 A 0.5 mm")
            Assert.Equal("0 1", P.Programm.Ausgaenge(True, 1))
            P.Geraetedatei("1 A -30 mm")
            Assert.Equal("0 0", P.Programm.Ausgaenge(False, 0))
        Finally
            P.Geraetedatei("1 A 12.34 mm")
        End Try
    End Sub

    <Fact>
    Public Sub Tastatur_TipptInsFeldMitDemFokus()
        Assert.Equal("12.5|12.5", P.Programm.TastaturTippen())
    End Sub

End Class
