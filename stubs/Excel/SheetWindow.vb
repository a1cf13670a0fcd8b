' Part of the stand-in for Microsoft Excel (Microsoft.Office.Interop.Excel): the plain window that
' shows the active sheet's cells in a grid, the active menu bar of its command bars as menus, and
' one tab per sheet. A right-click or double-click on a cell raises SheetBeforeRightClick or
' SheetBeforeDoubleClick; closing the window closes the active workbook (WorkbookBeforeClose).

Namespace Microsoft.Office.Interop.Excel

    Friend Class SheetWindow
        Inherits Form

        ' Excel's standard palette of 56 colours, in ColorIndex order.
        Private Shared ReadOnly Palette() As String = Split("000000 FFFFFF FF0000 00FF00 0000FF FFFF00 FF00FF 00FFFF 800000 008000 000080 808000 800080 008080 C0C0C0 808080 " &
            "9999FF 993366 FFFFCC CCFFFF 660066 FF8080 0066CC CCCCFF 000080 FF00FF FFFF00 00FFFF 800080 800000 008080 0000FF " &
            "00CCFF CCFFFF CCFFCC FFFF99 99CCFF FF99CC CC99FF FFCC99 3366FF 33CCCC 99CC00 FFCC00 FF9900 FF6600 666699 969696 " &
            "003366 339966 003300 333300 993300 993366 333399 333333")

        Private ReadOnly mApp As Application
        Private ReadOnly mMenu As New MenuStrip
        Private ReadOnly mTabs As New ToolStrip With {.Dock = DockStyle.Bottom}
        Private WithEvents mGrid As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .MultiSelect = False, .RowHeadersWidth = 56,
            .SelectionMode = DataGridViewSelectionMode.CellSelect, .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2}
        Private mSheet As Worksheet
        Private mPending As Boolean

        Friend Sub New(app As Application)
            mApp = app
            Size = New Size(820, 520)
            Controls.Add(mGrid)
            Controls.Add(mTabs)
            Controls.Add(mMenu)
            MainMenuStrip = mMenu
        End Sub

        ' Shows the changes once the running event is done; may be called from any thread.
        Friend Sub Changed()
            If IsHandleCreated AndAlso Not mPending Then
                mPending = True
                BeginInvoke(New MethodInvoker(AddressOf UpdateView))
            End If
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            UpdateView()
        End Sub

        Private Sub UpdateView()
            mPending = False
            Dim ws = TryCast(mApp.ActiveSheet, Worksheet)
            Text = "Excel" & If(ws Is Nothing, "", " - " & ws.Parent.Name)
            mMenu.Items.Clear()
            mApp.CommandBars.ActiveMenuBar.Controls.Fill(mMenu.Items)
            mTabs.Items.Clear()
            For Each wb As Workbook In mApp.Workbooks
                For Each s As Worksheet In wb.Worksheets
                    Dim tab As New ToolStripButton(wb.Name & " - " & s.Name) With {.Checked = s Is ws}
                    AddHandler tab.Click, Sub() mApp.Activate(s)
                    mTabs.Items.Add(tab)
                Next
            Next
            Dim shown = mSheet
            mSheet = Nothing ' no cell tracking while the grid changes
            If ws Is Nothing Then
                mGrid.Columns.Clear()
                Return
            End If
            ' The grid reaches four columns and twenty rows past the last written cell (at least
            ' 26 columns and 100 rows), unlike Excel's fixed sheet of 16384 columns and 1048576
            ' rows.
            For c = mGrid.ColumnCount + 1 To Math.Max(26, ws.MaxColumn + 4)
                mGrid.Columns.Add("C" & c, ColumnName(c))
                mGrid.Columns(c - 1).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            Dim oldRows = mGrid.RowCount
            If oldRows < ws.MaxRow + 20 OrElse oldRows < 100 Then mGrid.RowCount = Math.Max(100, ws.MaxRow + 20)
            For r = oldRows To mGrid.RowCount - 1
                mGrid.Rows(r).HeaderCell.Value = CStr(r + 1)
            Next
            For c = 1 To mGrid.ColumnCount
                mGrid.Columns(c - 1).Width = ws.Width(c)
            Next
            If ws IsNot shown Then mGrid.CurrentCell = mGrid(ws.ActiveColumn - 1, ws.ActiveRow - 1)
            mSheet = ws
            mGrid.Invalidate()
        End Sub

        Private Shared Function ColumnName(c As Integer) As String
            Return If(c > 26, ColumnName((c - 1) \ 26), "") & ChrW(AscW("A"c) + (c - 1) Mod 26)
        End Function

        Private Function Target(row As Integer, column As Integer) As Range
            Return New Range(mSheet, row + 1, column + 1, False)
        End Function

        Private Sub mGrid_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles mGrid.CellValueNeeded
            If mSheet IsNot Nothing Then e.Value = mSheet.Cell(e.RowIndex + 1, e.ColumnIndex + 1).Value
        End Sub

        Private Sub mGrid_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs) Handles mGrid.CellValuePushed
            ' Typed text is stored as the grid hands it over, as a string, while Excel turns
            ' numbers and dates typed into a cell into numeric values.
            If mSheet IsNot Nothing Then Target(e.RowIndex, e.ColumnIndex).Value = e.Value
        End Sub

        Private Sub mGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles mGrid.CellFormatting
            If mSheet Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim c = mSheet.Cell(e.RowIndex + 1, e.ColumnIndex + 1)
            If c.ColorIndex >= 1 AndAlso c.ColorIndex <= Palette.Length Then e.CellStyle.BackColor = ColorTranslator.FromHtml("#" & Palette(c.ColorIndex - 1))
            ' Only xlCenter is honoured, so every other alignment shows bottom-left, whereas Excel
            ' also applies left, right, top and the like and right-aligns numbers under General.
            e.CellStyle.Alignment = CType(If(c.VAlign = Constants.xlCenter, 16, 256) * If(c.HAlign = Constants.xlCenter, 2, 1), DataGridViewContentAlignment)
        End Sub

        Private Sub mGrid_CurrentCellChanged(sender As Object, e As EventArgs) Handles mGrid.CurrentCellChanged
            If mSheet Is Nothing OrElse mGrid.CurrentCell Is Nothing Then Exit Sub
            mSheet.ActiveRow = mGrid.CurrentCell.RowIndex + 1
            mSheet.ActiveColumn = mGrid.CurrentCell.ColumnIndex + 1
            mApp.SelectionChanged(Target(mGrid.CurrentCell.RowIndex, mGrid.CurrentCell.ColumnIndex))
        End Sub

        Private Sub mGrid_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles mGrid.CellMouseDown
            If mSheet Is Nothing OrElse e.Button <> MouseButtons.Right OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            mGrid.CurrentCell = mGrid(e.ColumnIndex, e.RowIndex)
            mApp.BeforeClick(False, Target(e.RowIndex, e.ColumnIndex))
        End Sub

        Private Sub mGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles mGrid.CellDoubleClick
            If mSheet Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            If Not mApp.BeforeClick(True, Target(e.RowIndex, e.ColumnIndex)) Then mGrid.BeginEdit(True)
        End Sub

        ' The close box closes the active workbook; the window hides when none is left.
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
            ' Closing Excel's own window closes every workbook and the application, while here
            ' each click closes only the active workbook.
            e.Cancel = True
            If mApp.ActiveWorkbook IsNot Nothing Then mApp.CloseWorkbook(mApp.ActiveWorkbook)
            If mApp.ActiveWorkbook Is Nothing Then Hide()
        End Sub

    End Class

End Namespace
