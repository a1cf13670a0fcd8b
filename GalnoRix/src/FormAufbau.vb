''' <summary>
''' Shared layout of the small windows whose designer files are missing: their captions from the
''' language tables and the stored settings they show, one row each in a two-column table (caption,
''' control). A control writes its setting back as soon as it changes. A per-channel setting is
''' written to its slot k; where it has a Temp twin, the twin keeps the values the window opened
''' with, as frmSystemstatus and frmProzessor keep theirs: Abbrechen sets them back, Ok and any other
''' close take the changes into the twin.
''' </summary>
Module FormAufbau

    ''' <summary>Per open window: its settings with their twins, and what shows a change.</summary>
    Private Class Fenster
        Public ReadOnly Paare As New List(Of Array())
        Public Anwenden As Action
    End Class
    Private ReadOnly Offen As New Dictionary(Of Form, Fenster)

    Private Function Tafel(ByVal frm As Form) As TableLayoutPanel
        For Each c As Control In frm.Controls
            If TypeOf c Is TableLayoutPanel Then Return CType(c, TableLayoutPanel)
        Next
        Dim p As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        frm.Controls.Add(p)
        frm.AutoSize = True
        frm.AutoSizeMode = AutoSizeMode.GrowAndShrink
        frm.FormBorderStyle = FormBorderStyle.FixedSingle
        frm.MaximizeBox = False
        Return p
    End Function

    ''' <summary>One row: the caption (Nothing: an empty cell after the control) and the control.</summary>
    Public Sub Zeile(ByVal frm As Form, ByVal Beschriftung As String, ByVal ctl As Control)
        Dim p As TableLayoutPanel = Tafel(frm)
        If Beschriftung Is Nothing Then
            ' No column span: Mono sizes both AutoSize columns to 0 under a spanning control.
            p.Controls.Add(ctl)
            p.Controls.Add(New Label With {.AutoSize = True})
        Else
            p.Controls.Add(New Label With {.Text = Beschriftung, .AutoSize = True, .Anchor = AnchorStyles.Left})
            p.Controls.Add(ctl)
        End If
    End Sub

    ''' <summary>The texts idx of a language table, one heading per row.</summary>
    Public Sub Beschriften(ByVal frm As Form, ByVal Texte() As String, ByVal ParamArray idx() As Integer)
        For Each i As Integer In idx
            Zeile(frm, Nothing, New Label With {.Text = Texte(i), .AutoSize = True, .Font = New Font(frm.Font, FontStyle.Bold)})
        Next
    End Sub

    ''' <summary>A text field; Setzen, if given, gets the text when the field is left.</summary>
    Public Function Feld(ByVal frm As Form, ByVal Beschriftung As String, ByVal Wert As Object, ByVal Setzen As Action(Of String)) As TextBox
        Dim t As New TextBox With {.Text = Convert.ToString(Wert, Globalization.CultureInfo.InvariantCulture), .Width = 160}
        If Setzen IsNot Nothing Then AddHandler t.Validated, Sub() Setzen(t.Text)
        Zeile(frm, Beschriftung, t)
        Return t
    End Function

    ''' <summary>Slot k of a per-channel setting; numbers are read with the invariant decimal point.</summary>
    Public Function Feld(ByVal frm As Form, ByVal Beschriftung As String, ByVal Werte As Array, ByVal Temp As Array, ByVal k As Integer) As TextBox
        Dim Typ As Type = Werte.GetType.GetElementType
        Zwilling(frm, Werte, Temp)
        Return Feld(frm, Beschriftung, Werte.GetValue(k),
            Sub(s)
                Dim v As Object = s
                If Typ IsNot GetType(String) Then v = Convert.ChangeType(ValIP(s), Typ)
                Werte.SetValue(v, k)
                Geaendert(frm)
            End Sub)
    End Function

    Public Function Schalter(ByVal frm As Form, ByVal Beschriftung As String, ByVal Wert As Boolean, ByVal Setzen As Action(Of Boolean)) As CheckBox
        Dim c As New CheckBox With {.Text = Beschriftung, .Checked = Wert, .AutoSize = True}
        If Setzen IsNot Nothing Then AddHandler c.CheckedChanged, Sub() Setzen(c.Checked)
        Zeile(frm, Nothing, c)
        Return c
    End Function

    Public Function Schalter(ByVal frm As Form, ByVal Beschriftung As String, ByVal Werte() As Boolean, ByVal Temp() As Boolean, ByVal k As Integer) As CheckBox
        Zwilling(frm, Werte, Temp)
        Return Schalter(frm, Beschriftung, Werte(k),
            Sub(b)
                Werte(k) = b
                Geaendert(frm)
            End Sub)
    End Function

    ''' <summary>A row of keys: the key Texte(i) does Aktionen(i).</summary>
    Public Function Knoepfe(ByVal frm As Form, ByVal Beschriftung As String, ByVal Texte() As String, ByVal ParamArray Aktionen() As Action) As FlowLayoutPanel
        Dim p As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        For i As Integer = 0 To Texte.Length - 1
            Dim Aktion As Action = Aktionen(i)
            Dim b As New Button With {.Text = Texte(i), .AutoSize = True}
            AddHandler b.Click, Sub() Aktion()
            p.Controls.Add(b)
        Next
        Zeile(frm, Beschriftung, p)
        Return p
    End Function

    ''' <summary>Puts Code into the text field at its cursor and its text into slot k of Werte.</summary>
    Public Sub Einfuegen(ByVal t As TextBox, ByVal Code As String, ByVal Werte() As String, ByVal k As Integer)
        Dim Stelle As Integer = t.SelectionStart
        t.Text = t.Text.Insert(Stelle, Code)
        t.Focus()
        t.Select(Stelle + Code.Length, 0)
        Werte(k) = t.Text
    End Sub

    ''' <summary>
    ''' Ok and Abbrechen of a window whose controls write their values at once. Paare holds each
    ''' value array followed by its Temp twin: Behalten (Ok) keeps the values in the twins, otherwise
    ''' the values of the twins come back (Abbrechen).
    ''' </summary>
    Public Sub Uebernehmen(ByVal Behalten As Boolean, ByVal ParamArray Paare() As Array)
        For i As Integer = 0 To Paare.Length - 1 Step 2
            If Behalten Then Array.Copy(Paare(i), Paare(i + 1), Paare(i).Length) Else Array.Copy(Paare(i + 1), Paare(i), Paare(i).Length)
        Next
    End Sub

    ''' <summary>Whether a value of Paare differs from its Temp twin, i.e. was changed and not kept.</summary>
    Public Function Geaendert(ByVal ParamArray Paare() As Array) As Boolean
        For i As Integer = 0 To Paare.Length - 1 Step 2
            For k As Integer = 0 To Paare(i).Length - 1
                If Not Equals(Paare(i).GetValue(k), Paare(i + 1).GetValue(k)) Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>A list of the texts von..bis of a table; the setting is the selected index.</summary>
    Public Function Auswahl(ByVal frm As Form, ByVal Beschriftung As String, ByVal Texte() As String, ByVal von As Integer, ByVal bis As Integer, ByVal Wert As Integer, ByVal Setzen As Action(Of Integer)) As ComboBox
        Dim c As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 160}
        For i As Integer = von To bis
            c.Items.Add(Texte(i))
        Next
        If Wert < c.Items.Count Then c.SelectedIndex = Wert
        AddHandler c.SelectedIndexChanged, Sub() Setzen(c.SelectedIndex)
        Zeile(frm, Beschriftung, c)
        Return c
    End Function

    ''' <summary>
    ''' Slot k of a per-channel setting as a list of Eintraege; the setting is Werteliste(index), or
    ''' the index itself without a Werteliste.
    ''' </summary>
    Public Function Auswahl(ByVal frm As Form, ByVal Beschriftung As String, ByVal Eintraege() As String, ByVal Werte As Array, ByVal Temp As Array, ByVal k As Integer, Optional ByVal Werteliste() As Integer = Nothing) As ComboBox
        Zwilling(frm, Werte, Temp)
        Dim Wert As Integer = CInt(Werte.GetValue(k))
        If Werteliste IsNot Nothing Then Wert = Array.IndexOf(Werteliste, Wert)
        Return Auswahl(frm, Beschriftung, Eintraege, 0, Eintraege.Length - 1, Wert,
            Sub(i)
                Werte.SetValue(Convert.ChangeType(If(Werteliste Is Nothing, i, Werteliste(i)), Werte.GetType.GetElementType), k)
                Geaendert(frm)
            End Sub)
    End Function

    ''' <summary>The texts von..bis of a language table, as the entries of a list.</summary>
    Public Function Eintraege(ByVal Texte() As String, ByVal von As Integer, ByVal bis As Integer) As String()
        Dim e(bis - von) As String
        Array.Copy(Texte, von, e, 0, e.Length)
        Return e
    End Function

    ''' <summary>Slot k of a per-channel colour: a button in that colour that opens the colour dialog.</summary>
    Public Function Farbe(ByVal frm As Form, ByVal Beschriftung As String, ByVal Werte() As Color, ByVal Temp() As Color, ByVal k As Integer) As Button
        Zwilling(frm, Werte, Temp)
        Dim b As New Button With {.Width = 160, .BackColor = If(Werte(k).IsEmpty, SystemColors.Control, Werte(k))}
        AddHandler b.Click,
            Sub()
                Using d As New ColorDialog With {.Color = b.BackColor}
                    If d.ShowDialog(frm) <> DialogResult.OK Then Exit Sub
                    Werte(k) = d.Color
                    b.BackColor = d.Color
                    Geaendert(frm)
                End Using
            End Sub
        Zeile(frm, Beschriftung, b)
        Return b
    End Function

    ''' <summary>A button whose click runs Aktion.</summary>
    Public Function Schaltflaeche(ByVal frm As Form, ByVal Beschriftung As String, ByVal Aktion As Action) As Button
        Dim b As New Button With {.Text = Beschriftung, .AutoSize = True}
        AddHandler b.Click, Sub() Aktion()
        Zeile(frm, Nothing, b)
        Return b
    End Function

    ''' <summary>
    ''' The number in a field (invariant point, a comma read as the point). Text that is no number
    ''' is refused: a message asks for the field by its caption, the field gets the focus, and the
    ''' result is False. With Leer, an empty field is allowed and gives NaN.
    ''' </summary>
    Public Function Zahl(ByVal t As TextBox, ByVal Beschriftung As String, ByRef Wert As Double, Optional ByVal Leer As Boolean = False) As Boolean
        If Leer And Trim(t.Text) = "" Then
            Wert = Double.NaN
            Return True
        End If
        If Double.TryParse(Replace(t.Text, ",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Wert) Then Return True
        MsgBox(Beschriftung & "?", MsgBoxStyle.Exclamation)
        t.Focus()
        Return False
    End Function

    ''' <summary>A whole number from 1 to Hoechstens in a field; anything else is refused as by Zahl.</summary>
    Public Function Anzahl(ByVal t As TextBox, ByVal Beschriftung As String, ByRef n As Integer, ByVal Hoechstens As Integer) As Boolean
        Dim v As Double
        If Not Zahl(t, Beschriftung, v) Then Return False
        If v >= 1 And v <= Hoechstens And v = Int(v) Then
            n = CInt(v)
            Return True
        End If
        MsgBox(Beschriftung & "?", MsgBoxStyle.Exclamation)
        t.Focus()
        Return False
    End Function

    ''' <summary>A result in a field, rounded to four decimals, with the invariant point.</summary>
    Public Sub Anzeigen(ByVal t As TextBox, ByVal Wert As Double)
        t.Text = Math.Round(Wert, 4).ToString(Globalization.CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' Two fields for one value in two forms (radius and diameter, half and whole angle): a number
    ''' typed into a follows in b as a x Faktor, and the other way round; emptying one empties both.
    ''' </summary>
    Public Sub Paar(ByVal a As TextBox, ByVal b As TextBox, ByVal Faktor As Double)
        Dim Laeuft As Boolean
        Dim Folgen = Sub(von As TextBox, nach As TextBox, f As Double)
                         If Laeuft Then Exit Sub
                         Laeuft = True
                         Dim v As Double
                         If Trim(von.Text) = "" Then
                             nach.Text = ""
                         ElseIf Double.TryParse(Replace(von.Text, ",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v) Then
                             Anzeigen(nach, v * f)
                         End If
                         Laeuft = False
                     End Sub
        AddHandler a.TextChanged, Sub() Folgen(a, b, Faktor)
        AddHandler b.TextChanged, Sub() Folgen(b, a, 1 / Faktor)
    End Sub

    ''' <summary>
    ''' The live reading of the channel chosen in a channel list (Index 0 = channel 1) into the
    ''' field t; with no channel chosen, the message Meldung and False.
    ''' </summary>
    Public Function Messen(ByVal Index As Integer, ByVal t As TextBox, ByVal Meldung As String) As Boolean
        If Index < 0 Or Index > 5 Then
            MsgBox(Meldung, MsgBoxStyle.Exclamation)
            Return False
        End If
        Anzeigen(t, DisplayValue(Index + 1))
        Return True
    End Function

    ''' <summary>
    ''' Sets the channel chosen in a channel list (Index 0 = channel 1) through the processor so that
    ''' the point Wert reads 0; with no channel chosen, the message Meldung.
    ''' </summary>
    Public Sub Nullpunkt(ByVal Index As Integer, ByVal Wert As Double, ByVal Meldung As String)
        If Index < 0 Or Index > 5 Then
            MsgBox(Meldung, MsgBoxStyle.Exclamation)
        Else
            frmProzessor.SetValue(CByte(Index + 1), CDec(DisplayValue(Index + 1) - Wert))
        End If
    End Sub

    ''' <summary>
    ''' An axis' channel list: the channels of a table (texts 15..20), the assigned channel (index 0 =
    ''' channel 1) selected, and a choice handed to Setzen.
    ''' </summary>
    Public Sub Kanalzuordnung(ByVal Texte() As String, ByVal Liste As ComboBox, ByVal Zuordnung As Integer, ByVal Setzen As Action(Of Integer))
        For k As Integer = 15 To 20
            Liste.Items.Add(Texte(k))
        Next
        If Zuordnung >= 0 And Zuordnung <= 5 Then Liste.SelectedIndex = Zuordnung
        AddHandler Liste.SelectedIndexChanged, Sub() Setzen(Liste.SelectedIndex)
    End Sub

    ''' <summary>One switch a channel (the texts von..von + 5 of a table) for the slots 1..6 of Werte, in one row.</summary>
    Public Sub Kanalschalter(ByVal frm As Form, ByVal Beschriftung As String, ByVal Texte() As String, ByVal von As Integer, ByVal Werte() As Boolean)
        Dim p As New FlowLayoutPanel With {.AutoSize = True}
        For k As Integer = 1 To 6
            Dim Kanal As Integer = k
            Dim c As New CheckBox With {.Text = Texte(von + k - 1), .Checked = Werte(k), .AutoSize = True}
            AddHandler c.CheckedChanged, Sub() Werte(Kanal) = c.Checked
            p.Controls.Add(c)
        Next
        Zeile(frm, Beschriftung, p)
    End Sub

    ''' <summary>
    ''' The channel choice of a window: the texts Index+1..Index+Anzahl under the caption Texte(Index).
    ''' Choosing a channel sets it and builds the window's rows anew for it.
    ''' </summary>
    Public Function Kanalwahl(ByVal frm As Form, ByVal Texte() As String, ByVal Index As Integer, ByVal Anzahl As Integer, ByVal Kanal As Integer, ByVal Setzen As Action(Of Integer), ByVal Aufbauen As Action) As ComboBox
        Return Auswahl(frm, Texte(Index), Texte, Index + 1, Index + Anzahl, Kanal - 1,
            Sub(i)
                Setzen(i + 1)
                frm.BeginInvoke(Sub() Neu(frm, Aufbauen))
            End Sub)
    End Function

    ''' <summary>Builds the rows of an open window anew (for another channel); the twins stay as they were.</summary>
    Public Sub Neu(ByVal frm As Form, ByVal Aufbauen As Action)
        Dim p As TableLayoutPanel = Tafel(frm)
        frm.Controls.Remove(p)
        p.Dispose()
        Aufbauen()
    End Sub

    ''' <summary>
    ''' Keeps the twin of a per-channel setting: the first time a window shows the setting, the twin
    ''' takes the values of all channels; when the window closes, it takes them again.
    ''' </summary>
    Public Sub Zwilling(ByVal frm As Form, ByVal Werte As Array, ByVal Temp As Array)
        Dim f As Fenster = Nothing
        If Not Offen.TryGetValue(frm, f) Then
            f = New Fenster
            Offen.Add(frm, f)
            AddHandler frm.FormClosed,
                Sub()
                    For Each Paar As Array() In f.Paare
                        Array.Copy(Paar(0), Paar(1), Paar(0).Length)
                    Next
                    Offen.Remove(frm)
                End Sub
        End If
        If Temp Is Nothing OrElse f.Paare.Exists(Function(Paar) Paar(0) Is Werte) Then Exit Sub
        Array.Copy(Werte, Temp, Werte.Length)
        f.Paare.Add({Werte, Temp})
    End Sub

    ''' <summary>Shows a changed setting where the program reads it (the window's Anwenden).</summary>
    Private Sub Geaendert(ByVal frm As Form)
        Dim f As Fenster = Nothing
        If Offen.TryGetValue(frm, f) AndAlso f.Anwenden IsNot Nothing Then f.Anwenden()
    End Sub

    ''' <summary>
    ''' The Ok and Abbrechen buttons of a window whose settings have twins: Ok closes and keeps the
    ''' changes, Abbrechen sets every setting back to its twin and closes. Anwenden shows a changed
    ''' setting where the program reads it; it runs after each change and after Abbrechen.
    ''' </summary>
    Public Sub OkAbbrechen(ByVal frm As Form, ByVal Ok As String, ByVal Abbrechen As String, Optional ByVal Anwenden As Action = Nothing)
        Zwilling(frm, Nothing, Nothing)
        Offen(frm).Anwenden = Anwenden
        Dim p As TableLayoutPanel = Tafel(frm)
        Dim cmdOk As New Button With {.Text = Ok, .AutoSize = True}
        Dim cmdAbbrechen As New Button With {.Text = Abbrechen, .AutoSize = True}
        AddHandler cmdOk.Click, Sub() frm.Close()
        AddHandler cmdAbbrechen.Click,
            Sub()
                For Each Paar As Array() In Offen(frm).Paare
                    Array.Copy(Paar(1), Paar(0), Paar(0).Length)
                Next
                Geaendert(frm)
                frm.Close()
            End Sub
        p.Controls.Add(cmdOk)
        p.Controls.Add(cmdAbbrechen)
    End Sub

End Module
