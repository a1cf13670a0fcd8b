' Connects the measurement program to an Excel instance and writes each channel's readings into a
' worksheet the user picks. IstExcelInstalliert sets Excelversion first, because OpenExcel and
' CloseExcel only create and dispose the event helper when that value is 10 or higher. OpenExcel
' starts Excel, stores its window handle in hWndXl and adds the menus and context-menu hooks,
' which CloseExcel later removes before it ends the process. While Excel runs, the event handlers
' at the end of the module call WorkbookListUpdate and WorksheetListUpdate. These keep the
' per-channel workbook and worksheet names (channels 1 to 6) in step with Excel, following renames
' and clearing names that have gone. InTabelleEintragen then writes one reading per call into the
' row that MessungsIndex points to.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop

Module ExcelSystem

#Region "Declares"

    Public objActiveWkb As Excel.Workbook
    Public objXLWkb As Excel.Workbook
    Public objXLWks As Excel.Worksheet
    Public objXLChart As Excel.Chart
    Public obExcelApp As Excel.Application
    Public obWorkBooks As Excel.Workbook
    Public obWorkSheet As Excel.Worksheet
    Public mobjXLShape As Excel.Shape
    ''' <summary>
    ''' Set by IstExcelInstalliert: 0 when Excel could not be created, 255 when the first digit of
    ''' the version is not recognised, otherwise the major version number.
    ''' </summary>
    Public Excelversion As Byte
    ''' <summary>
    ''' True only between a successful start in OpenExcel and CloseExcel or the last-workbook close
    ''' in myExcelApp_WorkbookDeactivate; CloseExcel does nothing while it is False.
    ''' </summary>
    Public blnExcelRunning As Boolean
    Public blnCancelMessage As Boolean
    ''' <summary>
    ''' OpenExcel sets this True first and False only when it starts a new instance, so True
    ''' afterwards means an instance already existed and only needs to be brought to the front.
    ''' </summary>
    Public blnRan As Boolean
    Public mobjXLApp As Excel.Application
    Public mcolXLWkbs As col_Workbooks

    'Object to handle Excel events.
    Public myobject As CAppEvents

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The handlers at the end of the module are bound through WithEvents, so they fire only while
    ''' this holds the instance created in OpenExcel; CloseExcel sets it to Nothing, which detaches
    ''' them.
    ''' </summary>
    Public WithEvents myExcelApp As Excel.Application

    ''' <summary>
    ''' Created in OpenExcel and disposed in CloseExcel, both times only when Excelversion is 10 or
    ''' more, so the two checks must stay the same.
    ''' </summary>
    Public m_oAppEvents As ExcelAppEvents10.ExcelAppEventHelper

#End Region

#Region "basExcelTypesVariables"

    Public frmExcelShow As Boolean
    Public optKanalUpdate As Boolean
    Public Aktiverkanal As Int32 = EinsKanal
    Public FormUpdateBusy As Boolean
    ''' <summary>
    ''' hWndXl is zero when this module has no Excel instance of its own; OpenExcel stores Excel's
    ''' main window handle here, CloseExcel uses it to find and end the process and then resets it,
    ''' and WorkbookListUpdate exits early while it is zero.
    ''' </summary>
    Public hWndMe, hWndXl As IntPtr

    ''' <summary>
    ''' Each array is declared with upper bound 6, so it has slots 0 to 6; the code here indexes
    ''' them by channel number 1 to 6. The target row of a reading is Anfangszeile plus
    ''' MessungsIndex, and the column arrays give the column for channel, value, time and date.
    ''' </summary>
    Public Anfangszeile(6) As Int32
    Public AnfangszeileOld(6) As Int32
    Public Anfangsspalte(6) As Int32
    Public AnfangsspalteOld(6) As Int32
    Public AnfangsValueOld(6) As String
    Public Messwertspalte(6) As Int32
    Public MesswertspalteOld(6) As Int32
    Public Messzeitspalte(6) As Int32
    Public MesszeitspalteOld(6) As Int32
    Public Messdatumspalte(6) As Int32
    Public MessdatumspalteOld(6) As Int32
    Public Messkanalspalte(6) As Int32
    Public MesskanalspalteOld(6) As Int32
    Public wbkNameOld(6) As String
    Public sheNameOld(6) As String
    Public MessungsIndex(6) As Int32
    Public K1WorkbookIndex(6) As Int32
    Public K1WorksheetIndex(6) As Int32
    Public K1CellIndex(6) As Int32

    Public Function IstExcelInstalliert() As Byte
        'Returns 1 if MS Excel is installed
        'Returns excel version indirectly to ExcelVersion.

        On Error Resume Next

        '''''''''''''''''''''check version of MS excel in used

        Dim xlObj As Object

        ' Late-bound creation of a throwaway instance; with On Error Resume Next a missing Excel
        ' only sets Err, which the next test reads.
        xlObj = CreateObject("Excel.Application")

        If Err.Number <> 0 Then
            IstExcelInstalliert = 0
            Excelversion = 0
            frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion2

        Else
            IstExcelInstalliert = 1

            ' Abhaengig vom gefundenen Ergebnis werden Programmfunktionen freigeschaltet
            ' oder gesperrt
            Select Case Left(xlObj.Version, 1)

                Case "5"
                    Excelversion = 5
                    frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion3

                Case "7"
                    Excelversion = 7
                    frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion4

                Case "8"
                    Excelversion = 8
                    frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion5

                Case "9"
                    Excelversion = 9
                    frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion6

                Case "1"
                    If Left(xlObj.Version, 2) = 10 Then
                        Excelversion = 10
                        frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion7
                    End If
                    If Left(xlObj.Version, 2) = 11 Then
                        Excelversion = 11
                        frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion8
                    End If
                    If Left(xlObj.Version, 2) = 12 Then
                        Excelversion = 12
                        frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion9
                    End If
                    If Left(xlObj.Version, 2) = 14 Then
                        Excelversion = 14
                        frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion10
                    End If
                    If Left(xlObj.Version, 2) = 15 Then
                        Excelversion = 15
                        frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion11
                    End If
                    If Left(xlObj.Version, 2) = 16 Then
                        Excelversion = 16
                        frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion12
                    End If

                Case Else
                    Excelversion = 255
                    frmExcel.lblExcelVersion.Text = strExcelVersion1 & vbTab & strExcelVersion20

            End Select

        End If

        ' The temporary instance is closed again whether or not it was recognised; if creation
        ' failed, this call only raises an error, which On Error Resume Next ignores.
        xlObj.Quit()
        xlObj = Nothing

    End Function
