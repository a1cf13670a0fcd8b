Option Strict Off
Option Explicit On

Namespace ExcelAppEvents10
    
    ''' <summary>
    ''' The GUID names the outgoing interface that Excel fires through, and InterfaceIsIDispatch
    ''' means every call arrives through IDispatch.Invoke with the DispId below, so with a wrong
    ''' GUID or a non-dispatch interface type no event arrives.
    ''' </summary>
    <System.Runtime.InteropServices.GuidAttribute("00024413-0000-0000-C000-000000000046"), System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)>  _
    Public Interface DExcelApplicationEvents10
        
        <System.Runtime.InteropServices.DispIdAttribute(1565)>  _
        Sub NewWorkbook(ByVal wb As Microsoft.Office.Interop.Excel.Workbook)
        
        <System.Runtime.InteropServices.DispIdAttribute(1558)>  _
        Sub SheetSelectionChange(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range)
        
        <System.Runtime.InteropServices.DispIdAttribute(1559)>  _
        Sub SheetBeforeDoubleClick(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range, ByRef Cancel As Boolean)
        
        <System.Runtime.InteropServices.DispIdAttribute(1560)>  _
        Sub SheetBeforeRightClick(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range, ByRef Cancel As Boolean)
        
        <System.Runtime.InteropServices.DispIdAttribute(1561)>  _
        Sub SheetActivate(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object)
        
        <System.Runtime.InteropServices.DispIdAttribute(1562)>  _
        Sub SheetDeactivate(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object)
        
        <System.Runtime.InteropServices.DispIdAttribute(1563)>  _
        Sub SheetCalculate(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object)
        
        <System.Runtime.InteropServices.DispIdAttribute(1564)>  _
        Sub SheetChange(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Range)
        
        <System.Runtime.InteropServices.DispIdAttribute(1567)>  _
        Sub WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook)
        
        <System.Runtime.InteropServices.DispIdAttribute(1568)>  _
        Sub WorkbookActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook)
        
        <System.Runtime.InteropServices.DispIdAttribute(1569)>  _
        Sub WorkbookDeactivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook)
        
        <System.Runtime.InteropServices.DispIdAttribute(1570)>  _
        Sub WorkbookBeforeClose(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean)
        
        <System.Runtime.InteropServices.DispIdAttribute(1571)>  _
        Sub WorkbookBeforeSave(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal SaveAsUI As Boolean, ByRef Cancel As Boolean)
        
        <System.Runtime.InteropServices.DispIdAttribute(1572)>  _
        Sub WorkbookBeforePrint(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean)
        
        <System.Runtime.InteropServices.DispIdAttribute(1573)>  _
        Sub WorkbookNewSheet(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object)
        
        <System.Runtime.InteropServices.DispIdAttribute(1574)>  _
        Sub WorkbookAddinInstall(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook)
        
        <System.Runtime.InteropServices.DispIdAttribute(1575)>  _
        Sub WorkbookAddinUninstall(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook)
        
        <System.Runtime.InteropServices.DispIdAttribute(1554)>  _
        Sub WindowResize(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Wn As Microsoft.Office.Interop.Excel.Window)
        
        <System.Runtime.InteropServices.DispIdAttribute(1556)>  _
        Sub WindowActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Wn As Microsoft.Office.Interop.Excel.Window)
        
        <System.Runtime.InteropServices.DispIdAttribute(1557)>  _
        Sub WindowDeactivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Wn As Microsoft.Office.Interop.Excel.Window)
        
        <System.Runtime.InteropServices.DispIdAttribute(1854)>  _
        Sub SheetFollowHyperlink(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.Hyperlink)
        
        <System.Runtime.InteropServices.DispIdAttribute(2157)>  _
        Sub SheetPivotTableUpdate(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal Sh As Object, ByVal Target As Microsoft.Office.Interop.Excel.PivotTable)
        
        <System.Runtime.InteropServices.DispIdAttribute(2160)>  _
        Sub WorkbookPivotTableCloseConnection(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Target As Microsoft.Office.Interop.Excel.PivotTable)
        
        <System.Runtime.InteropServices.DispIdAttribute(2161)>  _
        Sub WorkbookPivotTableOpenConnection(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Target As Microsoft.Office.Interop.Excel.PivotTable)
    End Interface
    
End Namespace
