''' <summary>
''' A fixed-size start-up form shown inside MDIMain, with localized title and label text; the shared
''' IsLoadedfrmInitialisieren flag is set on Load and cleared on FormClosed.
''' </summary>
Friend Class frmInitialisieren
    Public IsInitializing As Boolean = True

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' IsInitializing stays True only while the constructor runs InitializeComponent.
        IsInitializing = False
    End Sub

    Private Sub frmInitialisieren_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsLoadedfrmInitialisieren = False
    End Sub

    Private Sub frmInitialisieren_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.MdiParent = MDIMain
        ' Every resize snaps the form back to 324 by 112.
        Me.Width = 324
        Me.Height = 112
        Me.Left = CInt(0.5 * (Me.MdiParent.Width - Me.Width))
        ' The extra 80 lifts the form 40 pixels above centre, e.g. parent height 600 gives Top
        ' 204.
        Me.Top = CInt(0.5 * (Me.MdiParent.Height - Me.Height - 80))
    End Sub

    Private Sub frmInitialisieren_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Load the initial Language
        Me.Text = strfrmInitialisieren(1)
        lblInitialisieren.Text = strfrmInitialisieren(2)

        IsLoadedfrmInitialisieren = True
    End Sub

End Class
