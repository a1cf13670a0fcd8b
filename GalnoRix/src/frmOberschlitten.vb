Imports LED7SegmentWU

''' <summary>
''' Top slide (Oberschlitten) display: the reading of the top slide channel ChannelAssignmentOSA
''' (ledOSA, written by the display pass) split at the slide angle OSAa into its X and Z parts
''' (ledXOS, ledZOS): X = OSAMultiplikatorX x reading + OSAOffsetX, Z likewise. The multipliers
''' follow from the angle, the direction (OSAvzx, OSAvzz) and the diameter mode (OSA2Xx); zeroing,
''' setting, adding and subtracting move the offsets. Where channel summation is on, the channel
''' OSAChannelToAddToX/Z is added to its axis.
''' </summary>
Public Class frmOberschlitten
    Inherits Form

    Friend ledOSA, ledXOS, ledZOS As New LED7Segment With {.Size = New Size(300, 50)}
    Private Tipp As New ToolTip
    Private WithEvents tmrWerte As New Timer With {.Interval = 100}

    Private Sub frmOberschlitten_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmOberschlitten(1)
        Tipp.SetToolTip(Auswahl(Me, strfrmOberschlitten(2), strfrmOberschlitten, 23, 28, ChannelAssignmentOSA - 1, Sub(i) ChannelAssignmentOSA = i + 1), strfrmOberschlitten(9))
        Feld(Me, strfrmOberschlitten(20), OSAa, Sub(s) OSAa = ValIP(s))
        Zeile(strfrmOberschlitten(3), ledOSA)
        Zeile(strfrmOberschlitten(21), ledXOS)
        Zeile(strfrmOberschlitten(22), ledZOS)
        Beschriften(Me, strfrmOberschlitten, 8)
        Feld(Me, strfrmOberschlitten(13), OSAToBeSetX, Sub(s) OSAToBeSetX = ValIP(s))
        Tasten(Taste("+", 10, Sub() Verschieben(True, OSAToBeSetX)), Taste("-", 11, Sub() Verschieben(True, -OSAToBeSetX)),
               Taste(strfrmOberschlitten(7), 12, Sub() Setzen(True, OSAToBeSetX)), Taste(strfrmOberschlitten(5), 0, Sub() Setzen(True, 0)))
        Schalter(Me, strfrmOberschlitten(18), OSA2Xx, Sub(b) OSA2Xx = b)
        Schalter(Me, strfrmOberschlitten(19), OSAvzx, Sub(b) OSAvzx = b)
        Schalter(Me, strfrmOberschlitten(29), OSAAddToX, Sub(b) OSAAddToX = b)
        Summenkanal(31, OSAChannelToAddToX, Sub(k) OSAChannelToAddToX = k)
        Beschriften(Me, strfrmOberschlitten, 6)
        Feld(Me, strfrmOberschlitten(17), OSAToBeSetZ, Sub(s) OSAToBeSetZ = ValIP(s))
        Tasten(Taste("+", 14, Sub() Verschieben(False, OSAToBeSetZ)), Taste("-", 15, Sub() Verschieben(False, -OSAToBeSetZ)),
               Taste(strfrmOberschlitten(7), 16, Sub() Setzen(False, OSAToBeSetZ)), Taste(strfrmOberschlitten(5), 0, Sub() Setzen(False, 0)))
        Schalter(Me, strfrmOberschlitten(19), OSAvzz, Sub(b) OSAvzz = b)
        Schalter(Me, strfrmOberschlitten(30), OSAAddToZ, Sub(b) OSAAddToZ = b)
        Summenkanal(32, OSAChannelToAddToZ, Sub(k) OSAChannelToAddToZ = k)
        Tasten(Taste(strfrmOberschlitten(4), 0, Sub()
                                                    Setzen(True, 0)
                                                    Setzen(False, 0)
                                                End Sub))
        IsfrmOberschlittenLoaded = True
        OSASetValues()
        tmrWerte.Start()
    End Sub

    Private Sub frmOberschlitten_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrWerte.Stop()
        IsfrmOberschlittenLoaded = False
    End Sub

    ''' <summary>A row of the FormAufbau table that Auswahl made: caption and control.</summary>
    Private Sub Zeile(ByVal Beschriftung As String, ByVal ctl As Control)
        Controls(0).Controls.Add(New Label With {.Text = Beschriftung, .AutoSize = True, .Anchor = AnchorStyles.Left})
        Controls(0).Controls.Add(ctl)
    End Sub

    Private Sub Tasten(ByVal ParamArray b() As Button)
        Dim f As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        f.Controls.AddRange(b)
        Zeile("", f)
    End Sub

    ''' <summary>A button with the tooltip Tipptext of the table (0: none).</summary>
    Private Function Taste(ByVal Beschriftung As String, ByVal Tipptext As Integer, ByVal Aktion As Action) As Button
        Dim b As New Button With {.Text = Beschriftung, .AutoSize = True}
        AddHandler b.Click, Sub() Aktion()
        If Tipptext > 0 Then Tipp.SetToolTip(b, strfrmOberschlitten(Tipptext))
        Return b
    End Function

    ''' <summary>The channel summed to an axis (1..6); the top slide channel itself is refused.</summary>
    Private Sub Summenkanal(ByVal Beschriftung As Integer, ByVal Kanal As Integer, ByVal Setzen As Action(Of Integer))
        Dim c As ComboBox = Nothing
        c = Auswahl(Me, strfrmOberschlitten(Beschriftung), strfrmOberschlitten, 23, 28, Kanal - 1,
            Sub(i)
                If i + 1 = ChannelAssignmentOSA Then
                    MsgBox(strfrmOberschlitten(33) & ChannelAssignmentOSA & strfrmOberschlitten(34), MsgBoxStyle.Exclamation)
                    c.SelectedIndex = -1
                Else
                    Setzen(i + 1)
                End If
            End Sub)
    End Sub

    ''' <summary>The X (or Z) value that the slide shows.</summary>
    Private Function Wert(ByVal X As Boolean) As Double
        Dim L As Double = DisplayValue(ChannelAssignmentOSA)
        If X Then Return OSAMultiplikatorX * L + If(OSAAddToX And OSAChannelToAddToX > 0, DisplayValue(OSAChannelToAddToX), 0) + OSAOffsetX
        Return OSAMultiplikatorZ * L + If(OSAAddToZ And OSAChannelToAddToZ > 0, DisplayValue(OSAChannelToAddToZ), 0) + OSAOffsetZ
    End Function

    Private Sub Verschieben(ByVal X As Boolean, ByVal Betrag As Double)
        If X Then OSAOffsetX += Betrag Else OSAOffsetZ += Betrag
        OSASetValues()
    End Sub

    ''' <summary>The axis shows Soll from now on.</summary>
    Private Sub Setzen(ByVal X As Boolean, ByVal Soll As Double)
        Verschieben(X, Soll - Wert(X))
    End Sub

    ''' <summary>
    ''' OSAMultiplikatorX = sin(OSAa), reversed by OSAvzx and doubled by OSA2Xx; OSAMultiplikatorZ =
    ''' cos(OSAa), reversed by OSAvzz. Shows X and Z in the unit and digits of the top slide channel.
    ''' </summary>
    Public Sub OSASetValues()
        Dim k As Integer = ChannelAssignmentOSA
        OSAMultiplikatorX = Math.Sin(OSAa * Math.PI / 180) * If(OSAvzx, -1, 1) * If(OSA2Xx, 2, 1)
        OSAMultiplikatorZ = Math.Cos(OSAa * Math.PI / 180) * If(OSAvzz, -1, 1)
        Dim Format As String = If(optMm_checked(k), "0.000", "0.0000")
        ' Positive values get "X", the blank digit, in the sign column, as in GlobalKanalAngepasst.
        Dim Zeigen = Sub(Led As LED7Segment, v As Double)
                         Led.Unitsfont = GlobalUnitsKanal(k)
                         Led.Stellenanzahl = DisplayDigits(k)
                         ' A channel not connected shows its dashes on both axes too
                         Led.Value = If(Not ChannelConnected(k), GlobalKanalAngepasst(k), If(v < 0, "", "X") & v.ToString(Format, Globalization.CultureInfo.InvariantCulture))
                     End Sub
        Zeigen(ledXOS, Wert(True))
        Zeigen(ledZOS, Wert(False))
        ledOSA.Unitsfont = GlobalUnitsKanal(k)
        ledOSA.Stellenanzahl = DisplayDigits(k)
    End Sub

    ''' <summary>The display pass calls OSASetValues only when a summed channel changes; the slide itself is followed here.</summary>
    Private Sub tmrWerte_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrWerte.Tick
        OSASetValues()
    End Sub

End Class