#End Region

#Region "basExcel"

#Region "Function IsStringInList (and return Index)"

    ''' <summary>
    ''' Returns the index of the last item equal to Suchstring, or -1 if none matches or the list is
    ''' empty. With duplicates the loop does not stop early, so a list of "A","B","A" searched for
    ''' "A" returns 2.
    ''' </summary>
    Public Function IsStringInList(ByVal List As GenericList(Of String), ByVal Suchstring As String) As Int16
        'Loops through the List, looking for Suchstring. If found, return
        'Index.

        Dim Index As Int16 = -1, Cnt As Int16

        Index = -1

        With List
            Cnt = CType(.Count, Int16)

            ' Nothing converts to 0 for a numeric type, so this test catches an empty list.
            If Cnt = Nothing Then
                IsStringInList = Index
                Exit Function
            End If

            ' The upper bound Cnt - 1 is evaluated once before Cnt is reused as the loop variable,
            ' so every position 0 to Count-1 is visited.
            For Cnt = 0 To Cnt - 1
                If .Item(Cnt) = Suchstring Then
                    Index = Cnt
                End If
            Next Cnt
        End With

        IsStringInList = Index
    End Function
#End Region

#Region "WorkbookListUpdate"

    ''' <summary>
    ''' Rebuilds ListWorkbook from the open workbooks and treats a single changed position as a
    ''' rename. It then clears any channel whose workbook is no longer open, together with that
    ''' channel's worksheet list and selection. Exceptions are swallowed, but lblWbUpdateRequest is
    ''' always raised so the form refreshes.
    ''' </summary>
    Sub WorkbookListUpdate()
        'Sub populates Workbook lists becoming available.
        Dim WkbLoop As Excel.Workbook
        Dim ArrayIndex, MatchFound, k As Int16
        '''''''''''''''''''''''''''''''''''''''

        Dim oldWbList As New GenericList(Of String)()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If hWndXl = 0 Then
            Exit Sub
        End If

        Try
            ' Clearing this flag stops InTabelleEintragen from calling this routine again until
            ' something sets the flag once more.
            WbNameMayBeChanged = False

            MatchFound = 0
            ArrayIndex = -1

            ' A copy of the previous names is needed because the list is cleared and refilled
            ' below, and the old names are what the channels still point to.
            For k = 0 To CShort(ListWorkbook.Count - 1)
                oldWbList.Add(ListWorkbook(k))
            Next
            ListWorkbook.Clear()
            For Each WkbLoop In myExcelApp.Workbooks
                ListWorkbook.Add(WkbLoop.Name)
            Next
            ' Renames are only detected when the count is unchanged; an added or closed workbook
            ' skips this block and relies on the removal check below.
            If oldWbList.Count = ListWorkbook.Count Then
                ArrayIndex = CShort(ListWorkbook.Count)
                ' MatchFound counts positions whose names differ, and ArrayIndex keeps the last
                ' such position. For example, old names A,B and new names A,C give MatchFound 1
                ' and ArrayIndex 1. With no difference ArrayIndex stays equal to the count but is
                ' never used, because MatchFound is 0.
                Select Case ArrayIndex
                    Case 1
                        If ListWorkbook(0) <> oldWbList(0) Then
                            MatchFound = MatchFound + 1
                            ArrayIndex = 0
                        End If
                    Case Is > 1
                        For k = 0 To CShort(ArrayIndex - 1)
                            If ListWorkbook(k) <> oldWbList(k) Then
                                MatchFound = MatchFound + 1
                                ArrayIndex = k
                            End If
                        Next
                End Select
            End If

            ' Exactly one difference is taken as a rename, and every channel bound to the old name
            ' follows it. Two or more differences are not matched, so those channels are cleared
            ' by the check below.
            If MatchFound = 1 Then
                For k = 1 To 6
                    If ArbeitsWorkbook(k) = oldWbList(ArrayIndex) Then
                        ArbeitsWorkbook(k) = ListWorkbook(ArrayIndex)
                        ArbeitsWorkbookOld(k) = ArbeitsWorkbook(k)
                    End If
                Next
            End If

            ' Prueft, ob alle Worksheets/Workbooks auch noch vorhanden sind.
            ' Falls eine nicht mehr vorhanden ist wird diese aus der Liste geloescht,
            ' damit kein Fehler beim Laden der Mess- und Steuerdateien entsteht.
            For k = 1 To 6
                If IsStringInList(ListWorkbook, ArbeitsWorkbook(k)) < 0 Then
                    ArbeitsWorkbook(k) = String.Empty
                    ListWorksheet(k).Clear()
                    ArbeitsWorksheet(k) = String.Empty
                    ArbeitsWorksheetOld(k) = ArbeitsWorksheet(k)
                End If
            Next

            oldWbList.Clear()
            oldWbList = Nothing
        Catch ex As Exception
            ' nothing to-do
        Finally
            lblWbUpdateRequest = True
        End Try

    End Sub

