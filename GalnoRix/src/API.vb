' Collects the Win32 entry points, flag constants and interop structures the program uses to find,
' arrange, focus and end windows, to read key and cursor state, and to inject keyboard and mouse
' input. It also holds two small helpers built on these calls and a routine that registers the
' program's file type. Most declarations use Declare with 32-bit Integer handles, while a few take
' IntPtr or use DllImport, so callers must pass the type each one expects. The structures at the
' end mirror the native INPUT union and MSG layouts, and their field offsets must stay as written
' for SendInput to read the right bytes.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Module API

    ' Constants for SendInput 
    Public Const INPUT_MOUSE As UInt32 = 0
    Public Const INPUT_KEYBOARD As Integer = 1
    Public Const INPUT_HARDWARE As Integer = 2
    ''' <summary>
    ''' Keyboard flag bits for KEYBDINPUT.dwFlags and keybd_event that are combined with Or, e.g.
    ''' KEYEVENTF_KEYUP Or KEYEVENTF_EXTENDEDKEY = &amp;H3 releases an extended key.
    ''' </summary>
    Public Const KEYEVENTF_EXTENDEDKEY As UInt32 = &H1
    Public Const KEYEVENTF_KEYUP As UInt32 = &H2
    Public Const KEYEVENTF_UNICODE As UInt32 = &H4
    Public Const KEYEVENTF_SCANCODE As UInt32 = &H8
    ''' <summary>
    ''' These go in mouseData together with MOUSEEVENTF_XDOWN or MOUSEEVENTF_XUP to pick which extra
    ''' button is meant.
    ''' </summary>
    Public Const XBUTTON1 As UInt32 = &H1
    Public Const XBUTTON2 As UInt32 = &H2
    ''' <summary>
    ''' Each down flag has a matching up flag, so one click takes two events. With
    ''' MOUSEEVENTF_ABSOLUTE, dx and dy are normalized 0 to 65535 screen positions instead of pixel
    ''' deltas.
    ''' </summary>
    Public Const MOUSEEVENTF_MOVE As UInt32 = &H1
    Public Const MOUSEEVENTF_LEFTDOWN As UInt32 = &H2
    Public Const MOUSEEVENTF_LEFTUP As UInt32 = &H4
    Public Const MOUSEEVENTF_RIGHTDOWN As UInt32 = &H8
    Public Const MOUSEEVENTF_RIGHTUP As UInt32 = &H10
    Public Const MOUSEEVENTF_MIDDLEDOWN As UInt32 = &H20
    Public Const MOUSEEVENTF_MIDDLEUP As UInt32 = &H40
    Public Const MOUSEEVENTF_XDOWN As UInt32 = &H80
    Public Const MOUSEEVENTF_XUP As UInt32 = &H100
    ''' <summary>
    ''' With this flag mouseData carries the wheel amount, positive away from the user, where one
    ''' notch is 120.
    ''' </summary>
    Public Const MOUSEEVENTF_WHEEL As UInt32 = &H800
    Public Const MOUSEEVENTF_VIRTUALDESK As UInt32 = &H4000
    Public Const MOUSEEVENTF_ABSOLUTE As UInt32 = &H8000
    ' API-Funktionen

    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Public Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hWndParent As Integer, ByVal hWndChildAfter As Integer, ByVal lpszClass As String, ByVal lpszCaption As String) As Integer
    Public Declare Function GetParent Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Declare Function GetWindow Lib "user32" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
    Public Declare Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer

    Public Declare Function GetTopWindow Lib "user32.dll" (ByVal hwnd As Integer) As Integer
    ''' <summary>
    ''' The text is written into the passed string, so the caller must fill it to at least cch
    ''' characters first. The return value is the count of characters copied.
    ''' </summary>
    Public Declare Function GetWindowTextA Lib "user32" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    ''' <summary>
    ''' GetAsyncKeyState is declared twice, overloaded by parameter type. This Short-returning form
    ''' lets a result be compared directly with KeyPressed.
    ''' </summary>
    Public Declare Function GetAsyncKeyState Lib "user32.dll" Alias "GetAsyncKeyState" (ByVal nVirtKey As Integer) As Short
    Public Declare Function IsIconic Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Declare Sub ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer)
    Public Declare Sub SetForegroundWindow Lib "user32" (ByVal hwnd As Integer)
    Public Declare Function sendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' The process id comes back through lpdwProcessId, and the return value is the thread id. That
    ''' id feeds OpenProcess with PROCESS_TERMINATE, then TerminateProcess, and finally CloseHandle
    ''' to release the handle.
    ''' </summary>
    Public Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hwnd As Integer, ByRef lpdwProcessId As Integer) As Integer
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
    Public Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Public Declare Sub InitCommonControls Lib "comctl32" ()
    Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal Order As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal Flags As Integer) As Integer
    Public Declare Function GetMenu Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Declare Function GetSubMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer
    Public Declare Function SetMenuItemBitmaps Lib "user32" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer, ByVal hBitmapUnchecked As Integer, ByVal hBitmapChecked As Integer) As Integer
    Public Declare Function GetSystemMenu Lib "user32" (ByVal hwnd As Integer, ByVal bRevert As Integer) As Integer
    Public Declare Function AppendMenu Lib "user32" Alias "AppendMenuA" (ByVal hMenu As Integer, ByVal wFlags As Integer, ByVal wIDNewItem As Integer, ByVal lpNewItem As String) As Integer
    Public Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer
    Public Declare Function OleTranslateColor Lib "oleaut32.dll" (ByVal lOleColor As Integer, ByVal lHPalette As Integer, ByRef lColorRef As Integer) As Integer
    Public Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Public Declare Function StretchBlt Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer
    Public Declare Function GetLastError Lib "kernel32" () As Integer
    Public Declare Function GetInputState Lib "user32" () As Integer
    ''' <summary>
    ''' Fills POINTAPI with the cursor's screen coordinates. ScreenToClient can then convert a Point
    ''' in place to be relative to a window's client area.
    ''' </summary>
    Public Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As POINTAPI) As Integer

    Public Declare Function ScreenToClient Lib "user32" (ByVal hWnd As IntPtr, ByRef lpPoint As Point) As Boolean
    Public Declare Function WindowFromPoint Lib "user32" (ByVal xPoint As Integer, ByVal yPoint As Integer) As Integer
    Public Declare Function GetFocus Lib "user32" () As Integer
    Public Declare Function SetFocus Lib "user32" (ByVal hwnd As IntPtr) As Integer
    Public Declare Function SetActiveWindow Lib "user32" (ByVal hWnd As IntPtr) As Integer
    Public Declare Function GetActiveWindow Lib "user32" () As Integer
    Public Declare Function GetForegroundWindow Lib "user32" () As Integer
    ''' <summary>
    ''' This second SetForegroundWindow overload takes IntPtr and returns success. The Sub above
    ''' takes an Integer handle.
    ''' </summary>
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Public Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Long) As Integer
    Public Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)


    ''' <summary>
    ''' Passing the first INPUT ByRef hands over an array start. cInputs counts consecutive entries,
    ''' cbSize must equal Marshal.SizeOf(INPUT), and the result is the number of events inserted.
    ''' </summary>
    Public Declare Function SendInput Lib "user32.dll" (ByVal cInputs As Integer, ByRef pInputs As INPUT, ByVal cbSize As Integer) As Integer

    ''' <summary>
    ''' The native RECT fills Rectangle's X, Y, Width and Height slots with left, top, right and
    ''' bottom. Because a client area starts at 0,0, Width and Height still come out as the true
    ''' size.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Function GetClientRect(ByVal hWnd As IntPtr, ByRef lpRect As Rectangle) As Boolean
    End Function

    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As UInt32, ByVal dx As UInt32, ByVal dy As UInt32, ByVal dwData As UInt32, ByVal dwExtraInfo As IntPtr)

    ''' <summary>
    ''' Indexes for GetSystemMetrics giving the primary screen size in pixels. That size is needed
    ''' to scale absolute mouse positions, e.g. pixel 960 on a 1920-wide screen gives 960 * 65535 /
    ''' 1920, about 32767.
    ''' </summary>
    Public Enum SystemMetric
        SM_CXSCREEN = 0
        SM_CYSCREEN = 1
    End Enum
    Public Const SM_CXMENUCHECK As Short = 71
    Public Const SM_CYMENUCHECK As Short = 72
    ''' <summary>
    ''' Flags for AppendMenu and SetMenuItemBitmaps. MF_STRING and MF_BYCOMMAND are both 0, so they
    ''' are the default when no flag is given.
    ''' </summary>
    Public Const MF_STRING As Integer = &H0
    Public Const MF_SEPARATOR As Integer = &H800
    Public Const MF_BYPOSITION As Integer = &H400
    Public Const MF_BITMAP As Integer = &H4
    Public Const MF_BYCOMMAND As Integer = &H0
    ''' <summary>
    ''' Relation codes for GetWindow, used to walk sibling and child windows. GW_MAX equals
    ''' GW_CHILD, the highest valid code.
    ''' </summary>
    Public Const GW_HWNDFIRST As Short = 0
    Public Const GW_HWNDLAST As Short = 1
    Public Const GW_HWNDNEXT As Short = 2
    Public Const GW_HWNDPREV As Short = 3
    Public Const GW_OWNER As Short = 4
    Public Const GW_CHILD As Short = 5
    Public Const GW_MAX As Short = 5
    ''' <summary>
    ''' SetWindowPos flags combined with Or; SWP_NOMOVE Or SWP_NOSIZE = &amp;H3 changes only the
    ''' z-order.
    ''' </summary>
    Public Const SWP_FRAMECHANGED As Short = &H20s
    Public Const SWP_HIDEWINDOW As Short = &H80s
    Public Const SWP_NOACTIVATE As Short = &H10s
    Public Const SWP_NOCOPYBITS As Short = &H100s
    Public Const SWP_NOMOVE As Short = &H2s
    Public Const SWP_NOSIZE As Short = &H1s
    Public Const SWP_NOREDRAW As Short = &H8
    Public Const SWP_NOZORDER As Short = &H4s
    Public Const SWP_SHOWWINDOW As Short = &H40
    ''' <summary>
    ''' Special insert-after values for the Order parameter of SetWindowPos.
    ''' </summary>
    Public Const HWND_TOPMOST As Short = -1
    Public Const HWND_NOTOPMOST As Short = -2
    ''' <summary>
    ''' Commands for ShowWindow. SW_RESTORE brings back a window that IsIconic reports as minimized.
    ''' </summary>
    Public Const SW_HIDE As Short = &H0s
    Public Const SW_SHOWNORMAL As Short = &H1s
    Public Const SW_SHOWMINIMIZED As Short = &H2s
    Public Const SW_SHOWMAXIMIZED As Short = &H3s
    Public Const SW_SHOWNOACTIVATE As Short = &H4s
    Public Const SW_SHOW As Short = &H5s
    Public Const SW_MINIMIZE As Short = &H6s
    Public Const SW_SHOWMINNOACTIVE As Short = &H7s
    Public Const SW_SHOWNA As Short = &H8s
    Public Const SW_RESTORE As Short = &H9s
    Public Const SW_SHOWDEFAULT As Short = &HAs
    ''' <summary>
    ''' Negative indexes for GetWindowLong. The GWL_STYLE result can be tested against masks such as
    ''' WS_VISIBLE and WS_BORDER.
    ''' </summary>
    Public Const GWL_EXSTYLE As Short = (-20)
    Public Const GWL_HINSTANCE As Short = (-6)
    Public Const GWL_HWNDPARENT As Short = (-8)
    Public Const GWL_ID As Short = (-12)
    Public Const GWL_STYLE As Short = (-16)
    Public Const GWL_USERDATA As Short = (-21)
    Public Const GWL_WNDPROC As Short = (-4)
    Public Const WS_VISIBLE As Integer = &H10000000
    Public Const WS_BORDER As Integer = &H800000
    Public Const EM_GETLINECOUNT As Short = &HBA
    Public Const WM_KEYDOWN As Short = &H100
    Public Const WM_KEYUP As Short = &H101
    Public Const WM_CHAR As Short = &H102
    ''' <summary>
    ''' As a Short, &amp;H8001 is -32767, with the high bit (key down now) and the low bit (pressed
    ''' since the last query) both set. An equality test against a GetAsyncKeyState result therefore
    ''' matches only when both hold.
    ''' </summary>
    Public Const KeyPressed As Short = &H8001S
    Public Const PROCESS_TERMINATE As Short = &H1
    ''' <summary>
    ''' Shown equals Hidden Or WS_VISIBLE, so the two differ only in the visible bit.
    ''' </summary>
    Public Const Hidden As Integer = &H6C80000
    Public Const Shown As Integer = &H16C80000
    ''' <summary>
    ''' Sending WM_SYSCOMMAND with SC_MAXIMIZE as wParam through sendMessage maximizes the target
    ''' window.
    ''' </summary>
    Public Const WM_SYSCOMMAND As Integer = &H112&
    Public Const SC_MAXIMIZE As Integer = &HF030& ' Maximize form

    ''' <summary>
    ''' Two 32-bit fields laid out like the native POINT, as GetCursorPos requires.
    ''' </summary>
    Public Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure


    ''' <summary>
    ''' Always sets SWP_NOMOVE and SWP_NOSIZE, and adds SWP_NOACTIVATE when Activate is False so
    ''' focus stays put. It passes 0 as the insert-after handle when State is True and 1 otherwise;
    ''' SetWindowPos treats these as the top and the bottom of the z-order. A nonzero result
    ''' converts to True.
    ''' </summary>
    Public Function SetTopMostMDI(ByRef AnyForm As Form, Optional ByVal State As Boolean = True, Optional ByVal Activate As Boolean = True) As Boolean
        Dim uFlags As Integer
        Dim hWndFlag As Integer
        uFlags = SWP_NOMOVE Or SWP_NOSIZE
        If Not Activate Then
            uFlags = uFlags Or SWP_NOACTIVATE
        End If
        If State Then
            hWndFlag = 0
        Else
            hWndFlag = 1
        End If
        SetTopMostMDI = SetWindowPos(CInt(AnyForm.Handle.ToInt32), hWndFlag, _
                                  0, 0, 0, 0, uFlags)
    End Function


    ''' <summary>
    ''' The function's own return variable is passed ByRef as lColorRef, so the COLORREF the call
    ''' writes becomes the result. Palette 0 means the default palette, and the call's HRESULT is
    ''' discarded.
    ''' </summary>
    Public Function OleConvertColor(ByVal Color As Integer) As Integer
        OleTranslateColor(Color, 0, OleConvertColor)
    End Function
    ''' <summary>
    ''' Registers the .c2p extension for this executable. The path is built from the application
    ''' directory plus the product name and ".exe", and a backslash is added only when the directory
    ''' does not already end with one.
    ''' </summary>
    Public Sub Assoziieren()
        Dim sPfad As String = My.Application.Info.DirectoryPath
        Dim sAppName As String = My.Application.Info.ProductName
        Dim dt, dtSub As Microsoft.Win32.RegistryKey
        Dim sAPPPfad As String
        If Right(sPfad, 1) = "\" Then
            sAPPPfad = sPfad & sAppName & ".exe"
        Else
            sAPPPfad = sPfad & "\" & sAppName & ".exe"
        End If

        ' The ProgID key's default value is the description shown for the file type. DefaultIcon
        ' points at icon index 1 inside the executable.
        dt = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("GalnoRix File")
        dt.SetValue(Nothing, "GalnoRix User Configuration File")
        dtSub = dt.CreateSubKey("DefaultIcon")
        dtSub.SetValue(Nothing, sAPPPfad & ",1")
        dtSub.Close()

        ' %1 is quoted so a document path containing spaces reaches the program as a single
        ' argument.
        dtSub = dt.CreateSubKey("shell\open\command")
        dtSub.SetValue(Nothing, sAPPPfad & " ""%1""")
        dtSub.Close()
        dt.Close()


        ' The extension's default value must match the ProgID name created above exactly, or the
        ' association is not linked.
        dt = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(".c2p")
        dt.SetValue(Nothing, "GalnoRix File")
        dt.Close()

    End Sub


    '####################################################################################################
    ' API-Sendkeys
    '####################################################################################################
    ' Implement enumerated types, constants, structures

    <StructLayout(LayoutKind.Explicit)> _
    Public Structure HARDWAREINPUT
        ''' <summary>
        ''' Explicit offsets reproduce the native layout: a 32-bit message, then the low and high
        ''' 16-bit halves of its parameter.
        ''' </summary>
        <FieldOffset(0)> Public uMsg As Integer
        <FieldOffset(4)> Public wParamL As Short
        <FieldOffset(6)> Public wParamH As Short
    End Structure

    ''' <summary>
    ''' dwType sits at offset 0 and the three input kinds overlap at offset 4 like the native union.
    ''' Writing one member overwrites the others, and only the member matching dwType is read.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> _
    Public Structure INPUT
        <FieldOffset(0)> Dim dwType As Integer
        <FieldOffset(4)> Dim mouseInput As MOUSEINPUT
        <FieldOffset(4)> Dim keyboardInput As KEYBDINPUT
        <FieldOffset(4)> Dim hardwareInput As HARDWAREINPUT
    End Structure

    <StructLayout(LayoutKind.Explicit)> _
    Public Structure KEYBDINPUT
        ''' <summary>
        ''' wVk holds a virtual-key code. With KEYEVENTF_UNICODE, wVk is 0 and wScan carries a
        ''' UTF-16 character instead.
        ''' </summary>
        <FieldOffset(0)> Public wVk As Short
        <FieldOffset(2)> Public wScan As Short
        <FieldOffset(4)> Public dwFlags As Integer
        <FieldOffset(8)> Public time As Integer
        <FieldOffset(12)> Public dwExtraInfo As IntPtr
    End Structure

    <StructLayout(LayoutKind.Explicit)> _
    Public Structure MOUSEINPUT
        <FieldOffset(0)> Public dx As Integer
        <FieldOffset(4)> Public dy As Integer
        <FieldOffset(8)> Public mouseData As Integer
        <FieldOffset(12)> Public dwFlags As Integer
        <FieldOffset(16)> Public time As Integer
        <FieldOffset(20)> Public dwExtraInfo As IntPtr
    End Structure

    ''' <summary>
    ''' The same union of the three input kinds, starting at offset 0 and without a type tag.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> _
    Public Structure MOUSEKEYBDHARDWAREINPUT
        <FieldOffset(0)> Public mi As MOUSEINPUT
        <FieldOffset(0)> Public ki As KEYBDINPUT
        <FieldOffset(0)> Public hi As HARDWAREINPUT
    End Structure
    ''' <summary>
    ''' Fields follow the native MSG structure order: window, message id, two parameters, time and
    ''' cursor point.
    ''' </summary>
    Public Structure tagMSG
        Dim hwnd As IntPtr
        Dim message As UInteger
        Dim wParam As UInteger
        Dim lParam As Integer
        Dim time As UInteger
        Dim pt As Point
    End Structure

End Module
