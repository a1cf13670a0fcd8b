''' <summary>
''' The exit question of MDIMain_FormClosing, shown with ShowDialog: Yes closes the program, No
''' (also Esc and the window's close box) keeps it open. With "don't show this message again"
''' ticked, ShowMessage "0" is stored in the registry, which makes MDIMain skip the question.
''' </summary>
Friend Class frmMessageBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblFrage As New Label With {.AutoSize = True, .MaximumSize = New Size(360, 0), .Location = New Point(12, 12)}
    Friend WithEvents chkNichtMehrAnzeigen As New CheckBox With {.AutoSize = True, .Location = New Point(12, 60)}
    Friend WithEvents cmdJa As New Button With {.DialogResult = DialogResult.Yes, .Location = New Point(196, 92)}
    Friend WithEvents cmdNein As New Button With {.DialogResult = DialogResult.No, .Location = New Point(284, 92)}

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(372, 126)
        Me.Controls.AddRange(New Control() {lblFrage, chkNichtMehrAnzeigen, cmdJa, cmdNein})
        Me.AcceptButton = cmdJa
        Me.CancelButton = cmdNein
    End Sub

    Private Sub frmMessageBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = My.Application.Info.Title
        lblFrage.Text = strSystem(2)
        cmdJa.Text = strSystem(7)
        cmdNein.Text = strSystem(8)
        chkNichtMehrAnzeigen.Text = strSystem(9)
    End Sub

    Private Sub frmMessageBox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> DialogResult.Yes Then Me.DialogResult = DialogResult.No
        If chkNichtMehrAnzeigen.Checked Then MDIMain.ShowMessageSetRegistry(False)
    End Sub

End Class
