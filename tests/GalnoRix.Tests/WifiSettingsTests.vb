Imports System.Reflection
Imports System.Windows.Forms
Imports GalnoRix

''' <summary>
''' The WiFi settings window takes an address, port or password only when it is valid (W.X.Y.Z
''' with 0..255, port 0..65535, 8..63 ASCII characters); invalid input leaves the stored value.
''' </summary>
<Collection("Programmzustand")>
Public Class WifiSettingsTests

    ''' <summary>Types Text and presses Enter, as the user does.</summary>
    Private Shared Sub Enter(ByVal Box As TextBox, ByVal Text As String)
        Box.Text = Text
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Box, New Object() {New KeyPressEventArgs(ChrW(13))})
    End Sub

    <Fact>
    Public Sub EingabenGeltenNurWennSieGueltigSind()
        Language.Initlanguage(2)
        Using f As New frmWiFiSettings
            For Each a As String In {"192.168.4.1", "0.0.0.0", "192.168.4.256", "192.168.4", "192.168.4.1.5", "192.168.a.1", "192..4.1", ""}
                f.txtIP.Text = "alt"
                Variable.WifiIP = a
                f.InsertStrings()
                Assert.Equal(If(a = "192.168.4.1" Or a = "0.0.0.0", a, "alt"), f.txtIP.Text)
            Next

            Variable.WifiPortAP = 502
            For Each p As String In {"65536", "80a", "-1", ""}
                Enter(f.txtPortAP, p)
                Assert.Equal(502, Variable.WifiPortAP)
                Assert.Equal("502", f.txtPortAP.Text)
            Next
            Enter(f.txtPortAP, "65535")
            Assert.Equal(65535, Variable.WifiPortAP)

            Variable.WifiPswdAP = "geheim123"
            For Each p As String In {"1234567", New String("x"c, 64), "passwörter"}
                Enter(f.txtPswdAP, p)
                Assert.Equal("geheim123", Variable.WifiPswdAP)
                Assert.Equal("geheim123", f.txtPswdAP.Text)
            Next
            Enter(f.txtPswdAP, "12 45 78")
            Assert.Equal("12 45 78", Variable.WifiPswdAP)
        End Using
    End Sub

End Class
