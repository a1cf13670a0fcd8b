''' <summary>
''' Automatic value capture into a CSV file (STEUERFUNKTION.AutoCapture, run by this window's
''' timer): the mode (on a timer at the capture rate, on a change of the trigger values, or on the
''' capture switch of the chosen channels), the columns of a line and their separator, the output
''' file (Datei Erzeugen asks for it, Datei Beenden closes it) with its path, size, lines and
''' columns, and Erfassung Starten / Pause. Closing the window ends the capture. Variable.vb keeps
''' no loaded flag for this window.
''' </summary>
Friend Class frmAutoCapture
    Inherits System.Windows.Forms.Form

    Private WithEvents tmrErfassung As New Timer With {.Interval = 50}
    Private Tipp As New ToolTip
    Private lblPfad, lblGroesse, lblZeilen, lblSpalten, lblStatus As Label
    Private cmdStart As Control

    Private Sub frmAutoCapture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim s() As String = strfrmAutoCapture
        Me.Text = s(1)
        Beschriften(Me, s, 2)
        Auswahl(Me, "", {s(3), s(5), s(13)}, 0, 2, CPTModus - 1, Sub(i) CPTModus = i + 1)
        Tipp.SetToolTip(Feld(Me, s(4), CPTCapturePerSec, Sub(x) CPTCapturePerSec = ValIP(x)), s(60))
        ' Auslöser und Spalten in den Fächern von CPTSpalten: 0 Index, 1..6 Kanäle, 7, 8 Sensoren, 9 Com, 10 Zeit, 11 Datum
        Reihe(s(6), CPTUseAsTrigger, s(61), Nothing, s(36), s(37), s(38), s(39), s(40), s(41), s(50) & 1, s(50) & 2, s(44))
        Reihe(s(12), CPTSwitchEventEnabled, Nothing, Nothing, s(36), s(37), s(38), s(39), s(40), s(41))
        Reihe(s(7), CPTWriteColumn, s(62), s(8), s(36), s(37), s(38), s(39), s(40), s(41), s(50) & 1, s(50) & 2, s(44), s(9), s(10))
        Feld(Me, s(11), CPTSeperator, Sub(x) CPTSeperator = x)
        Beschriften(Me, s, 15)
        Knoepfe(Me, "", {s(16), s(17)}, AddressOf DateiErzeugen,
            Sub()
                If CPTIntoFileWriter Is Nothing Then Exit Sub
                CPTDateiBeenden()
                lblStatus.Text = s(54)
                MsgBox(s(56) & vbCrLf & CPTFileOutputPath, MsgBoxStyle.Information)
            End Sub)
        lblPfad = Anzeige(s(18))
        lblGroesse = Anzeige(s(19))
        lblZeilen = Anzeige(s(20))
        lblSpalten = Anzeige(s(21))
        cmdStart = Knoepfe(Me, "", {s(25)}, AddressOf StartPause).Controls(0)
        lblStatus = Anzeige("")
        tmrErfassung.Start()
    End Sub

    ''' <summary>A row of switches for the slots of Werte that Namen names (Nothing: no switch there).</summary>
    Private Sub Reihe(ByVal Beschriftung As String, ByVal Werte() As Boolean, ByVal Hinweis As String, ByVal ParamArray Namen() As String)
        Dim p As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        For i As Integer = 0 To Namen.Length - 1
            If Namen(i) Is Nothing Then Continue For
            Dim n As Integer = i
            Dim c As New CheckBox With {.Text = Namen(i), .Checked = Werte(i), .AutoSize = True}
            AddHandler c.CheckedChanged, Sub() Werte(n) = c.Checked
            Tipp.SetToolTip(c, Hinweis)
            p.Controls.Add(c)
        Next
        Zeile(Me, Beschriftung, p)
    End Sub

    Private Function Anzeige(ByVal Beschriftung As String) As Label
        Dim l As New Label With {.AutoSize = True}
        Zeile(Me, Beschriftung, l)
        Return l
    End Function

    Private Sub DateiErzeugen()
        Using d As New SaveFileDialog With {.Title = strfrmAutoCapture(45), .Filter = strfrmAutoCapture(46), .FileName = If(CPTFileOutputPath, strfrmAutoCapture(47).Trim & ".csv")}
            If d.ShowDialog(Me) = DialogResult.OK Then CPTDateiErzeugen(d.FileName)
        End Using
    End Sub

    ''' <summary>Erfassung Starten, or Pause while it runs; without an output file it offers to create one.</summary>
    Private Sub StartPause()
        If CPTIntoFileWriter Is Nothing Then
            If MsgBox(strfrmAutoCapture(57), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then DateiErzeugen()
            If CPTIntoFileWriter Is Nothing Then Exit Sub
        End If
        CPTStarten(Not CaptureOn)
        lblStatus.Text = If(CaptureOn, "", strfrmAutoCapture(55))
    End Sub

    Private Sub tmrErfassung_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrErfassung.Tick
        AutoCapture()
        lblPfad.Text = CPTFileOutputPath
        lblGroesse.Text = CStr(CPTFileSize)
        lblZeilen.Text = CStr(CPTLines)
        lblSpalten.Text = CStr(CPTColumn)
        cmdStart.Text = If(CaptureOn, strfrmAutoCapture(26), strfrmAutoCapture(25))
    End Sub

    Private Sub frmAutoCapture_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If IsCaptureStarted AndAlso MsgBox(strfrmAutoCapture(53), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then e.Cancel = True
    End Sub

    Private Sub frmAutoCapture_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrErfassung.Stop()
        CPTDateiBeenden()
    End Sub

End Class
