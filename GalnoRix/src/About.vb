''' <summary>
''' The program's title, version and copyright with the maker's web address.
''' </summary>
Friend Class About
    Inherits System.Windows.Forms.Form

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmAbout(2)
        With My.Application.Info
            Beschriften(Me, New String() {.Title & " V." & .Version.ToString, .Copyright & " " & strfrmAbout(1), strfrmAbout(4)}, 0, 1, 2)
        End With
        IsfrmAboutLoaded = True
    End Sub

    Private Sub About_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmAboutLoaded = False
    End Sub

End Class
