Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

Namespace ExcelAppEvents10
''' <summary>
''' With no class interface, only the implemented interfaces are exposed to COM, which is what the
''' event sink needs.
''' </summary>
<ClassInterface(ClassInterfaceType.None)>
Public Class ExcelAppEventHelper
    Implements DExcelApplicationEvents10
    Implements IDisposable

    Private WithEvents app As Excel.Application
    Private m_oConnectionPoint As IConnectionPoint = Nothing
    Private m_Cookie As Integer = Nothing

    Public ReadOnly Property Application() As Excel.Application
        Get
            Return app
        End Get
    End Property

    Public Sub SetupConnection(ByVal appl As Excel.Application)
        ' A cookie of 0 means not connected, so a second call while connected does nothing.
        If m_Cookie = Nothing Then
            Dim oInterfaceGuid As Guid
            Dim oConnectionPointContainer As IConnectionPointContainer
            Dim oObj As Object

            app = appl

            'Hole den COM-Callback
            oInterfaceGuid = GetType(DExcelApplicationEvents10).GUID
            ' This assignment queries the Excel COM object for IConnectionPointContainer and fails
            ' if that interface is not supported.
            oConnectionPointContainer = appl
            oConnectionPointContainer.FindConnectionPoint(oInterfaceGuid, m_oConnectionPoint)

            'Registriere Kanal

            'Notwendig: Referenz auf Objekt anlegen
            oObj = Me
            ' The returned cookie is required later by Unadvise.
            m_oConnectionPoint.Advise(oObj, m_Cookie)
        End If
    End Sub

    Public Sub RemoveConnection()
        ' Calling this without an active connection does nothing, so Dispose can run more than
        ' once.
        If Not (m_Cookie = Nothing) Then
            'Event-Kanal deregistrieren
            m_oConnectionPoint.Unadvise(m_Cookie)
            ' Resetting both fields lets SetupConnection connect again.
            m_oConnectionPoint = Nothing
            m_Cookie = Nothing
        End If
    End Sub

    'Als kleine Hilfe kann man noch einen eigenen 
    'Dispose-Aufruf formulieren
    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        RemoveConnection()
    End Sub

    ''' <summary>
    ''' The empty handlers exist because the event interface requires every member. They are
    ''' Overridable so subclasses can respond.
    ''' </summary>
    Public Overridable Sub NewWorkbook(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Implements DExcelApplicationEvents10.NewWorkbook
    End Sub

    Public Overridable Sub SheetActivate(ByVal Sh As Object) Implements DExcelApplicationEvents10.SheetActivate
    End Sub

    Public Overridable Sub SheetBeforeDoubleClick(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range, ByRef Cancel As Boolean) Implements DExcelApplicationEvents10.SheetBeforeDoubleClick
    End Sub

    Public Overridable Sub SheetBeforeRightClick(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range, ByRef Cancel As Boolean) Implements DExcelApplicationEvents10.SheetBeforeRightClick
        ' Every active handler does nothing for Excel versions below 10.
        If Not Excelversion >= 10 Then
            Exit Sub
        End If

        ' When RightClickAbfangen is True, Excel's own context menu is suppressed and the custom
        ' popup is shown instead. When it is False, Excel shows its normal menu.
        Cancel = RightClickAbfangen
        If Not Cancel Then
            Exit Sub
        End If

        cBar = myExcelApp.CommandBars("MeinKontextmenue")         'Kontextmenü Aufruf via EventCancel 
        cBar.ShowPopup()
        cBar = Nothing
    End Sub

    Public Overridable Sub SheetCalculate(ByVal Sh As Object) Implements DExcelApplicationEvents10.SheetCalculate
    End Sub

    Public Overridable Sub SheetChange(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range) Implements DExcelApplicationEvents10.SheetChange
    End Sub

    Public Overridable Sub SheetDeactivate(ByVal Sh As Object) Implements DExcelApplicationEvents10.SheetDeactivate
    End Sub

    Public Overridable Sub SheetFollowHyperlink(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Hyperlink) Implements DExcelApplicationEvents10.SheetFollowHyperlink
    End Sub

    Public Overridable Sub SheetPivotTableUpdate(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.PivotTable) Implements DExcelApplicationEvents10.SheetPivotTableUpdate
    End Sub

    Public Overridable Sub SheetSelectionChange(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range) Implements DExcelApplicationEvents10.SheetSelectionChange
    End Sub

    Public Overridable Sub WindowActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Wn As Microsoft.Office.Interop.Excel.Window) Implements DExcelApplicationEvents10.WindowActivate
    End Sub

    Public Overridable Sub WindowDeactivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Wn As Microsoft.Office.Interop.Excel.Window) Implements DExcelApplicationEvents10.WindowDeactivate
    End Sub

    Public Overridable Sub WindowResize(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Wn As Microsoft.Office.Interop.Excel.Window) Implements DExcelApplicationEvents10.WindowResize
    End Sub

    Public Overridable Sub WorkbookActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Implements DExcelApplicationEvents10.WorkbookActivate
    End Sub

    Public Overridable Sub WorkbookAddinInstall(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Implements DExcelApplicationEvents10.WorkbookAddinInstall
    End Sub

    Public Overridable Sub WorkbookAddinUninstall(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Implements DExcelApplicationEvents10.WorkbookAddinUninstall
    End Sub

    Public Overridable Sub WorkbookBeforeClose(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Implements DExcelApplicationEvents10.WorkbookBeforeClose
        If Not Excelversion >= 10 Then
            Exit Sub
        End If

        ' Keeps the previous call's time so the gap between consecutive BeforeClose events can be
        ' measured.
        BeforeCloseTimeOld = BeforeCloseTime
        BeforeCloseTime = Date.Now.Ticks
        Zeitdifferenz = BeforeCloseTime - BeforeCloseTimeOld

        Dim tmpWbCount As Short
        ' Short overflows if Excel reports more than 32767 workbooks.
        tmpWbCount = myExcelApp.Workbooks.Count

        ' Closing is blocked unless one of the branches below clears Cancel.
        Cancel = True
        Select Case AnzahlWorkbooks
            ' More than one tracked workbook remains, so this close goes ahead and the tracked
            ' count drops by one.
            Case Is > 1
                Cancel = False
                AnzahlWorkbooks -= 1
            Case Else
                ' Excel's own count equals the tracked count, so this is treated as Excel shutting
                ' down. Alerts are switched off, the close request is raised, and ExcelCloseCancel
                ' decides whether the close is blocked.
                If tmpWbCount = AnzahlWorkbooks Then
                    myExcelApp.DisplayAlerts = False
                    ExcelCloseRequest = True
                    Cancel = ExcelCloseCancel
                End If

                ' Excel holds more workbooks than tracked, so the tracked count is resynced to
                ' Excel's.
                If tmpWbCount > 1 Then
                    AnzahlWorkbooks = tmpWbCount
                    ' Zeitdifferenz is in ticks of 100 ns, so 1000000 ticks is 0.1 s. The warning
                    ' appears only when two BeforeClose calls arrive within 0.1 s of each other.
                    If Zeitdifferenz < 1000000 Then 'small differences caused by closing Workbooks via Excel itself*
                        frmExcel.Activate()
                        MsgBox(strBeforeEndExcel, MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1 + _
                               MsgBoxStyle.MsgBoxSetForeground)
                    End If
                End If
        End Select

    End Sub

    Public Overridable Sub WorkbookBeforePrint(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Implements DExcelApplicationEvents10.WorkbookBeforePrint
    End Sub

    Public Overridable Sub WorkbookBeforeSave(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal SaveAsUI As Boolean, ByRef Cancel As Boolean) Implements DExcelApplicationEvents10.WorkbookBeforeSave
        If Not Excelversion >= 10 Then
            Exit Sub
        End If

        If SaveAsUI Then
            ' SaveAsUI is True only when the Save As dialog will be shown. The flag is only set
            ' here, never cleared.
            WbNameMayBeChanged = True
        End If
    End Sub

    Public Overridable Sub WorkbookDeactivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Implements DExcelApplicationEvents10.WorkbookDeactivate
    End Sub

    Public Overridable Sub WorkbookNewSheet(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Sh As Object) Implements DExcelApplicationEvents10.WorkbookNewSheet
    End Sub

    Public Overridable Sub WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Implements DExcelApplicationEvents10.WorkbookOpen
    End Sub

    Public Overridable Sub WorkbookPivotTableCloseConnection(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Target As Microsoft.Office.Interop.Excel.PivotTable) Implements DExcelApplicationEvents10.WorkbookPivotTableCloseConnection
    End Sub

    Public Overridable Sub WorkbookPivotTableOpenConnection(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Target As Microsoft.Office.Interop.Excel.PivotTable) Implements DExcelApplicationEvents10.WorkbookPivotTableOpenConnection
    End Sub

    '*
    ' * Excel error: excluded Workbook closing via code or within Excel
    ' * Excel error: ask nevertheless despite recoding of both via code when terminating
    '
    'Auszug aus MS_KnowledgeBase
    'XL2002: Application.Quit Does Not Trigger BeforeClose Event Once for Each Workbook
    'ID-Nummer: q322218 ID-Nummer: q322218
    '
    'The information in this article applies to:
    '- Microsoft Excel 2002
    '- Microsoft Excel 2000
    'SYMPTOMS
    'When you run the following macro, you expect Excel to display a message whenever a Workbook triggers its BeforeClose() event just before the Workbook is closed. Instead, Excel displays a single message box containing the total number of all open workbooks. 
    'RESOLUTION
    'To avoid this behavior, trigger a BeforeClose() event for each workbook when using Application.Quit.
    'Comments
    'This behaves as designed, the BeforeClose event is a property of the Workbook object and cannot be triggered del interfering via anything, which is not related to the affected Workbook..


End Class
End Namespace
