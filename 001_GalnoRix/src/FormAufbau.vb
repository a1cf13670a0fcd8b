''' <summary>
''' Shared layout of the small windows whose designer files are missing: their captions from the
''' language tables and the stored settings they show, one row each in a two-column table (caption,
''' control). A control writes its setting back as soon as it changes; a per-channel setting is
''' written to its slot k and, where it has one, to its Temp twin as well.
''' </summary>
Module FormAufbau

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

    ''' <summary>A text field; Setzen gets the text when the field is left.</summary>
    Public Function Feld(ByVal frm As Form, ByVal Beschriftung As String, ByVal Wert As Object, ByVal Setzen As Action(Of String)) As TextBox
        Dim t As New TextBox With {.Text = Convert.ToString(Wert, Globalization.CultureInfo.InvariantCulture), .Width = 160}
        AddHandler t.Validated, Sub() Setzen(t.Text)
        Zeile(frm, Beschriftung, t)
        Return t
    End Function

    ''' <summary>Slot k of a per-channel setting; numbers are read with the invariant decimal point.</summary>
    Public Function Feld(ByVal frm As Form, ByVal Beschriftung As String, ByVal Werte As Array, ByVal Temp As Array, ByVal k As Integer) As TextBox
        Dim Typ As Type = Werte.GetType.GetElementType
        Return Feld(frm, Beschriftung, Werte.GetValue(k),
            Sub(s)
                Dim v As Object = s
                If Typ IsNot GetType(String) Then v = Convert.ChangeType(ValIP(s), Typ)
                Werte.SetValue(v, k)
                If Temp IsNot Nothing Then Temp.SetValue(v, k)
            End Sub)
    End Function

    Public Function Schalter(ByVal frm As Form, ByVal Beschriftung As String, ByVal Wert As Boolean, ByVal Setzen As Action(Of Boolean)) As CheckBox
        Dim c As New CheckBox With {.Text = Beschriftung, .Checked = Wert, .AutoSize = True}
        AddHandler c.CheckedChanged, Sub() Setzen(c.Checked)
        Zeile(frm, Nothing, c)
        Return c
    End Function

    Public Function Schalter(ByVal frm As Form, ByVal Beschriftung As String, ByVal Werte() As Boolean, ByVal Temp() As Boolean, ByVal k As Integer) As CheckBox
        Return Schalter(frm, Beschriftung, Werte(k),
            Sub(b)
                Werte(k) = b
                If Temp IsNot Nothing Then Temp(k) = b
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

End Module
