' Builds and maintains the add-in's Excel menus. One part is a popup on the active menu bar, whose
' channel submenu shows which of six channels is active. The other is a popup command bar named
' MeinKontextmenue for right-click use. Each created button is stored in a CMenueEvents or
' CKmenueEvents wrapper held in a module-level variable, so the wrappers stay reachable as long as
' the module. Menue_Erstellen and KontextMenueAendern build the bars, Menue_Loeschen and
' KontextMenueAenderungRueckgaengig remove them, and OptionKanalMenue switches the active channel
' and rewrites the first context-menu item through KompAktualisieren, with Aktiverkanal as the
' shared channel state.
Option Explicit On

Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Math

Module Excelmenue

    'Variable für Menü Kontext
    Public cBar As CommandBar
    Public cBarVorhanden As Boolean
    'Variablen für Menü Kontext ENDE

    Public RightClickAbfangen As Boolean = True


    'Definition der Variablen
    'für Kontextmenü
    Public mykonmen0 As New CKmenueEvents
    ''' <summary>
    ''' Eight wrappers for the context-menu buttons, mykonmen0 above included; KontextMenueAendern
    ''' fills their mevtbtnKontext fields in order, and KompAktualisieren moves mykonmen0 onto a new
    ''' button whenever the channel changes.
    ''' </summary>
    Public myKonmen1 As New CKmenueEvents
    Public myKonmen2 As New CKmenueEvents
    Public myKonmen3 As New CKmenueEvents
    Public myKonmen4 As New CKmenueEvents
    Public myKonmen5 As New CKmenueEvents
    Public myKonmen6 As New CKmenueEvents
    Public myKonmen7 As New CKmenueEvents

    'Definition der Variablen
    'für Menü Kontext
    Public Befehl1 As New CMenueEvents
    Public Befehl2 As New CMenueEvents
    Public Befehl3 As New CMenueEvents

    ''' <summary>
    ''' Befehl13 to Befehl18 hold the channel submenu buttons; OptionKanalMenue maps channel 1 to
    ''' Befehl13 through channel 6 to Befehl18.
    ''' </summary>
    Public Befehl13 As New CMenueEvents
    Public Befehl14 As New CMenueEvents
    Public Befehl15 As New CMenueEvents
    Public Befehl16 As New CMenueEvents
    Public Befehl17 As New CMenueEvents
    Public Befehl18 As New CMenueEvents

    ''' <summary>
    ''' Builds the main menu popup. On Excel versions above 8 it gets three command buttons and a
    ''' submenu with six channel buttons; on older versions only the popup itself is added. The
    ''' pressed channel button is set last, from Aktiverkanal.
    ''' </summary>
    Public Sub Menue_Erstellen()
        Dim mymenueabarPopupPopup As CommandBarPopup
        Dim mysubmenueabarPopupPopup As CommandBarPopup


        'Definition der Variablen für Kontextmenü
        mykonmen0 = New CKmenueEvents
        myKonmen1 = New CKmenueEvents
        myKonmen2 = New CKmenueEvents
        myKonmen3 = New CKmenueEvents
        myKonmen4 = New CKmenueEvents
        myKonmen5 = New CKmenueEvents
        myKonmen6 = New CKmenueEvents
        myKonmen7 = New CKmenueEvents

        'Definition der Variablen
        'für Menü
        Befehl1 = New CMenueEvents
        Befehl2 = New CMenueEvents
        Befehl3 = New CMenueEvents

        Befehl13 = New CMenueEvents
        Befehl14 = New CMenueEvents
        Befehl15 = New CMenueEvents
        Befehl16 = New CMenueEvents
        Befehl17 = New CMenueEvents
        Befehl18 = New CMenueEvents


        Dim i As Integer

        Dim myvtcBar As CommandBar

        If Excelversion > 8 Then
            ' Any earlier copy is removed first so repeated calls don't leave two popups with the
            ' same caption on the menu bar.
            Menue_Loeschen()

            myvtcBar = myExcelApp.CommandBars.ActiveMenuBar


            ' The last argument makes the control temporary, so Excel drops it when the
            ' application closes instead of keeping it on the menu bar.
            mymenueabarPopupPopup = CType(myvtcBar.Controls.Add(MsoControlType.msoControlPopup, , , , True), CommandBarPopup)
            mymenueabarPopupPopup.Caption = cMenueName


            mysubmenueabarPopupPopup = CType(mymenueabarPopupPopup.Controls.Add(MsoControlType.msoControlPopup, 1), CommandBarPopup)


            With mysubmenueabarPopupPopup
                .Caption = cBarMenueName0
            End With


            Befehl1.mevtbtnMenue = CType(mymenueabarPopupPopup.Controls.Add(MsoControlType.msoControlButton, 1), CommandBarButton)
            With Befehl1.mevtbtnMenue
                .Caption = cBarMenueName1
                .FaceId = 2525
                .BeginGroup = True
            End With
            Befehl2.mevtbtnMenue = CType(mymenueabarPopupPopup.Controls.Add(MsoControlType.msoControlButton, 1), CommandBarButton)
            With Befehl2.mevtbtnMenue
                .Caption = cBarMenueName2
                .FaceId = 2528
            End With
            ' Same caption and icon as the last context-menu item, so this command appears in both
            ' menus.
            Befehl3.mevtbtnMenue = CType(mymenueabarPopupPopup.Controls.Add(MsoControlType.msoControlButton, 1), CommandBarButton)
            With Befehl3.mevtbtnMenue
                .Caption = cBarKontextName7
                .BeginGroup = True
                .FaceId = 2946
            End With


            ' Channel buttons use the default control type, a button. Channel 1's button starts
            ' pressed; the OptionKanalMenue call below moves the pressed state to the actual
            ' active channel.
            Befehl13.mevtbtnMenue = CType(mysubmenueabarPopupPopup.Controls.Add(), CommandBarButton)
            With Befehl13.mevtbtnMenue
                .Caption = cBarMenueName3
                .State = MsoButtonState.msoButtonDown
            End With


            Befehl14.mevtbtnMenue = CType(mysubmenueabarPopupPopup.Controls.Add(), CommandBarButton)
            With Befehl14.mevtbtnMenue
                .Caption = cBarMenueName4

            End With

            Befehl15.mevtbtnMenue = CType(mysubmenueabarPopupPopup.Controls.Add(), CommandBarButton)
            With Befehl15.mevtbtnMenue
                .Caption = cBarMenueName5
            End With
            Befehl16.mevtbtnMenue = CType(mysubmenueabarPopupPopup.Controls.Add(), CommandBarButton)
            With Befehl16.mevtbtnMenue
                .Caption = cBarMenueName6
            End With
            Befehl17.mevtbtnMenue = CType(mysubmenueabarPopupPopup.Controls.Add(), CommandBarButton)
            With Befehl17.mevtbtnMenue
                .Caption = cBarMenueName7
            End With
            Befehl18.mevtbtnMenue = CType(mysubmenueabarPopupPopup.Controls.Add(), CommandBarButton)
            With Befehl18.mevtbtnMenue
                .Caption = cBarMenueName8
            End With


            For i = 1 To 6
                Call KanalMenueEnDis(i)
            Next i
            ' With Aktiverkanal = 4, all six buttons are first released, then Befehl16 is pressed,
            ' so Befehl13 no longer shows as pressed.
            Call OptionKanalMenue(Aktiverkanal)

        Else

            ' Older Excel versions get only the top-level popup, with no items beneath it.
            Menue_Loeschen()

            myvtcBar = myExcelApp.CommandBars.ActiveMenuBar


            mymenueabarPopupPopup = CType(myvtcBar.Controls.Add(MsoControlType.msoControlPopup, , , , True), CommandBarPopup)
            mymenueabarPopupPopup.Caption = cMenueName

        End If

        myvtcBar = Nothing


        mymenueabarPopupPopup = Nothing
        mysubmenueabarPopupPopup = Nothing

    End Sub

    ''' <summary>
    ''' Removes the main menu popup. It walks every command bar, and when one is named cMenueName it
    ''' deletes the control of that name on the active menu bar and stops. Errors are ignored, so a
    ''' missing control raises nothing. The loop leaves the module-level cBar pointing at the last
    ''' bar it examined.
    ''' </summary>
    Public Sub Menue_Loeschen()

        On Error Resume Next

        Dim mymenues As CommandBars = myExcelApp.CommandBars
        Dim foundmenue As Boolean
        Dim commM As IEnumerator

        commM = mymenues.GetEnumerator()
        While commM.MoveNext()
            cBar = CType(commM.Current, CommandBar)
            foundmenue = cBar.Name = cMenueName

            If foundmenue Then
                mymenues.ActiveMenuBar.Controls.Item(cMenueName).Delete()
                Exit While
            End If
        End While

        mymenues = Nothing


    End Sub

    ''' <summary>
    ''' Creates the popup bar MeinKontextmenue once, on Excel versions above 8. If a bar of that
    ''' name already exists the routine returns at once, keeping the existing buttons and wrappers
    ''' and leaving cBar set to that bar. Errors in any step are ignored because of On Error Resume
    ''' Next.
    ''' </summary>
    Public Sub KontextMenueAendern()

        On Error Resume Next


        Dim mymenues As CommandBars

        ' Checks the running application's version directly, where Menue_Erstellen uses
        ' Excelversion.
        If myExcelApp.Application.Version > 8 Then

            mymenues = myExcelApp.CommandBars
            Dim foundmenue As Boolean
            Dim commM As IEnumerator

            commM = mymenues.GetEnumerator()
            While commM.MoveNext()
                cBar = CType(commM.Current, CommandBar)
                foundmenue = cBar.Name = "MeinKontextmenue"

                If foundmenue Then
                    'Menue ist vorhanden
                    Exit Sub

                End If
            End While

            'Menue muss angelegt werden.
            cBar = myExcelApp.CommandBars.Add("MeinKontextmenue", MsoBarPosition.msoBarPopup, False, True)

            ' The bar above is created as a temporary popup, not a menu bar. The first button
            ' carries Tag 1 and the channel number in its caption; KompAktualisieren later swaps
            ' this button for one showing the current number.
            mykonmen0.mevtbtnKontext = CType(cBar.Controls.Add, CommandBarButton)
            With mykonmen0.mevtbtnKontext
                .Tag = 1
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                ' Str puts a leading space before a positive number, so channel 2 gives
                ' cBarKontextName0 followed by " 2".
                .Caption = cBarKontextName0 & Str(Aktiverkanal)
                .FaceId = 350
            End With
            ' BeginGroup draws a separator above an item. Items 1, 2, 6 and 7 start groups, so
            ' items 3 to 5 share item 2's group.
            myKonmen1.mevtbtnKontext = CType(cBar.Controls.Add, CommandBarButton)
            With myKonmen1.mevtbtnKontext
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Caption = cBarKontextName1
                .FaceId = 1106
                .BeginGroup = True
            End With
            myKonmen2.mevtbtnKontext = CType(cBar.Controls.Add, CommandBarButton)
            With myKonmen2.mevtbtnKontext
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Caption = cBarKontextName2
                .FaceId = 127
                .BeginGroup = True

            End With
            myKonmen3.mevtbtnKontext = CType(cBar.Controls.Add, CommandBarButton)
            With myKonmen3.mevtbtnKontext
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Caption = cBarKontextName3
                .FaceId = 399
                .BeginGroup = False

            End With
            myKonmen4.mevtbtnKontext = CType(cBar.Controls.Add, CommandBarButton)
            With myKonmen4.mevtbtnKontext
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Caption = cBarKontextName4
                .FaceId = 1990
                .BeginGroup = False

            End With
            myKonmen5.mevtbtnKontext = CType(cBar.Controls.Add, CommandBarButton)
            With myKonmen5.mevtbtnKontext
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Caption = cBarKontextName5
                .FaceId = 125
                .BeginGroup = False
            End With

            myKonmen6.mevtbtnKontext = CType(cBar.Controls.Add, CommandBarButton)
            With myKonmen6.mevtbtnKontext
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Caption = cBarKontextName6
                .FaceId = 2055
                .BeginGroup = True

            End With

            myKonmen7.mevtbtnKontext = CType(cBar.Controls.Add, CommandBarButton)
            With myKonmen7.mevtbtnKontext
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Caption = cBarKontextName7
                .FaceId = 2946
                .BeginGroup = True
            End With

        End If

        cBar = Nothing

        mymenues = Nothing

    End Sub
    ''' <summary>
    ''' Deletes MeinKontextmenue if it exists. Item throws when the bar is missing; the empty Catch
    ''' turns that into a silent return, so the routine can be called whether or not the bar exists.
    ''' </summary>
    Public Sub KontextMenueAenderungRueckgaengig()
        Dim cbars As CommandBar
        Dim mymenues As CommandBars
        Try

            mymenues = myExcelApp.CommandBars
            cbars = myExcelApp.CommandBars.Item("MeinKontextmenue")
            Dim foundmenue As Boolean
            Dim commM As IEnumerator

            commM = mymenues.GetEnumerator()
            While commM.MoveNext()
                cBar = CType(commM.Current, CommandBar)
                foundmenue = cBar.Name = "MeinKontextmenue"

                ' The bar deleted is the one fetched by Item before the loop; the enumeration only
                ' confirms a bar of that name exists, and it leaves cBar set to the bar it stopped
                ' on.
                If foundmenue Then
                    'Menue ist vorhanden
                    cbars.Delete()
                    Exit While

                End If
            End While
            cbars = Nothing
            mymenues = Nothing

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Rewrites the first context-menu entry so its caption shows Aktiverkanal. Without an Excel
    ''' window handle it does nothing. There is no Catch, so a missing bar throws to the caller;
    ''' OptionKanalMenue catches it.
    ''' </summary>
    Public Sub KompAktualisieren()
        If hWndXl = 0 Then Exit Sub

        Dim sBarname As String
        Try
            cBar = myExcelApp.CommandBars.Item("MeinKontextmenue")

            sBarname = cBar.Controls.Item(1).Caption

            ' The old entry is deleted only if its caption starts with cBarKontextName0; any other
            ' first entry stays, and the new button is placed before it.
            If Mid(sBarname, 1, Len(cBarKontextName0)) = cBarKontextName0 Then
                cBar.Controls.Item(1).Delete()
            End If
            ' The fourth argument places the button first. Reassigning mykonmen0.mevtbtnKontext
            ' moves that wrapper onto the new button, since the one it held may just have been
            ' deleted.
            mykonmen0.mevtbtnKontext = CType(cBar.Controls.Add(, , , 1), CommandBarButton)
            With mykonmen0.mevtbtnKontext
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Caption = cBarKontextName0 & Str(Aktiverkanal)
                .FaceId = 350
            End With
            cBar = Nothing
        Finally


        End Try

    End Sub


    ''' <summary>
    ''' Makes Kanal the active channel. It releases all six submenu buttons, presses the one for
    ''' Kanal, stores Kanal in Aktiverkanal and refreshes the context-menu caption. Button states
    ''' are touched only while hWndXl is non-zero, but Aktiverkanal is set either way.
    ''' </summary>
    Public Sub OptionKanalMenue(ByVal Kanal As Integer)
        Try



            Dim ix As Integer
            If hWndXl <> 0 Then
                Befehl13.mevtbtnMenue.State = MsoButtonState.msoButtonUp
                Befehl14.mevtbtnMenue.State = MsoButtonState.msoButtonUp
                Befehl15.mevtbtnMenue.State = MsoButtonState.msoButtonUp
                Befehl16.mevtbtnMenue.State = MsoButtonState.msoButtonUp
                Befehl17.mevtbtnMenue.State = MsoButtonState.msoButtonUp
                Befehl18.mevtbtnMenue.State = MsoButtonState.msoButtonUp
            End If

            For ix = 1 To 6

            Next ix
            ' A Kanal outside 1 to 6 matches no case. For example, Kanal = 0 leaves all buttons
            ' released and Aktiverkanal at its previous value, yet the caption refresh below still
            ' runs.
            Select Case Kanal
                Case 1
                    If hWndXl <> 0 Then
                        Befehl13.mevtbtnMenue.State = MsoButtonState.msoButtonDown
                    End If
                    Aktiverkanal = 1
                Case 2
                    If hWndXl <> 0 Then
                        Befehl14.mevtbtnMenue.State = MsoButtonState.msoButtonDown
                    End If
                    Aktiverkanal = 2
                Case 3
                    If hWndXl <> 0 Then
                        Befehl15.mevtbtnMenue.State = MsoButtonState.msoButtonDown
                    End If
                    Aktiverkanal = 3
                Case 4
                    If hWndXl <> 0 Then
                        Befehl16.mevtbtnMenue.State = MsoButtonState.msoButtonDown
                    End If
                    Aktiverkanal = 4
                Case 5
                    If hWndXl <> 0 Then
                        Befehl17.mevtbtnMenue.State = MsoButtonState.msoButtonDown
                    End If
                    Aktiverkanal = 5
                Case 6
                    If hWndXl <> 0 Then
                        Befehl18.mevtbtnMenue.State = MsoButtonState.msoButtonDown
                    End If
                    Aktiverkanal = 6


            End Select

            KompAktualisieren()
            ' optKanalUpdate is set only when everything above ran without an exception.
            ' lblZeileUpdateRequest, below, is outside the Try and is set on every call.
            optKanalUpdate = True
        Catch ex As Exception

        End Try
        lblZeileUpdateRequest = True
    End Sub

    Public Sub KanalMenueEnDis(ByVal Kanal As Integer)
        On Error Resume Next

        Select Case Kanal
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

            Case 6

        End Select


    End Sub

End Module
