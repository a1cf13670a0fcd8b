' Starts its own Excel instance and handles that instance's application-level events, and also
' supplies a small typed list built on CollectionBase. CAppEvents creates the Excel application in
' its constructor and binds it through WithEvents, which connects every Handles clause below.
' Several handlers return early when Excelversion equals 10, leaving Excel's default behavior in
' place.
Imports Microsoft.Office.Interop
''' <summary>
''' Item casts the stored object back to ItemType, Add returns the new zero-based index, and Remove
''' deletes the first equal item.
''' </summary>
Public Class GenericList(Of ItemType)
    Inherits  CollectionBase
    Default Public ReadOnly Property Item(ByVal index As Integer) As ItemType
        Get
            Return CType(List(index), ItemType)
        End Get
    End Property
    Public Function Add(ByVal value As ItemType) As Integer
        Return (List.Add(value))
    End Function
    Public Sub Remove(ByVal value As ItemType)
        List.Remove(value)
    End Sub
End Class

Public Class CAppEvents
    Public WithEvents mevtXLApp As Excel.Application
    Private Sub mevtXLApp_SheetActivate(ByVal Sh As Object) Handles mevtXLApp.SheetActivate
        Dim intZähler As Integer
        For intZähler = 1 To 6
        Next intZähler
    End Sub
    ''' <summary>
    ''' Cancel is set True first, then the command bars of myobject.mevtXLApp are searched by name,
    ''' calling DoEvents on each step. If the custom bar exists it pops up while the built-in menu
    ''' stays suppressed; otherwise Cancel goes back to False so Excel shows its own menu.
    ''' </summary>
    Private Sub mevtXLApp_SheetBeforeRightClick(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range, ByRef Cancel As Boolean) Handles mevtXLApp.SheetBeforeRightClick
        If Excelversion = 10 Then Exit Sub
        Cancel = True
        cBarVorhanden = False
        For Each cBar In myobject.mevtXLApp.CommandBars
            Application.DoEvents()
            If cBar.Name = "MeinKontextmenue" Then cBarVorhanden = True : Exit For
        Next
        If cBarVorhanden Then
            myobject.mevtXLApp.CommandBars("MeinKontextmenue").ShowPopup()
        Else
            Cancel = False
        End If
    End Sub
    Private Sub mevtXLApp_WorkbookBeforeClose(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Handles mevtXLApp.WorkbookBeforeClose
        If Excelversion = 10 Then Exit Sub
        ' The message appears only when the closing workbook has no unsaved changes and is the
        ' last one open.
        If Wb.Saved = True And mevtXLApp.Workbooks.Count = 1 Then MsgBox("beenden")
        If Cancel = False Then
            Dim intZähler As Integer
            For intZähler = 1 To 6
            Next intZähler
        End If
    End Sub
    Private Sub mevtXLApp_NewWorkbook(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles mevtXLApp.NewWorkbook

        Dim intZähler As Integer
        For intZähler = 1 To 6
        Next intZähler
    End Sub
    Private Sub mevtXLApp_WorkbookNewSheet(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Sh As Object) Handles mevtXLApp.WorkbookNewSheet

        Dim intZähler As Integer
        For intZähler = 1 To 6
        Next intZähler
    End Sub
    Private Sub mevtXLApp_WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles mevtXLApp.WorkbookOpen

        Dim intZähler As Integer
        For intZähler = 1 To 6
        Next intZähler
    End Sub
    ''' <summary>
    ''' Assigning the new instance to the WithEvents field is what attaches the handlers in this
    ''' class.
    ''' </summary>
    Public Sub New()
        mevtXLApp = New Excel.ApplicationClass
    End Sub
    Private Sub _mevtXLApp_SheetBeforeDoubleClick(ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range, ByRef Cancel As Boolean) Handles mevtXLApp.SheetBeforeDoubleClick

    End Sub
End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
