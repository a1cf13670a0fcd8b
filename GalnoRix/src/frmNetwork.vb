''' <summary>
''' Network information: the adapters that MyNetworkProperties holds, as the settings file's
''' header lists them (OpenSaveXML).
''' </summary>
Friend Class frmNetwork
    Inherits System.Windows.Forms.Form

    Private Sub frmNetwork_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strfrmNetwork(1)
        Dim Texte As New List(Of String)
        ' With no adapter, the text holds only the message strfrmNetwork(2).
        If MyNetworkProperties.Adapters.Length > 0 Then
            Texte.Add(strfrmNetwork(3))
            For i As Integer = 0 To MyNetworkProperties.Adapters.Length - 1
                With MyNetworkProperties.Adapters(i)
                    ' Entries are numbered from 1, so index 0 appears as "1. ", and each entry
                    ' puts description, name and interface type on their own lines.
                    Texte.Add((i + 1).ToString & ". " & strfrmNetwork(11) & .Description & vbCrLf & strfrmNetwork(12) & .Name & vbCrLf & strfrmNetwork(13) & .NetworkInterfaceType.ToString)
                End With
            Next
        Else
            Texte.Add(strfrmNetwork(2))
        End If
        ' A blank line separates the entries, and the read-only box scrolls vertically and fills
        ' the form.
        Dim txtInfo As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill, .Text = String.Join(vbCrLf & vbCrLf, Texte.ToArray)}
        Me.Controls.Add(txtInfo)
        Me.Size = New Size(420, 320)
        IsfrmNetworkLoaded = True
    End Sub

    Private Sub frmNetwork_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IsfrmNetworkLoaded = False
    End Sub

End Class
