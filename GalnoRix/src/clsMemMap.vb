' Creates or opens a named shared memory section backed by the paging file, maps a view of it into
' this process, and offers typed reads and writes at byte offsets so that processes using the same
' name can exchange data. The constructor does all the setup and records in IsNew whether the
' section already existed, and close unmaps the view and releases the handle once. The numeric
' accessors go through mapPointer, while the string and array accessors add the offset to
' mapAddress; both point at the start of the view. interLock and interUnlock build a cross-process
' lock from a 4-byte slot in the shared memory that holds the owner's process ID, and a lock left
' by a process that no longer exists is reclaimed after repeated failed attempts.
Imports System.Runtime.InteropServices

Public Class clsMemMap
    Private Declare Function CreateFileMapping Lib "kernel32" Alias "CreateFileMappingA" _
       (ByVal hFile As IntPtr, ByVal lpFileMappigAttributes As IntPtr, ByVal flProtect As Integer, _
        ByVal dwMaximumSizeHigh As Integer, ByVal dwMaximumSizeLow As Integer, ByVal lpName As String) As IntPtr

    ''' <summary>
    ''' A byte count of zero maps the whole section, which the constructor relies on.
    ''' </summary>
    Private Declare Function MapViewOfFile Lib "kernel32" (ByVal hFileMappingObject As IntPtr, ByVal dwDesiredAccess As Int32, ByVal dwFileOffsetHigh As Int32, ByVal dwFileOffsetLow As Int32, ByVal dwNumberOfBytesToMap As IntPtr) As IntPtr

#Region "映射函数声明"
    Private Declare Function unMapViewOfFile Lib "kernel32" Alias "UnmapViewOfFile" (ByVal Address As IntPtr) As Int32
    Private Declare Function OpenFileMapping Lib "kernel32" Alias "OpenFileMappingA" _
    (ByVal dwDesiredAccess As Int32, ByVal bInheritHandle As Int32, ByVal lpName As String) As IntPtr
#End Region

#Region "错误函数声明"
    Const ERROR_ALREADY_EXISTS As Integer = 183
    Private Declare Function GetLastError Lib "kernel32" () As Int32
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Int32
#End Region

#Region "同步函数声明"
    Private Declare Function CreateMutex Lib "kernel32" Alias "CreateMutexA" _
    (ByVal lpMutexAttributes As IntPtr, ByVal bInitialOwner As Int32, ByVal lpName As String) As IntPtr
    Private Declare Function ReleaseMutex Lib "kernel32" (ByVal hMutex As IntPtr) As Int32
    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As IntPtr, ByVal dwMilliseconds As Int32) As Int32
    Private Declare Function InterlockedExchange Lib "kernel32" (ByVal Target As IntPtr, ByVal Value As Int32) As Int32
    ''' <summary>
    ''' Atomically stores Value at Target only if Target equals Comperand, and returns the value
    ''' that was there before; interLock depends on that return value.
    ''' </summary>
    Private Declare Function InterlockedCompareExchange Lib "kernel32" (ByVal Target As IntPtr, ByVal Value As Int32, ByVal Comperand As Int32) As Int32
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Int32)
#End Region

#Region "内存保护常数定义"
    Const PAGE_NOACCESS As Int32 = &H1
    Const PAGE_READONLY As Int32 = &H2
    Const PAGE_READWRITE As Int32 = &H4
    Const PAGE_WRITECOPY As Int32 = &H8
    Const PAGE_EXECUTE As Int32 = &H10
    Const PAGE_EXECUTE_READ As Int32 = &H20
    Const PAGE_EXECUTE_READWRITE As Int32 = &H40
    Const PAGE_EXECUTE_WRITECOPY As Int32 = &H80
    Const PAGE_GUARD As Int32 = &H100
    Const PAGE_NOCACHE As Int32 = &H200
    Const PAGE_WRITECOMBINE As Int32 = &H400
#End Region

#Region "内存分配常数定义"
    Const MEM_COMMIT As Int32 = &H1000
    Const MEM_RESERVE As Int32 = &H2000
    Const MEM_DECOMMIT As Int32 = &H4000
    Const MEM_RELEASE As Int32 = &H8000
    Const MEM_FREE As Int32 = &H10000
    Const MEM_PRIVATE As Int32 = &H20000
    Const MEM_MAPPED As Int32 = &H40000
    Const MEM_RESET As Int32 = &H80000
    Const MEM_TOP_DOWN As Int32 = &H100000
    Const MEM_WRITE_WATCH As Int32 = &H200000
    Const MEM_PHYSICAL As Int32 = &H400000
    Const MEM_LARGE_PAGES As Int32 = &H20000000
    Const MEM_4MB_PAGES As Int32 = &H80000000
#End Region

#Region "段类型定义"
    Const SEC_FILE As Int32 = &H800000
    Const SEC_IMAGE As Int32 = &H1000000
    Const SEC_RESERVE As Int32 = &H4000000
    Const SEC_COMMIT As Int32 = &H8000000
    Const SEC_NOCACHE As Int32 = &H10000000
    Const MEM_IMAGE As Int32 = (SEC_IMAGE)
#End Region

#Region "映射对象访问类型定义"
    Const FILE_MAP_WRITE As Int32 = &H2
    Const SECTION_MAP_WRITE As Int32 = &H2
    Const SECTION_MAP_READ As Int32 = &H4
#End Region

#Region "一些常数"
    Const INFINITE As Int32 = &HFFFF       '同步函数等待常数
#End Region

    Public ReadOnly mapName As String
    Private mapHandle As IntPtr
    Public ReadOnly mapAddress As IntPtr
    Private mapPointer As IntPtr
    ''' <summary>
    ''' Current process ID, written into a lock slot to mark this process as the owner.
    ''' </summary>
    Private PID As Integer
    Public ReadOnly mapSize As Int32
    ''' <summary>
    ''' True when this constructor created the section, false when the name was already in use, so a
    ''' caller can tell whether the contents still need setting up.
    ''' </summary>
    Public ReadOnly IsNew As Boolean = True

    Public Enum LockTypeEnum
        SPIN_LOCK = 1
        SLEEP_LOCK = 2
    End Enum

    ''' <summary>
    ''' SLEEP_LOCK gives up the time slice between failed lock attempts; SPIN_LOCK retries at once.
    ''' </summary>
    Public LockType As LockTypeEnum = LockTypeEnum.SLEEP_LOCK
    Private closed As Boolean = False

    Public Sub New(ByVal Name As String, ByVal Size As Int32)
        Dim temp As String = "Global/" + Name
        PID = Process.GetCurrentProcess.Id

        ' A file handle of -1 backs the section with the paging file, and the high size word is 0,
        ' so Size is the whole byte count. If a section with this name already exists, its handle
        ' is returned and Size is not applied to it.
        mapHandle = CreateFileMapping(-1, IntPtr.Zero, PAGE_READWRITE, 0, Size, temp)

        If mapHandle = IntPtr.Zero Then
            Throw New Exception("FileMapping:" & Name & " error:" & GetLastError.ToString)
        End If

        ' Read straight after CreateFileMapping: a successful call that leaves error 183 opened an
        ' existing section rather than creating one.
        If Marshal.GetLastWin32Error() = ERROR_ALREADY_EXISTS Then
            IsNew = False
        End If

        mapSize = Size
        mapName = Name

        ' Maps the whole section from offset 0 with write access. If this fails, the mapping
        ' handle is closed before throwing so that no handle stays open.
        mapAddress = MapViewOfFile(mapHandle, SECTION_MAP_WRITE, 0, 0, IntPtr.Zero)
        If mapAddress = IntPtr.Zero Then
            CloseHandle(mapHandle)
            Throw New Exception("MapViewOfFile error:" & GetLastError.ToString)
        End If
        mapPointer = mapAddress
    End Sub

    ''' <summary>
    ''' The closed flag makes repeated calls do nothing. Afterwards the typed read and write
    ''' methods, which use mapPointer, must not be called.
    ''' </summary>
    Public Sub close()
        If closed Then
            Return
        End If
        unMapViewOfFile(mapAddress)
        CloseHandle(mapHandle)
        mapPointer = Nothing
        closed = True
    End Sub

    ''' <summary>
    ''' The lock is a 32-bit value at byte offset: 0 means free, and any other value is the owner's
    ''' process ID. Every process using this name must agree on the slot, and the slot must start at
    ''' 0. A process that already holds the lock and calls again keeps retrying, because the slot is
    ''' not 0.
    ''' </summary>
    Public Sub interLock(ByVal offset As Integer)
        Dim count As Integer
        Dim temp As Integer
        While True
            ' Puts PID into the slot only if it holds 0. A return of 0 means this call took the
            ' lock; any other return is the current owner's ID.
            temp = InterlockedCompareExchange(mapAddress + offset, PID, 0)
            If temp = 0 Then
                Exit While
            End If
            If LockType = LockTypeEnum.SLEEP_LOCK Then
                Sleep(0)
            End If
            count += 1
            ' After every 1000 failed attempts, checks whether the owner process still exists;
            ' GetProcessById throws when it does not.
            If count > 1000 Then
                count = 0
                Try
                    temp = Process.GetProcessById(temp).Id
                Catch ex As Exception
                    ' Clears the slot only if it still holds the dead owner's ID, so a lock that a
                    ' live process took in the meantime is left alone; the next pass of the loop
                    ' then tries to take it.
                    InterlockedCompareExchange(mapAddress + offset, 0, temp)
                End Try
            End If
        End While
    End Sub

    ''' <summary>
    ''' Stores 0 in the slot used by interLock, after which the next compare-exchange in any process
    ''' can succeed.
    ''' </summary>
    Public Sub interUnlock(ByVal offset As Integer)
        writeInt32(offset, 0)
    End Sub

    ''' <summary>
    ''' Assignments are discarded; the address is fixed by the constructor.
    ''' </summary>
    Public Property memAddress() As IntPtr
        Get
            Return mapAddress
        End Get
        Set(ByVal Value As IntPtr)

        End Set
    End Property

    ''' <summary>
    ''' Offsets are in bytes from the start of the view, and offset plus the width of the value must
    ''' stay within the mapped size.
    ''' </summary>
    Public Function readInt32(ByVal offset As Int32) As Int32
        Return Marshal.ReadInt32(mapPointer, offset)
    End Function

    Public Sub writeInt32(ByVal offset As Int32, ByVal value As Int32)
        Marshal.WriteInt32(mapPointer, offset, value)
    End Sub

    Public Function readInt64(ByVal offset As Int32) As Int64
        Return Marshal.ReadInt64(mapPointer, offset)
    End Function

    Public Sub writeInt64(ByVal offset As Int32, ByVal value As Int64)
        Marshal.WriteInt64(mapPointer, offset, value)
    End Sub

    Public Function readInt16(ByVal offset As Int32) As Int16
        Return Marshal.ReadInt16(mapPointer, offset)
    End Function
    Public Sub writeInt16(ByVal offset As Int32, ByVal value As Int16)
        Marshal.WriteInt16(mapPointer, offset, value)
    End Sub

    Public Function readByte(ByVal offset As Int32) As Byte
        Return Marshal.ReadByte(mapPointer, offset)
    End Function
    Public Sub writeByte(ByVal offset As Int32, ByVal value As Byte)
        Marshal.WriteByte(mapPointer, offset, value)
    End Sub

    ''' <summary>
    ''' Writes a 4-byte character count at offset, followed by the characters as 2-byte units. For
    ''' example, "abc" at offset 8 puts 3 in bytes 8–11 and the text in bytes 12–17; readStringAuto
    ''' reads this layout back.
    ''' </summary>
    Public Sub writeStringAuto(ByVal offset As Int32, ByVal value As String)
        writeInt32(offset, value.Length)
        Marshal.Copy(value.ToCharArray(), 0, mapAddress + offset + 4, value.Length)
    End Sub

    ''' <summary>
    ''' Writes only the characters, 2 bytes each, with no count and no terminator, so the reader
    ''' must pass the count to readString.
    ''' </summary>
    Public Sub writeString(ByVal offset As Int32, ByVal value As String)
        Marshal.Copy(value.ToCharArray(), 0, mapAddress + offset, value.Length)
    End Sub

    ''' <summary>
    ''' size is a number of characters, not bytes.
    ''' </summary>
    Public Function readString(ByVal offset As Int32, ByVal size As Int32) As String
        Return Marshal.PtrToStringAuto(mapAddress + offset, size)
    End Function

    ''' <summary>
    ''' Reads the count written by writeStringAuto, then that many characters starting 4 bytes
    ''' further on.
    ''' </summary>
    Public Function readStringAuto(ByVal offset As Int32) As String
        Dim size As Int32 = readInt32(offset)
        Return Marshal.PtrToStringAuto(mapAddress + offset + 4, size)
    End Function

    Public Sub writeIntArray(ByVal offset As Int32, ByVal intArray As Int32())
        Marshal.Copy(intArray, 0, mapAddress + offset, intArray.Length)
    End Sub

    ''' <summary>
    ''' size is a number of elements, so 3 copies 12 bytes; a size of 0 gives an empty array.
    ''' </summary>
    Public Function readIntArray(ByVal offset As Int32, ByVal size As Int32) As Int32()
        Dim tmp(size - 1) As Int32

        Marshal.Copy(mapAddress + offset, tmp, 0, size)

        Return tmp
    End Function

End Class
