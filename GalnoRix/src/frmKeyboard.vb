''' <summary>
''' On-screen keyboard window (opened from the Input menu and from frmCamera's keyboard buttons):
''' keys for numbers that type into the field of the program that has the focus, as a keystroke
''' does (key down, character, key up), so the field's own Enter handling takes the value. The
''' window takes no focus; WriteToWindowHwnd keeps the field it types into.
''' </summary>
Friend Class frmKeyboard
    Inherits System.Windows.Forms.Form

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_KEYUP As Integer = &H101
    Private Const WM_CHAR As Integer = &H102
    Private Const WS_EX_NOACTIVATE As Integer = &H8000000

    'Eine Taste, die den Fokus nicht nimmt
    Private Class Taste
        Inherits Button
        Public Taste As Keys
        Public Zeichen As Char
        Public Sub New(ByVal Beschriftung As String, ByVal Taste As Keys, ByVal Zeichen As Char)
            SetStyle(ControlStyles.Selectable, False)
            Text = Beschriftung
            Me.Taste = Taste
            Me.Zeichen = Zeichen
            Size = New Size(44, 36)
        End Sub
    End Class

    Public Sub New()
        Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .Padding = New Padding(4)}
        Dim Neu As Action(Of String, Keys, Char) = Sub(Beschriftung, Taste, Zeichen)
                                                       Dim k As New Taste(Beschriftung, Taste, Zeichen)
                                                       AddHandler k.Click, AddressOf Taste_Click
                                                       p.Controls.Add(k)
                                                   End Sub
        For Each z As Char In "789456123"
            Neu(z, Keys.D0 + AscW(z) - AscW("0"c), z)
        Next
        Neu(".", Keys.Decimal, "."c)
        Neu("0", Keys.D0, "0"c)
        Neu("-", Keys.Subtract, "-"c)
        Neu("←", Keys.Back, ChrW(8))
        Neu("↵", Keys.Enter, ChrW(13))
        Controls.Add(p)
        ClientSize = New Size(3 * 50 + 8, 5 * 42 + 8)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        TopMost = True
        StartPosition = FormStartPosition.Manual
    End Sub

    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or WS_EX_NOACTIVATE
            Return cp
        End Get
    End Property

    Private Function Fokus(ByVal c As Control) As Control
        If c.Focused Then Return c
        For Each k As Control In c.Controls
            Dim f As Control = Fokus(k)
            If f IsNot Nothing Then Return f
        Next
        Return Nothing
    End Function

    'Der Tastendruck geht an das Feld mit dem Fokus, sonst an das zuletzt getippte
    Private Sub Taste_Click(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In Application.OpenForms
            If frm IsNot Me Then
                Dim f As Control = Fokus(frm)
                If f IsNot Nothing Then WriteToWindowHwnd = f.Handle : Exit For
            End If
        Next
        Dim Ziel As Control = Control.FromHandle(WriteToWindowHwnd)
        If Ziel Is Nothing Then Exit Sub
        With CType(sender, Taste)
            Ziel.WindowTarget.OnMessage(Message.Create(Ziel.Handle, WM_KEYDOWN, New IntPtr(.Taste), New IntPtr(1)))
            Ziel.WindowTarget.OnMessage(Message.Create(Ziel.Handle, WM_CHAR, New IntPtr(AscW(.Zeichen)), New IntPtr(1)))
            Ziel.WindowTarget.OnMessage(Message.Create(Ziel.Handle, WM_KEYUP, New IntPtr(.Taste), New IntPtr(&HC0000001)))
        End With
    End Sub

    Private Sub frmKeyboard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = MDIMain.mnuOnScreenKeyboard.Text.Replace("&", "")
        'wo es zuletzt stand, sonst unten rechts auf dem Bildschirm
        If frmKeyboardWasClosed Then
            Me.Location = New Point(frmKeyboardLeft, frmKeyboardTop)
        Else
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - Width, Screen.PrimaryScreen.WorkingArea.Bottom - Height)
        End If
        IsfrmKeyboardLoaded = True
    End Sub

    Private Sub frmKeyboard_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmKeyboardLeft = Me.Left
        frmKeyboardTop = Me.Top
        frmKeyboardWasClosed = True
        IsfrmKeyboardLoaded = False
    End Sub

End Class
