''' <summary>
''' Excel output window: the Excel version found, the last reading and measurement index written,
''' the upper and lower limit switches that InTabelleEintragen reads, and the button that starts
''' Excel.
''' </summary>
Public Class frmExcel
    Inherits Form

    Friend lblExcelVersion As New Label With {.AutoSize = True}
    Friend lblMesswert As New Label With {.AutoSize = True}
    Friend lblMessung As New Label With {.AutoSize = True}
    Friend chkMaxWert As New CheckBox With {.AutoSize = True}
    Friend chkMinWert As New CheckBox With {.AutoSize = True}
    Friend WithEvents cmdOpenExcel As New Button With {.AutoSize = True}
    Private lblMesswertText As New Label With {.AutoSize = True}
    Private lblMessungText As New Label With {.AutoSize = True}

    Public Sub New()
        Dim p As New TableLayoutPanel With {.ColumnCount = 2, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        p.Controls.AddRange(New Control() {lblExcelVersion, New Label, lblMesswertText, lblMesswert, lblMessungText, lblMessung, chkMaxWert, chkMinWert, cmdOpenExcel})
        p.SetColumnSpan(lblExcelVersion, 2)
        Controls.Add(p)
        Size = New Size(360, 200)
    End Sub

    Private Sub frmExcel_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = strfrmExcel(1)
        lblMesswertText.Text = strfrmExcel(56)
        lblMessungText.Text = strfrmExcel(57)
        chkMaxWert.Text = strfrmExcel(43)
        chkMinWert.Text = strfrmExcel(47)
        cmdOpenExcel.Text = strfrmExcel(17)
        IstExcelInstalliert()
        IsfrmExcelLoaded = True
    End Sub

    Private Sub frmExcel_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IsfrmExcelLoaded = False
    End Sub

    ''' <summary>
    ''' Starts Excel (or brings it forward). OpenExcel needs Excelversion, which IstExcelInstalliert
    ''' sets; it is looked up here while it is still unknown (0), e.g. from the menu without this
    ''' window having been opened.
    ''' </summary>
    Public Sub cmdOpenExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenExcel.Click
        If Excelversion = 0 Then IstExcelInstalliert()
        If Excelversion > 0 Then OpenExcel()
    End Sub

End Class
