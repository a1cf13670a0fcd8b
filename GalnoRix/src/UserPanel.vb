Imports System
Imports System.Windows.Forms
Imports System.ComponentModel


Public Class UserPanel
    Public Sub New()
        MyBase.New()
        'This call is required by the Win Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' At run time message 132 is answered with -1. In the designer the base handling is kept.
        If m.Msg = 132 Then
            If Not Me.DesignMode Then
                m.Result = CType(-1, IntPtr)
            Else
                MyBase.WndProc(m)
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub
End Class