#End Region

#Region "WorksheetListUpdate"

    ''' <summary>
    ''' Refreshes the worksheet name list of each channel bound to WbName, using the same
    ''' single-difference rename rule as WorkbookListUpdate, and clears a channel's worksheet once
    ''' it no longer exists. If WbName is no longer open, the Item lookup throws and the Catch
    ''' clears every channel that used it. lblShtUpdateRequest is raised in every case.
    ''' </summary>
    Sub WorksheetListUpdate(ByVal WbName As String)
        'Sub populates Worksheet lists for specified workbook that are
        'are becoming available.
        Dim WkbLoop As Excel.Workbook
        Dim ShtLoop As Excel.Worksheet
        Dim Wb As Byte
        Dim Cnt As Int16
        Dim mCnt, ArrayIndex, MatchFound As Int16

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim oldWbList(6) As GenericList(Of String)
        Dim mysubstr As String = ""
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Try
            WkbLoop = myExcelApp.Workbooks.Item(WbName)

            'Update ListWorksheet if worksheets are added or removed from open workbook
            For Wb = 1 To 6
                ' Every channel's current list is copied first (slot 0 is not used), because the
                ' lists of matching channels are cleared before they are compared.
                oldWbList(Wb) = New GenericList(Of String)

                mCnt = CType(ListWorksheet(Wb).Count, Int16) - 1
                For Cnt = 0 To mCnt
                    oldWbList(Wb).Add(ListWorksheet(Wb)(Cnt))
                Next
            Next

            For Wb = 1 To 6
                'Clear ListWorksheet array
                ArrayIndex = -1
                ' MatchFound and ArrayIndex are reset for each channel, so one channel's
                ' differences never decide another channel's rename.
                MatchFound = 0

                'Check if update needed for open worskheets
                If ArbeitsWorkbook(Wb) = WbName Then

                    'Update ListWorksheet if worksheets are added or removed from open workbook
                    ListWorksheet(Wb).Clear()
                    For Each ShtLoop In WkbLoop.Worksheets
                        'list all Worksheets in Workbook from which macro is started
                        ListWorksheet(Wb).Add(ShtLoop.Name)
                    Next

                    If ListWorksheet(Wb).Count = oldWbList(Wb).Count Then
                        For Cnt = 0 To ListWorksheet(Wb).Count - 1
                            If ListWorksheet(Wb)(Cnt) <> oldWbList(Wb)(Cnt) Then
                                MatchFound = MatchFound + 1
                                ArrayIndex = Cnt
                            End If
                        Next
                    End If

                    ' Only a channel whose selected worksheet was the renamed one takes the new
                    ' name; other channels on the same workbook keep their choice.
                    If MatchFound = 1 Then
                        'Worksheets to ListWorksheet if worksheet is renamed in Excel workbook 
                        If ArbeitsWorksheet(Wb) = oldWbList(Wb)(ArrayIndex) Then
                            ArbeitsWorksheet(Wb) = ListWorksheet(Wb)(ArrayIndex)
                            ArbeitsWorksheetOld(Wb) = ArbeitsWorksheet(Wb)
                        End If
                    End If

                    'Check if worksheet actually still exist in ArbeitsWorksheets array
                    'if true do nothing
                    If IsStringInList(ListWorksheet(Wb), ArbeitsWorksheet(Wb)) < 0 Then
                        ArbeitsWorksheet(Wb) = String.Empty
                        ArbeitsWorksheetOld(Wb) = ArbeitsWorksheet(Wb)
                    End If

                End If
            Next

        Catch ex As Exception
            For Wb = 1 To 6
                'Check if update needed for open worskheets
                If ArbeitsWorkbook(Wb) = WbName Then
                    'Remove arbeits workbook from list
                    ArbeitsWorkbook(Wb) = String.Empty

                    'Clear ListWorksheet
                    ListWorksheet(Wb).Clear()

                    'Remove arbeits worksheet
                    ArbeitsWorksheet(Wb) = String.Empty
                    ArbeitsWorksheetOld(Wb) = ArbeitsWorksheet(Wb)
                End If
            Next
        Finally
            lblShtUpdateRequest = True
        End Try
    End Sub
