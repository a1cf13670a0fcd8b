''' <summary>
''' File output configuration, one channel at a time (FileKonfKanal, chosen in the window): the
''' output on or off (the channel's tick in the Datei menu), the target file (typed or chosen in a
''' file dialog), prefix and suffix with the commands that put the time, date and index of the
''' capture into the line (SendText2File), and Datei Beenden, which closes the file that the output
''' keeps open. Ok keeps the changes of all channels in the Temp twins, Abbrechen puts them back.
''' While the window is open no capture is written (FileKonfigCalled).
''' </summary>
Friend Class frmFileKonfig
    Inherits System.Windows.Forms.Form

    Private WithEvents tmrMenue As New Timer With {.Interval = 200}
    Private chkEnable As CheckBox
    Private txtPrefix, txtSuffix As TextBox
    Private Entschieden As Boolean
    Private ReadOnly Paare() As Array = {strFileOutputPath, strFileOutputPathTemp, blnFilePrefixEnable, blnFilePrefixEnableTemp,
        strFilePrefix, strFilePrefixTemp, blnFileSuffixEnable, blnFileSuffixEnableTemp, strFileSuffix, strFileSuffixTemp}

    Private Sub frmFileKonfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FileKonfigCalled = True
        Aufbauen()
        tmrMenue.Start()
        blnFileKonfLoaded = True
    End Sub

    Private Sub Aufbauen()
        Dim k As Integer = FileKonfKanal
        Controls.Clear()
        Me.Text = strfrmFileKonfig(2) & k
        Auswahl(Me, strfrmFileKonfig(10), strfrmFileKonfig, 11, 16, k - 1,
            Sub(i)
                FileKonfKanal = CShort(i + 1)
                BeginInvoke(New MethodInvoker(AddressOf Aufbauen))
            End Sub)
        ' Ein und aus wie der Menüpunkt Datei > Kanal k, der dabei seinen Haken setzt
        chkEnable = Schalter(Me, strfrmFileKonfig(21), blnFileEnable(k),
            Sub(b)
                If b <> blnFileEnable(k) Then
                    With MDIMain
                        Call { .mnuFileKanal1, .mnuFileKanal2, .mnuFileKanal3, .mnuFileKanal4, .mnuFileKanal5, .mnuFileKanal6}(k - 1).PerformClick()
                    End With
                End If
            End Sub)
        Dim txtPfad As TextBox = Feld(Me, strfrmFileKonfig(29), strFileOutputPath, Nothing, k)
        Knoepfe(Me, "", {strfrmFileKonfig(29) & "...", strfrmFileKonfig(28)},
            Sub()
                Using d As New SaveFileDialog With {.Title = strfrmFileKonfig(3) & k, .Filter = strfrmFileKonfig(4), .FileName = txtPfad.Text, .OverwritePrompt = False}
                    If d.ShowDialog(Me) = DialogResult.OK Then
                        txtPfad.Text = d.FileName
                        strFileOutputPath(k) = d.FileName
                    End If
                End Using
            End Sub,
            Sub()
                If IntoFileWriter(k) IsNot Nothing Then IntoFileWriter(k).Close()
                IntoFileWriter(k) = Nothing
            End Sub)
        Schalter(Me, strfrmFileKonfig(22), blnFilePrefixEnable, Nothing, k)
        txtPrefix = Feld(Me, "", strFilePrefix, Nothing, k)
        Schalter(Me, strfrmFileKonfig(23), blnFileSuffixEnable, Nothing, k)
        txtSuffix = Feld(Me, "", strFileSuffix, Nothing, k)
        AddHandler txtPrefix.Enter, Sub() FileLastFocus = 1
        AddHandler txtSuffix.Enter, Sub() FileLastFocus = 2
        ' Platzhalter, die SendText2File beim Schreiben der Zeile ersetzt
        Knoepfe(Me, strfrmFileKonfig(36), {strfrmFileKonfig(37), strfrmFileKonfig(38), strfrmFileKonfig(39)},
            Sub() Befehl("{TIME}"), Sub() Befehl("{DATE}"), Sub() Befehl("{INDEX}"))
        Knoepfe(Me, "", {strfrmFileKonfig(30), strfrmFileKonfig(31)}, Sub() Schliessen(True), Sub() Schliessen(False))
    End Sub

    ''' <summary>Puts a command into the prefix or suffix, whichever had the focus last.</summary>
    Private Sub Befehl(ByVal Code As String)
        If FileLastFocus = 2 Then Einfuegen(txtSuffix, Code, strFileSuffix, FileKonfKanal) Else Einfuegen(txtPrefix, Code, strFilePrefix, FileKonfKanal)
    End Sub

    ''' <summary>The menu switched the output: the window shows it (optKanalFileUpdateRequest).</summary>
    Private Sub tmrMenue_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMenue.Tick
        If optKanalFileUpdateRequest Then
            optKanalFileUpdateRequest = False
            chkEnable.Checked = blnFileEnable(FileKonfKanal)
        End If
    End Sub

    Private Sub Schliessen(ByVal Behalten As Boolean)
        Entschieden = True
        Uebernehmen(Behalten, Paare)
        Close()
    End Sub

    Private Sub frmFileKonfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrMenue.Stop()
        If Not Entschieden AndAlso Geaendert(Paare) Then Uebernehmen(MsgBox(strfrmFileKonfig(1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes, Paare)
        FileKonfigCalled = False
        ' a capture that finds no target file is reported again
        ST2FMeldungAngezeigt = False
        blnFileKonfLoaded = False
    End Sub

End Class
