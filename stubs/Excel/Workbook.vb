' Stand-in for Microsoft Excel's workbooks, worksheets and cell ranges
' (Microsoft.Office.Interop.Excel). Workbooks and sheets live in memory, keep the values,
' alignment and fill colour index given to their cells and hand back the same objects each time.

Namespace Microsoft.Office.Interop.Excel

    Public Enum Constants
        xlCenter = -4108
    End Enum

    Public Class Workbooks
        Implements IEnumerable

        Private ReadOnly mApp As Application
        Private ReadOnly mItems As New List(Of Workbook)
        Private mCreated As Integer

        Friend Sub New(app As Application)
            mApp = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                Return Pick(mItems, Index, Function(w) w.Name)
            End Get
        End Property

        ' A new blank workbook, named as Excel names them; it becomes the active one.
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored and each new workbook is blank, whereas Excel bases it on the
            ' given file or type.
            mCreated += 1
            Dim wb As New Workbook(mApp, "Book" & mCreated)
            mItems.Add(wb)
            mApp.Added(wb)
            Return wb
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of Workbook)(mItems).GetEnumerator()
        End Function

        Friend Sub Remove(wb As Workbook)
            mItems.Remove(wb)
        End Sub

        Friend Function Last() As Workbook
            Return If(mItems.Count = 0, Nothing, mItems(mItems.Count - 1))
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Private mActive As Worksheet

        Public Event BeforeClose(ByRef Cancel As Boolean)
        ''' <summary>
        ''' BeforeSave and WindowActivate are never raised in this stub, since nothing is saved and
        ''' no window is activated per workbook, whereas Excel raises both.
        ''' </summary>
        Public Event BeforeSave(SaveAsUI As Boolean, ByRef Cancel As Boolean)
        Public Event WindowActivate(Wn As Window)

        Friend Sub New(app As Application, name As String)
            Me.App = app
            Me.Name = name
            ' Always three sheets here, whereas Excel takes the count from
            ' Application.SheetsInNewWorkbook.
            For i = 1 To 3
                Worksheets.Add(New Worksheet(Me, "Sheet" & i))
            Next
        End Sub

        Public ReadOnly Property Name As String
        ' False once a cell has been changed; nothing here is ever written to disk.
        Public Property Saved As Boolean = True
        Public ReadOnly Property Worksheets As New Sheets

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(mActive, Worksheets.Item(1))
            End Get
        End Property

        Friend Sub Activate(ws As Worksheet)
            mActive = ws
        End Sub

        Friend Function CloseCancelled() As Boolean
            Dim cancel As Boolean
            RaiseEvent BeforeClose(cancel)
            Return cancel
        End Function
    End Class

    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly mItems As New List(Of Worksheet)

        Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return Pick(mItems, Index, Function(s) s.Name)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of Worksheet)(mItems).GetEnumerator()
        End Function

        Friend Sub Add(ws As Worksheet)
            mItems.Add(ws)
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Parent As Workbook
        Private ReadOnly mCells As New Dictionary(Of Long, Cell)
        Private ReadOnly mWidths As New Dictionary(Of Integer, Integer)
        Friend MaxRow, MaxColumn As Integer
        Friend ActiveRow As Integer = 1, ActiveColumn As Integer = 1

        Friend Sub New(parent As Workbook, name As String)
            Me.Parent = parent
            Me.Name = name
        End Sub

        Public Property Name As String

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, False)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, True)
            End Get
        End Property

        Friend Function Cell(row As Integer, column As Integer) As Cell
            Dim c As Cell = Nothing
            Return If(mCells.TryGetValue(CLng(row) * 65536 + column, c), c, New Cell)
        End Function

        ' The cell to change: it is kept from now on, the workbook counts as changed and the
        ' window shows the change.
        Friend Function Write(row As Integer, column As Integer) As Cell
            Dim key = CLng(row) * 65536 + column
            If Not mCells.ContainsKey(key) Then mCells(key) = New Cell
            MaxRow = Math.Max(MaxRow, row)
            MaxColumn = Math.Max(MaxColumn, column)
            Parent.Saved = False
            Parent.App.Changed()
            Return mCells(key)
        End Function

        Friend Function Width(column As Integer) As Integer
            Dim w As Integer
            Return If(mWidths.TryGetValue(column, w), w, 64)
        End Function

        ' Sizes the column to its widest text.
        Friend Sub AutoFit(column As Integer)
            Dim w = 0
            For Each kv In mCells
                If kv.Key Mod 65536 = column AndAlso kv.Value.Value IsNot Nothing Then
                    w = Math.Max(w, TextRenderer.MeasureText(CStr(kv.Value.Value), Control.DefaultFont).Width + 8)
                End If
            Next
            If w > 0 Then mWidths(column) = w : Parent.App.Changed()
        End Sub
    End Class

    Friend Class Cell
        Public Value As Object
        Public HAlign, VAlign, ColorIndex As Integer
    End Class

    ' A cell, or whole columns, of a worksheet.
    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Private ReadOnly mWhole As Boolean

        Friend Sub New(sheet As Worksheet, row As Integer, column As Integer, wholeColumns As Boolean)
            Me.Sheet = sheet
            Me.Row = row
            Me.Column = column
            mWhole = wholeColumns
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        ' Cells(r, c) counts from this range's first cell; Columns(c) gives column c.
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If mWhole Then Return New Range(Sheet, 1, Column + CInt(RowIndex) - 1, True)
                Return New Range(Sheet, Row + CInt(RowIndex) - 1, Column + CInt(ColumnIndex) - 1, False)
            End Get
        End Property

        ''' <summary>
        ''' Value, alignment and Interior act only on the range's first cell, also for whole
        ''' columns, unlike Excel, which applies them to every cell of the range.
        ''' </summary>
        Public Property Value As Object
            Get
                Return Sheet.Cell(Row, Column).Value
            End Get
            Set(v As Object)
                Sheet.Write(Row, Column).Value = v
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                ' An untouched cell reads 0 here, whereas Excel gives xlGeneral for
                ' HorizontalAlignment and xlBottom for VerticalAlignment.
                Return Sheet.Cell(Row, Column).HAlign
            End Get
            Set(v As Object)
                Sheet.Write(Row, Column).HAlign = CInt(v)
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return Sheet.Cell(Row, Column).VAlign
            End Get
            Set(v As Object)
                Sheet.Write(Row, Column).VAlign = CInt(v)
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, 1, Column, True)
            End Get
        End Property

        Public Function AutoFit() As Object
            ' Any range autofits its column here, whereas in Excel AutoFit fails on a range that
            ' is not whole rows or columns.
            Sheet.AutoFit(Column)
            Return True
        End Function
    End Class

    Public Class Interior
        Private ReadOnly mRange As Range

        Friend Sub New(range As Range)
            mRange = range
        End Sub

        ' An index into Excel's palette of 56 colours; 0 is no fill.
        Public Property ColorIndex As Object
            Get
                ' No fill reads 0 here, whereas Excel gives xlColorIndexNone (-4142).
                Return mRange.Sheet.Cell(mRange.Row, mRange.Column).ColorIndex
            End Get
            Set(v As Object)
                mRange.Sheet.Write(mRange.Row, mRange.Column).ColorIndex = CInt(v)
            End Set
        End Property
    End Class

    ' Named only in event signatures and declarations of the program.
    Public Class Window
    End Class

    Public Class Hyperlink
    End Class

    Public Class PivotTable
    End Class

    Public Class Chart
    End Class

    Public Class Shape
    End Class

End Namespace
