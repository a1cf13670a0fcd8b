' Keeps event handling alive for individual Excel workbooks. col_Workbooks.Add wraps a workbook in
' a CWkbEvents object and stores it, and that stored reference keeps the WithEvents binding
' receiving BeforeClose, BeforeSave and WindowActivate. Items live in a VB Collection, so Item and
' Remove take one-based positions, and removing one shifts later items down.
Imports Microsoft.Office.Interop
Public Class col_Workbooks
    Private mcolXLWkbs As New Collection
    ''' <summary>
    ''' On any error it shows msgBoxFehler with the error number and description, then resumes at L0
    ''' and returns Nothing. Resume also clears the error state.
    ''' </summary>
    Public Function Add(ByRef objXLWkb As Excel.Workbook) As CWkbEvents
        On Error GoTo L1

        Dim objWkbCls As New CWkbEvents

        ' Set das Workbook-Objekt der Eigenschaft CWkbEvents.Workbook zu.

        objWkbCls.Workbook = objXLWkb

        ' Füge das CWkbEvents-Objekt zur Kollektion hinzu
        mcolXLWkbs.Add(objWkbCls)
        Add = objWkbCls
        Exit Function
L0:
        On Error GoTo 0
        Exit Function
L1:
        MsgBox(msgBoxFehler & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Resume L0
    End Function

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CWkbEvents
        Get
            Item = mcolXLWkbs.Item(Index)
        End Get
    End Property

    Public ReadOnly Property count() As Long
        Get
            count = mcolXLWkbs.Count
        End Get
    End Property

    Public Sub Remove(ByVal Index As Integer)
        mcolXLWkbs.Remove(Index)
    End Sub

End Class
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

Public Class CWkbEvents
    Public WithEvents mevtXLWkb As Excel.Workbook

    ''' <summary>
    ''' Setting this property unhooks the previously assigned workbook and hooks the new one,
    ''' because the field is declared WithEvents.
    ''' </summary>
    Public Property Workbook() As Excel.Workbook
        Get
            Workbook = mevtXLWkb
        End Get
        Set(ByVal Value As Excel.Workbook)
            mevtXLWkb = Value
        End Set
    End Property

    Private Sub mevtXLWkb_BeforeClose(ByRef Cancel As Boolean) Handles mevtXLWkb.BeforeClose
        ' When Excelversion is 10 the handler returns at once without touching Cancel.
        If Excelversion = 10 Then Exit Sub

    End Sub

    Private Sub mevtXLWkb_BeforeSave(ByVal SaveAsUI As Boolean, ByRef Cancel As Boolean) Handles mevtXLWkb.BeforeSave
        If Excelversion = 10 Then Exit Sub
        ' Setting Cancel to False lets the save go ahead.
        Cancel = False
        Dim strN As String
        strN = "Excel-Ereignisse des Workbook-Objekts" & vbLf & vbLf
        strN = strN & "Die Arbeitsmappe '" & mevtXLWkb.Name
        strN = strN & "' kann nur über das VB-Programm gespeichert "
        strN = strN & "werden."
    End Sub

    Private Sub mevtXLWkb_WindowActivate(ByVal Wn As Microsoft.Office.Interop.Excel.Window) Handles mevtXLWkb.WindowActivate
        Dim strN As String
        strN = "Excel-Ereignisse des Workbook-Objekts" & vbLf & vbLf
        strN = strN & "Die Arbeitsmappe '" & mevtXLWkb.Name
        strN = strN & "' wurde aktiviert."
    End Sub

End Class

''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