#End Region

#Region "Public Function SETTOPMOST"
    ''' <summary>
    ''' Calls SetWindowPos with a z-order handle of -1 (topmost) or -2 (not topmost). SWP_NOMOVE and
    ''' SWP_NOSIZE keep the form's position and size, and SWP_NOACTIVATE is added when Activate is
    ''' False. A nonzero API result becomes True.
    ''' </summary>
    Public Function SetTopMost(ByVal AnyForm As System.Windows.Forms.Form, _
               Optional ByVal State As Boolean = True, _
               Optional ByVal Activate As Boolean = True) As Boolean

        Const HWND_TOPMOST As Integer = -1
        Const HWND_NOTOPMOST As Integer = -2
        Const SWP_NOSIZE As Integer = &H1
        Const SWP_NOMOVE As Integer = &H2
        Const SWP_NOACTIVATE As Integer = &H10
        Dim Flags As Long
        Dim Z As Long

        Flags = SWP_NOMOVE Or SWP_NOSIZE    ' window has to stay where it is, and keep its size
        If Activate = False Then
            Flags = Flags Or SWP_NOACTIVATE
        End If
        Select Case State
            ' HWND_TOPMOST places the window above all non-topmost
            ' windows (that is, behind all topmost windows). This flag has no effect
            ' if the window is already a non-topmost window.
            Case True
                Z = HWND_TOPMOST

                ' HWND_NOTOPMOST places the window above all non-topmost windows
            Case False
                Z = HWND_NOTOPMOST

        End Select

        SetTopMost = CBool(API.SetWindowPos(CInt(AnyForm.Handle), _
                     Z, 0, 0, 0, 0, CInt(Flags)))

        ' handle must be translated into a valid 32-bit Integer

    End Function
#End Region

#Region "Public Sub CloseExcel "

    ''' <summary>
    ''' Shuts down the Excel instance this module started and resets the module so that OpenExcel
    ''' can start a fresh one. On Error Resume Next lets every later step run even if an earlier one
    ''' fails, so the process is still ended when Quit or Dispose throws.
    ''' </summary>
    Public Sub CloseExcel()

        Dim lngReturn As Integer
        Dim KanalExcelIndex As Integer
        Dim Proze, processhandle As Int32

        If blnExcelRunning = False Then Exit Sub

        On Error Resume Next

        ' Undoes the context-menu change made by KontextMenueAendern in OpenExcel, while Excel is
        ' still reachable.
        KontextMenueAenderungRueckgaengig()

        If Excelversion >= 10 Then
            m_oAppEvents.Dispose()
        End If

        myExcelApp.Quit()
        myExcelApp = Nothing
        myobject = Nothing

        ' Dropping these menu command and context-menu references releases the COM objects they
        ' hold before the process is ended.
        Befehl1 = Nothing
        Befehl2 = Nothing
        Befehl3 = Nothing

        Befehl13 = Nothing
        Befehl14 = Nothing
        Befehl15 = Nothing
        Befehl16 = Nothing
        Befehl17 = Nothing
        Befehl18 = Nothing

        mykonmen0 = Nothing
        myKonmen1 = Nothing
        myKonmen2 = Nothing
        myKonmen3 = Nothing
        myKonmen4 = Nothing
        myKonmen5 = Nothing
        myKonmen6 = Nothing
        myKonmen7 = Nothing

        ' GetWindowThreadProcessId returns the thread id and writes the process id of the window's
        ' owner into processhandle, so the process id is taken from that output argument.
        Proze = CType(hWndXl, Int32)
        Proze = API.GetWindowThreadProcessId(Proze, processhandle)
        Proze = processhandle

        'obtain a handle to the process (PROCESS_TERMINATE)
        Proze = API.OpenProcess(1, 0, Proze)

        'terminate the process
        lngReturn = API.TerminateProcess(Proze, 1)

        ' Close the handle now that the process has been terminated.

        lngReturn = API.CloseHandle(Proze)
        ' Resetting the handle makes the next OpenExcel create a new instance and makes
        ' WorkbookListUpdate exit until then.
        hWndXl = 0

        For KanalExcelIndex = 1 To 6
        Next
        ' Clears any error left by the steps above so callers that test Err do not see it.
        Err.Number = 0

    End Sub
