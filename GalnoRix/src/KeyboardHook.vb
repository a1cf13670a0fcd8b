''' <summary>
''' Raises KeyDown and KeyUp with the key code of every key pressed or released while one of the
''' program's windows has the focus. A message filter of the thread that creates it (the UI thread)
''' takes the place of a global keyboard hook; the messages still reach their windows.
''' </summary>
Public Class KeyboardHook
    Implements IMessageFilter

    Public Event KeyDown(ByVal Key As Keys)
    Public Event KeyUp(ByVal Key As Keys)

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_KEYUP As Integer = &H101
    Private Const WM_SYSKEYDOWN As Integer = &H104
    Private Const WM_SYSKEYUP As Integer = &H105

    Public Sub New()
        Application.AddMessageFilter(Me)
    End Sub

    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Select Case m.Msg
            Case WM_KEYDOWN, WM_SYSKEYDOWN
                RaiseEvent KeyDown(CType(m.WParam.ToInt32 And &HFF, Keys))
            Case WM_KEYUP, WM_SYSKEYUP
                RaiseEvent KeyUp(CType(m.WParam.ToInt32 And &HFF, Keys))
        End Select
        Return False
    End Function

End Class
