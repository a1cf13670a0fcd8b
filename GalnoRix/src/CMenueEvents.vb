' Routes clicks on an Office command bar button to an action chosen by the button's caption:
' changing or resetting the context menus together with the RightClickAbfangen flag, selecting
' option channels 1 to 6, or flagging the form call and minimizing MDIMain.
Imports Microsoft.Office.Core

Public Class CMenueEvents

    ''' <summary>
    ''' Click events arrive only while a button is assigned here; assigning another button moves the
    ''' handler to it.
    ''' </summary>
    Public WithEvents mevtbtnMenue As CommandBarButton

#Region " Event handlers "
     
    '************************************************************************************
    '*                             Aktion beim Menüklick                                *
    '************************************************************************************
    Private Sub mevtbtnMenue_Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean) Handles mevtbtnMenue.Click
        ' Dispatch is by caption text, so buttons sharing a caption run the same case, and an
        ' unmatched caption does nothing.
        Select Case Ctrl.Caption
            Case cBarMenueName1
                KontextMenueAendern()                                                           'ContextMenüs ändern
                RightClickAbfangen = True
            Case cBarMenueName2
                KontextMenueAenderungRueckgaengig()                                             'ContextMenüs zurücksetzen
                RightClickAbfangen = False
            Case cBarMenueName3
                ' Menu names 3 to 8 map in order to channels 1 to 6.
                OptionKanalMenue(1)
            Case cBarMenueName4
                OptionKanalMenue(2)
            Case cBarMenueName5
                OptionKanalMenue(3)
            Case cBarMenueName6
                OptionKanalMenue(4)
            Case cBarMenueName7
                OptionKanalMenue(5)
            Case cBarMenueName8
                OptionKanalMenue(6)
            Case cBarKontextName7                                                               'Tool
                frmExcelShow = True                                                             'Indikator, daß Form aufgerufen wurde
                MDIMain.WindowState = FormWindowState.Minimized
        End Select
    End Sub

#End Region

    Protected Overrides Sub Finalize()
        Try
            ' Any exception while releasing the button is swallowed so the base finalizer still
            ' runs.
            mevtbtnMenue = Nothing
        Catch ex As Exception
        End Try
        MyBase.Finalize()
    End Sub

End Class
