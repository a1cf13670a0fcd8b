' Provides the MDI child form for processor settings across six channels, each with ten
' tool-offset fields and insert buttons. Loading sets the MDI parent, inserts the form's strings
' and checks the radio button for the configured channel. It then copies every channel's live
' settings into matching Temp arrays before calling FormUpdate. Closing with pending changes asks
' the user: Yes closes, No runs Rueckgaengig and closes, and Cancel keeps the form open. After a
' completed close, the global loaded flag is reset.
Partial Public Class frmProzessor
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdEinsetzen1 As System.Windows.Forms.Button
    Friend WithEvents txtWerkzeug5 As System.Windows.Forms.TextBox
    Friend WithEvents txtWerkzeug4 As System.Windows.Forms.TextBox
    Friend WithEvents txtWerkzeug3 As System.Windows.Forms.TextBox
    Friend WithEvents txtWerkzeug2 As System.Windows.Forms.TextBox
    Friend WithEvents lblWerkzeug2 As System.Windows.Forms.Label
    Friend WithEvents lblWerkzeug5 As System.Windows.Forms.Label
    Friend WithEvents lblWerkzeug4 As System.Windows.Forms.Label
    Friend WithEvents lblWerkzeug3 As System.Windows.Forms.Label
    Friend WithEvents cmdEinsetzen10 As System.Windows.Forms.Button
    Friend WithEvents cmdEinsetzen9 As System.Windows.Forms.Button
    Friend WithEvents cmdEinsetzen8 As System.Windows.Forms.Button
    Friend WithEvents cmdEinsetzen7 As System.Windows.Forms.Button
    Friend WithEvents lblWerkzeug10 As System.Windows.Forms.Label
    Friend WithEvents lblWerkzeug9 As System.Windows.Forms.Label
    Friend WithEvents lblWerkzeug8 As System.Windows.Forms.Label
    Friend WithEvents txtWerkzeug10 As System.Windows.Forms.TextBox
    Friend WithEvents txtWerkzeug9 As System.Windows.Forms.TextBox
    Friend WithEvents txtWerkzeug8 As System.Windows.Forms.TextBox
    Friend WithEvents txtWerkzeug7 As System.Windows.Forms.TextBox
    Friend WithEvents lblWerkzeug7 As System.Windows.Forms.Label
    Friend WithEvents lblWerkzeug6 As System.Windows.Forms.Label
    Friend WithEvents cmdEinsetzen6 As System.Windows.Forms.Button
    Friend WithEvents txtWerkzeug6 As System.Windows.Forms.TextBox
    Friend WithEvents cmdEinsetzen5 As System.Windows.Forms.Button
    Friend WithEvents cmdEinsetzen4 As System.Windows.Forms.Button
    Friend WithEvents cmdEinsetzen3 As System.Windows.Forms.Button
    Friend WithEvents cmdEinsetzen2 As System.Windows.Forms.Button
    Friend WithEvents lblAktiveToolOffset As System.Windows.Forms.Label
    Friend WithEvents tmrStart As System.Windows.Forms.Timer

    ''' <summary>
    ''' When True, Load returns right after InsertStrings, so no channel is selected, nothing is
    ''' copied and FormUpdate does not run.
    ''' </summary>
    Private IsInitializing As Boolean

    Private Sub frmProzessor_Click(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles Me.Click
        ' Clicking the form's background makes this MDI child the active window.
        Me.Activate()
    End Sub

    Private Sub frmProzessor_FormClosed(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                        Handles Me.FormClosed
        ' This runs only for a completed close; a close cancelled in FormClosing leaves the flag
        ' as it was.
        IsfrmProzessorLoaded = False
    End Sub

    Private Sub frmProzessor_FormClosing(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                         Handles Me.FormClosing

        Me.lblGleich.Focus()
        ' Without pending changes, no prompt appears and the close goes ahead.
        If Me.IsChanged = True Then
            ' The prompt text is entry 2 of the form's string table, and the answer picks one of
            ' three branches.
            Select Case MsgBox(strfrmProzessor(2), _
                               MsgBoxStyle.Question _
                               Or MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    'Weiter mit dem Schließen des Fensters
                Case MsgBoxResult.No
                    ' Rueckgaengig runs before the form goes away, and Cancel is set to False
                    ' explicitly so the close proceeds.
                    Rueckgaengig()
                    e.Cancel = False
                Case MsgBoxResult.Cancel
                    ' Keeps the form open, so FormClosed is not raised and the loaded flag stays
                    ' set.
                    e.Cancel = True
            End Select
        End If

    End Sub

    Private Sub frmProzessor_Load(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles MyBase.Load

        Dim Kanal As Byte
        Dim KAAIndex As Byte
        Dim WerkzeugIndex As Byte

        ' The parent is assigned first, so the form is an MDI child even when Load exits early.
        Me.MdiParent = MDIMain
        ' Strings are inserted on every load, including the initializing case below.
        Call InsertStrings()

        If Me.IsInitializing = True Then
            Exit Sub
        End If

        'Werte laden:
        '------------

        Select Case ProzessorKonfKanal
            ' A configured channel outside 1 to 6 leaves every channel button unchecked.
            Case 1
                Me.optKanal1.Checked = True
            Case 2
                Me.optKanal2.Checked = True
            Case 3
                Me.optKanal3.Checked = True
            Case 4
                Me.optKanal4.Checked = True
            Case 5
                Me.optKanal5.Checked = True
            Case 6
                Me.optKanal6.Checked = True
        End Select
        'Um nicht alle einzelnen Variablen auflisten zu müssen, wird dieser Umweg gegangen:

        For Kanal = 1 To 6
            ' All indexes start at 1. For each channel, the enable flag, multiplier and offset are
            ' copied first, then the six KAA values and the ten tool offsets.
            ProzessorEnableTemp(Kanal) = ProzessorEnable(Kanal)
            MultiplikatorTemp(Kanal) = Multiplikator(Kanal)
            OffsetTemp(Kanal) = Offset(Kanal)

            For KAAIndex = 1 To 6
                KAATemp(Kanal, KAAIndex) = KAA(Kanal, KAAIndex)
            Next KAAIndex

            For WerkzeugIndex = 1 To 10
                WerkzeugOffsetTemp(Kanal, WerkzeugIndex) = WerkzeugOffset(Kanal, WerkzeugIndex)
            Next WerkzeugIndex
            ' For each channel, 3 + 6 + 10 + 1 = 20 values are copied, so the six channels give
            ' 120 copied values in all.
            AktualWerkzeugOffsetTemp(Kanal) = AktualWerkzeugOffset(Kanal)
        Next Kanal

        ' The height is fixed at 319 on each full load, before FormUpdate runs.
        Me.Height = 319

        ' FormUpdate runs only after every Temp array has been filled from the live values.
        Call FormUpdate()
    End Sub

End Class