#End Region

#Region "Public Sub KanalEnable "

    Public Sub KanalEnable(ByVal Kindex As Integer)

    End Sub
#End Region

#Region "Public Sub OpenExcel"

    ''' <summary>
    ''' Starts Excel if this module has none, otherwise brings the existing window to the front in
    ''' its current state. In both cases every channel's row counter is reset. With On Error Resume
    ''' Next a failing step is skipped without a message.
    ''' </summary>
    Public Sub OpenExcel()
        'Starts Excel workbook open at the specified ArbeitsWorksheet and
        'populates the specified workbook that require updates.

        On Error Resume Next

        Dim KanalIndex As Byte

        blnRan = True

        If hWndXl = 0 Then
            'workbook is not open or open outside of Macro environment.
            myExcelApp = New Excel.ApplicationClass()
            With myExcelApp
                hWndXl = CType(.Hwnd, IntPtr)
                .Visible = True
                ' UserControl keeps the instance open under the user's control instead of closing
                ' it when automation references are released; EnableEvents lets the handlers below
                ' receive events.
                .UserControl = True
                .EnableEvents = True
            End With

            blnRan = False

            ' The menus and the replaced context menu are set up here once per instance, and
            ' CloseExcel undoes the context menu.
            Menue_Erstellen()

            'Einstellen der Hooks: Ersetzen des Kontextmenues
            KontextMenueAendern()

            blnCancelMessage = False

            ' One blank workbook is added so Excel opens with a workbook, and AnzahlWorkbooks
            ' starts from the real count; the reference is dropped at once because nothing else
            ' uses it.
            objXLWkb = myExcelApp.Workbooks.Add(Type.Missing)
            AnzahlWorkbooks = CType(myExcelApp.Workbooks.Count, Int16)
            objXLWkb = Nothing

            If Excelversion >= 10 Then
                'Instantiate event handler class
                m_oAppEvents = New ExcelAppEvents10.ExcelAppEventHelper()
                m_oAppEvents.SetupConnection(myExcelApp)
            End If

            ' Set last, so CloseExcel only tears down an instance that has gone through this
            ' setup.
            blnExcelRunning = True

        End If

        ' Reached only for an instance that already existed; 3 re-maximises a window that was
        ' maximised, and 9 restores any other.
        If blnRan = True Then

            API.SetForegroundWindow(hWndXl)
            If myExcelApp.WindowState = Excel.XlWindowState.xlMaximized Then
                API.ShowWindow(CType(hWndXl, Integer), 3) 'SW_SHOWMAXIMIZED
            Else
                API.ShowWindow(CType(hWndXl, Integer), 9) 'SW_RESTORE
            End If

        End If

        Err.Number = 0 ' Error object used in open code to detect workbook 

        ' Resetting MessungsIndex makes each channel's next reading start again in the row below
        ' its headers, overwriting earlier rows.
        For KanalIndex = 1 To 6
            MessungsIndex(KanalIndex) = NullIndex 'Messergebnisse in Excel ueberschreiben
        Next

    End Sub
#End Region

#Region "Public Sub InTabelleEintragen"

    ''' <summary>
    ''' Writes one reading of channel Kanal into the row Anfangszeile + MessungsIndex of the
    ''' channel's worksheet, filling only the columns whose flag is set, and then moves the counter
    ''' on by one.
    ''' </summary>
    Public Sub InTabelleEintragen(ByVal Kanal As Byte)

        ' Meldung wenn der Wert ausserhalb des Messbereiches ist
        ' Wenn dieser hier aber noch bearbeitet wird, dann laesst sich der Wert nicht mehr darstellen in
        ' dem Display. Also wird der Wert erst mal gesichert.

        Dim wAktuell As Excel.Workbook
        Dim sAktuell As Excel.Worksheet
        Dim dtmZeit As Date
        Dim oldKanalValue As String
        Dim mystr As String

        ' The time is taken once, so the time and date cells of a reading come from the same
        ' moment.
        dtmZeit = Now

        If WbNameMayBeChanged = True Then Call WorkbookListUpdate()

        oldKanalValue = NPGlobalKanal(Kanal) 'Wert sichern um Messbereich pruefen zu koennen.

        If blnExcelAktiviert(Kanal) = False Then
            Exit Sub
        End If

        ' The message only appears when both names are empty; if only one is set, the lookups
        ' below decide what happens.
        If ArbeitsWorkbook(Kanal) = "" And ArbeitsWorksheet(Kanal) = "" Then

            Call MsgBox(strfrmExcel(72) & Kanal.ToString & strfrmExcel(73), vbInformation + MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub

        End If

        Try
            wAktuell = myExcelApp.Workbooks.Item(ArbeitsWorkbook(Kanal))
            sAktuell = CType(wAktuell.Worksheets.Item(ArbeitsWorksheet(Kanal)), Excel.Worksheet)
            'Falls Workbook/Worksheet aus irgendeinem Grund verloren geht, wird dies geprueft und ueberprueft.
        Catch ex As Exception

            Call WorkbookListUpdate()
            Call WorksheetListUpdate(myExcelApp.ActiveWorkbook.Name)
            wAktuell = myExcelApp.Workbooks.Item(ArbeitsWorkbook(Kanal))
            sAktuell = CType(wAktuell.Worksheets.Item(ArbeitsWorksheet(Kanal)), Excel.Worksheet)

        End Try

        If blnMessindex(Kanal) = True Then
            ' The target row is Anfangszeile plus MessungsIndex, the number of this reading
            ' (NullIndex, 1, for the first). For example, start row 2 with MessungsIndex 3 puts the
            ' third reading in row 5. Channel, value, time and date of one reading all use that row.
            With sAktuell.Cells(Anfangszeile(Kanal) + MessungsIndex(Kanal), Messkanalspalte(Kanal))
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .Value = " " & strMDIMain(147) & Kanal.ToString & " (" & MessungsIndex(Kanal).ToString & ") "
            End With
            sAktuell.Columns(Messkanalspalte(Kanal), Type.Missing).EntireColumn.AutoFit()
        End If

        If blnMesswert(Kanal) = True Then
            With sAktuell.Cells(Anfangszeile(Kanal) + MessungsIndex(Kanal), Messwertspalte(Kanal))
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .Value = " " & NPGlobalKanal(Kanal) & " "
            End With
            sAktuell.Columns(Messwertspalte(Kanal), Type.Missing).EntireColumn.AutoFit()

            With sAktuell.Cells(Anfangszeile(Kanal) + MessungsIndex(Kanal), Messwertspalte(Kanal))
                ' The fill is reset before the limit checks, so a reading within limits does not
                ' keep a colour left in that cell earlier.
                .Interior.ColorIndex = 0  'Initialisierung
            End With


            ' The value string is reduced to its numeric form and converted before it is compared
            ' with the channel's upper limit.
            mystr = STRINGFUNCTIONS.NumericString(NPGlobalKanal(Kanal))
            If (STRINGFUNCTIONS.ValIP(mystr) > MaxWert(Kanal)) Then

                NPGlobalKanal(Kanal) = oldKanalValue

                If frmExcel.chkMaxWert.Checked = True Then

                    lblMaxColorUpdateRequest = True  'Eintrag nur diese eine Zelle, sonst werden alle zu gelb
                    With sAktuell.Cells(Anfangszeile(Kanal) + MessungsIndex(Kanal), Messwertspalte(Kanal))
                        ' The fill colour index depends on the channel, so out-of-range cells of
                        ' different channels differ; channel 3 above its maximum gets index 5, and
                        ' below its minimum (Kanal + 32) index 35.
                        .Interior.ColorIndex = Kanal + 2
                    End With
                End If

                If blnMaxWertVoice(Kanal) = True Then

                    ' The message text is built first and then spoken on its own thread by
                    ' CreateTalkThread.
                    Call MDIMain.CreateTalkString(Kanal, "is above the upper limit.")
                    Call MDIMain.CreateTalkThread(Kanal)

                End If

            End If

            mystr = STRINGFUNCTIONS.NumericString(NPGlobalKanal(Kanal))
            If (STRINGFUNCTIONS.ValIP(mystr) < MinWert(Kanal)) Then

                NPGlobalKanal(Kanal) = oldKanalValue 'VorhandeneWerte sichern

                If frmExcel.chkMinWert.Checked = True Then

                    lblMinColorUpdateRequest = True  'Eintrag nur diese eine Zelle, sonst werden alle zu gelb
                    With sAktuell.Cells(Anfangszeile(Kanal) + MessungsIndex(Kanal), Messwertspalte(Kanal))
                        .Interior.ColorIndex = Kanal + 32
                    End With

                End If

                If blnMinWertVoice(Kanal) = True Then

                    Call MDIMain.CreateTalkString(Kanal, "is below the lower limit.")
                    Call MDIMain.CreateTalkThread(Kanal)

                End If

            End If



            ' The displayed value ends as the copy saved on entry, whatever the limit checks did.
            NPGlobalKanal(Kanal) = oldKanalValue
        End If

        If blnMesszeit(Kanal) = True Then
            'Messzeit
            With sAktuell.Cells(Anfangszeile(Kanal) + MessungsIndex(Kanal), Messzeitspalte(Kanal))
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .Value = " " & dtmZeit.ToLongTimeString & " "
            End With
            sAktuell.Columns(Messzeitspalte(Kanal), Type.Missing).EntireColumn.AutoFit()
        End If

        If blnMessdatum(Kanal) = True Then
            'Messdatum
            With sAktuell.Cells(Anfangszeile(Kanal) + MessungsIndex(Kanal), Messdatumspalte(Kanal))
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .Value = " " & dtmZeit.ToShortDateString & " "
            End With
            sAktuell.Columns(Messdatumspalte(Kanal), Type.Missing).EntireColumn.AutoFit()
        End If


        ' Moving the counter after the write puts the next reading one row lower; after the first
        ' reading (index 1) the next goes to start row + 2.
        MessungsIndex(Kanal) += 1

        If IsfrmExcelLoaded = True Then
            frmExcel.lblMessung.Text = CStr(MessungsIndex(Kanal))
        End If


    End Sub
#End Region

#Region "Public Sub Farbpalette"
    ''' <summary>
    ''' Opens Excel's built-in colour palette dialog on the running instance, so myExcelApp must be
    ''' set by OpenExcel first.
    ''' </summary>
    Public Sub Farbpalette()
        myExcelApp.Dialogs(Excel.XlBuiltInDialog.xlDialogColorPalette).Show()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Only appends the new name; the next WorkbookListUpdate rebuilds the list from Excel anyway.
    ''' </summary>
    Private Sub myExcelApp_NewWorkbook(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles myExcelApp.NewWorkbook
        ListWorkbook.Add(Wb.Name)
        AnzahlWorkbooks += 1S
    End Sub

    Private Sub myExcelApp_SheetActivate(ByVal Sh As Object) Handles myExcelApp.SheetActivate
        ' Refreshes only the channels bound to the workbook that is active when the sheet changes.
        Call WorksheetListUpdate(CType(myExcelApp.ActiveWorkbook, Excel.Workbook).Name)
    End Sub

    Private Sub myExcelApp_SheetBeforeRightClick(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range, ByRef Cancel As Boolean) Handles myExcelApp.SheetBeforeRightClick
    End Sub

    ''' <summary>
    ''' Runs on every change of selection, so the workbook and worksheet lists are checked again
    ''' after each click in Excel.
    ''' </summary>
    Private Sub myExcelApp_SheetSelectionChange(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range) Handles myExcelApp.SheetSelectionChange
        Call WorkbookListUpdate()
        Call WorksheetListUpdate(CType(myExcelApp.ActiveWorkbook, Excel.Workbook).Name)
    End Sub

    Private Sub myExcelApp_WorkbookActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles myExcelApp.WorkbookActivate
        Call WorkbookListUpdate()
    End Sub

    Private Sub myExcelApp_WorkbookBeforeClose(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Handles myExcelApp.WorkbookBeforeClose
    End Sub

    Private Sub myExcelApp_WorkbookBeforeSave(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal SaveAsUI As Boolean, ByRef Cancel As Boolean)
    End Sub

    ''' <summary>
    ''' When the workbook being left is at most the last one open, the whole instance is shut down
    ''' through CloseExcel and both running flags are updated.
    ''' </summary>
    Private Sub myExcelApp_WorkbookDeactivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles myExcelApp.WorkbookDeactivate
        If myExcelApp.Workbooks.Count < 2 Then
            CloseExcel()
            blnExcelRunning = False
            ExcelCloseCancel = True
        End If
    End Sub

    Private Sub myExcelApp_WorkbookNewSheet(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Sh As Object) Handles myExcelApp.WorkbookNewSheet
        ' A new sheet changes the worksheet list of its own workbook, so only channels bound to Wb
        ' are refreshed.
        Call WorksheetListUpdate(Wb.Name)
    End Sub

    Private Sub myExcelApp_WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles myExcelApp.WorkbookOpen
        ' Same as NewWorkbook: the name is appended and the count raised until the next full list
        ' update.
        ListWorkbook.Add(Wb.Name)
        AnzahlWorkbooks += 1S
    End Sub

End Module
