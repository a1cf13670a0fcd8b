' Stand-in for Microsoft Excel's Application object (Microsoft.Office.Interop.Excel), the host
' program that GalnoRix writes its readings into. It is found by New ApplicationClass and by
' CreateObject("Excel.Application"). Its events reach WithEvents handlers and the sinks advised
' through its connection point (the interface DExcelApplicationEvents10, called by method name).
' Visible = True shows the active sheet in a plain window (SheetWindow.vb).
Imports System.Diagnostics
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlWindowState
        xlMaximized = -4137
    End Enum

    Public Enum XlBuiltInDialog
        xlDialogColorPalette = 161
    End Enum

    <ProgId("Excel.Application")>
    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Application
        Implements IConnectionPointContainer, IConnectionPoint

        Private Shared ReadOnly SinkIid As New Guid("00024413-0000-0000-C000-000000000046")
        Private ReadOnly mSinks As New Dictionary(Of Integer, Object)
        Private mLastCookie As Integer
        Private mActive As Workbook
        Private mWindow As SheetWindow

        Public Event SheetActivate(Sh As Object)
        Public Event SheetSelectionChange(Sh As Object, Target As Range)
        Public Event SheetBeforeRightClick(Sh As Object, Target As Range, ByRef Cancel As Boolean)
        Public Event SheetBeforeDoubleClick(Sh As Object, Target As Range, ByRef Cancel As Boolean)
        Public Event WorkbookBeforeClose(Wb As Workbook, ByRef Cancel As Boolean)
        Public Event NewWorkbook(Wb As Workbook)
        Public Event WorkbookActivate(Wb As Workbook)
        Public Event WorkbookDeactivate(Wb As Workbook)
        Public Event WorkbookNewSheet(Wb As Workbook, Sh As Object)
        Public Event WorkbookOpen(Wb As Workbook)

        Public Sub New()
            Workbooks = New Workbooks(Me)
            CommandBars = New CommandBars(AddressOf Changed, "Worksheet Menu Bar")
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Fixed at "16.0" in this stub, whereas Excel reports the version that is actually
        ''' running.
        ''' </summary>
        Public ReadOnly Property Version As String = "16.0"
        Public ReadOnly Property Workbooks As Workbooks
        Public ReadOnly Property CommandBars As CommandBars
        Public Property DisplayAlerts As Boolean = True
        Public Property UserControl As Boolean
        ' False holds back every event, as in Excel.
        Public Property EnableEvents As Boolean = True

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return mActive
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(mActive Is Nothing, Nothing, mActive.ActiveSheet)
            End Get
        End Property

        ' The cell selected in the window (A1 until one is chosen).
        Public ReadOnly Property ActiveCell As Range
            Get
                Dim ws As Worksheet = ActiveSheet
                Return If(ws Is Nothing, Nothing, New Range(ws, ws.ActiveRow, ws.ActiveColumn, False))
            End Get
        End Property

        Public ReadOnly Property Hwnd As Integer
            Get
                Return Window().Handle.ToInt32()
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return mWindow IsNot Nothing AndAlso Not mWindow.IsDisposed AndAlso mWindow.Visible
            End Get
            Set(value As Boolean)
                Window().Visible = value
            End Set
        End Property

        ' xlMaximized while the window is maximized, else 0.
        Public ReadOnly Property WindowState As XlWindowState
            Get
                ' Any state other than maximized, and a hidden window, reads as 0 here, whereas
                ' Excel reports xlNormal or xlMinimized and also lets the state be set.
                Return If(Visible AndAlso mWindow.WindowState = FormWindowState.Maximized, XlWindowState.xlMaximized, 0)
            End Get
        End Property

        Public ReadOnly Property Dialogs(Index As XlBuiltInDialog) As Dialog
            Get
                ' The index is ignored, so every dialog asked for is the colour chooser of
                ' Dialog.Show, whereas Excel opens the built-in dialog the index names.
                Return New Dialog
            End Get
        End Property

        Public Sub Quit()
            ' Here Quit only disposes the window: the workbooks stay in Workbooks and no
            ' WorkbookBeforeClose is raised, unlike Excel, which closes each open workbook and
            ' raises its close events.
            If mWindow IsNot Nothing Then mWindow.Dispose()
            mWindow = Nothing
        End Sub

        Private Function Window() As SheetWindow
            If mWindow Is Nothing OrElse mWindow.IsDisposed Then mWindow = New SheetWindow(Me)
            Return mWindow
        End Function

        Friend Sub Changed()
            If mWindow IsNot Nothing Then mWindow.Changed()
        End Sub

        Friend Sub Added(wb As Workbook)
            Dim before = mActive
            mActive = wb
            If EnableEvents Then RaiseEvent NewWorkbook(wb)
            Fire("NewWorkbook", wb)
            Switched(before)
            Changed()
        End Sub

        Friend Sub Activate(ws As Worksheet)
            Dim before = mActive
            mActive = ws.Parent
            ws.Parent.Activate(ws)
            If EnableEvents Then RaiseEvent SheetActivate(ws)
            Fire("SheetActivate", ws)
            Switched(before)
            Changed()
        End Sub

        ' WorkbookDeactivate for the workbook active before, WorkbookActivate for the one active now.
        Private Sub Switched(before As Workbook)
            If before Is mActive Then Exit Sub
            If before IsNot Nothing AndAlso EnableEvents Then RaiseEvent WorkbookDeactivate(before)
            If before IsNot Nothing Then Fire("WorkbookDeactivate", before)
            If mActive IsNot Nothing AndAlso EnableEvents Then RaiseEvent WorkbookActivate(mActive)
            If mActive IsNot Nothing Then Fire("WorkbookActivate", mActive)
        End Sub

        ' The cell chosen in the window.
        Friend Sub SelectionChanged(target As Range)
            If EnableEvents Then RaiseEvent SheetSelectionChange(target.Sheet, target)
            Fire("SheetSelectionChange", target.Sheet, target)
        End Sub

        ' Raises SheetBeforeDoubleClick or SheetBeforeRightClick and answers the handlers' Cancel.
        Friend Function BeforeClick(doubleClick As Boolean, target As Range) As Boolean
            Dim cancel As Boolean
            If EnableEvents AndAlso doubleClick Then RaiseEvent SheetBeforeDoubleClick(target.Sheet, target, cancel)
            If EnableEvents AndAlso Not doubleClick Then RaiseEvent SheetBeforeRightClick(target.Sheet, target, cancel)
            Return CBool(Fire(If(doubleClick, "SheetBeforeDoubleClick", "SheetBeforeRightClick"), target.Sheet, target, cancel)(2))
        End Function

        ' Closes the workbook unless a BeforeClose handler cancels.
        Friend Sub CloseWorkbook(wb As Workbook)
            Dim cancel As Boolean
            If EnableEvents Then
                cancel = wb.CloseCancelled()
                RaiseEvent WorkbookBeforeClose(wb, cancel)
            End If
            If CBool(Fire("WorkbookBeforeClose", wb, cancel)(1)) Then Exit Sub
            ' As in Excel, a closing workbook is deactivated while it still counts as open.
            If mActive Is wb Then mActive = Nothing : Switched(wb)
            Workbooks.Remove(wb)
            If mActive Is Nothing Then mActive = Workbooks.Last() : Switched(Nothing)
            Changed()
        End Sub

        ' Calls the named method of every advised sink, as Excel's event dispatch does, and answers
        ' the arguments as the sinks left them (ByRef Cancel). A sink's error stays with the sink.
        Private Function Fire(name As String, ParamArray args() As Object) As Object()
            If Not EnableEvents Then Return args
            For Each sink In New List(Of Object)(mSinks.Values)
                For Each itf In sink.GetType().GetInterfaces()
                    If itf.GUID <> SinkIid Then Continue For
                    Try
                        itf.GetMethod(name).Invoke(sink, args)
                    Catch ex As TargetInvocationException
                        Trace.WriteLine(ex.InnerException)
                    End Try
                Next
            Next
            Return args
        End Function

        Private Sub FindConnectionPoint(ByRef riid As Guid, ByRef ppCP As IConnectionPoint) Implements IConnectionPointContainer.FindConnectionPoint
            If riid <> SinkIid Then Throw New COMException("No such connection point.", &H80040200)
            ppCP = Me
        End Sub

        Private Sub EnumConnectionPoints(ByRef ppEnum As IEnumConnectionPoints) Implements IConnectionPointContainer.EnumConnectionPoints
            ' Enumerating connection points throws in this stub, unlike Excel; only
            ' FindConnectionPoint for the application events interface works.
            Throw New NotImplementedException()
        End Sub

        Private Sub GetConnectionInterface(ByRef pIID As Guid) Implements IConnectionPoint.GetConnectionInterface
            pIID = SinkIid
        End Sub

        Private Sub GetConnectionPointContainer(ByRef ppCPC As IConnectionPointContainer) Implements IConnectionPoint.GetConnectionPointContainer
            ppCPC = Me
        End Sub

        Private Sub Advise(pUnkSink As Object, ByRef pdwCookie As Integer) Implements IConnectionPoint.Advise
            mLastCookie += 1
            mSinks(mLastCookie) = pUnkSink
            pdwCookie = mLastCookie
        End Sub

        Private Sub Unadvise(dwCookie As Integer) Implements IConnectionPoint.Unadvise
            mSinks.Remove(dwCookie)
        End Sub

        Private Sub EnumConnections(ByRef ppEnum As IEnumConnections) Implements IConnectionPoint.EnumConnections
            Throw New NotImplementedException()
        End Sub
    End Class

    Public Class Dialog
        ' The palette dialog: the colour chooser of the system.
        Public Function Show() As Boolean
            Using d As New ColorDialog With {.FullOpen = True}
                Return d.ShowDialog() = DialogResult.OK
            End Using
        End Function
    End Class

End Namespace
