Imports System.Runtime.InteropServices

Public Class CameraWin32Api

    'Messages for Cap callback handlers
    Public Const IDS_CAP_BEGIN As Int32 = 300              ' "Capture Start"
    Public Const IDS_CAP_END As Int32 = 301                ' "Capture End"

    Public Const IDS_CAP_INFO As Int32 = 401               ' "%s"
    Public Const IDS_CAP_OUTOFMEM As Int32 = 402           ' "Out of memory"
    Public Const IDS_CAP_FILEEXISTS As Int32 = 403         ' "File '%s' exists -- overwrite it?"
    Public Const IDS_CAP_ERRORPALOPEN As Int32 = 404       ' "Error opening palette '%s'"
    Public Const IDS_CAP_ERRORPALSAVE As Int32 = 405       ' "Error saving palette '%s'"
    Public Const IDS_CAP_ERRORDIBSAVE As Int32 = 406       ' "Error saving frame '%s'"
    Public Const IDS_CAP_DEFAVIEXT As Int32 = 407          ' "avi"
    Public Const IDS_CAP_DEFPALEXT As Int32 = 408          ' "pal"
    Public Const IDS_CAP_CANTOPEN As Int32 = 409           ' "Cannot open '%s'"
    Public Const IDS_CAP_SEQ_MSGSTART As Int32 = 410       ' "Select OK to start capture\nof video sequence,\nand then press Escape to stop."
    Public Const IDS_CAP_SEQ_MSGSTOP As Int32 = 411        ' "ESCAPE"
    Public Const IDS_CAP_VIDEDITERR As Int32 = 412         ' "Error during save"
    Public Const IDS_CAP_READONLYFILE As Int32 = 413       ' "Can't save to a read-only file"
    Public Const IDS_CAP_WRITEERROR As Int32 = 414         ' "Write error during save.\nDisk may be full."
    Public Const IDS_CAP_NODISKSPACE As Int32 = 415        ' "No disk space to create file of specified length"
    Public Const IDS_CAP_SETFILESIZE As Int32 = 416        ' "Error setting file length."
    Public Const IDS_CAP_SAVEASPERCENT As Int32 = 417      ' "SaveAs: %3ld%% complete"

    Public Const IDS_CAP_DRIVER_ERROR As Int32 = 418       ' "Driver Error';%s"
    Public Const IDS_CAP_WAVE_OPEN_ERROR As Int32 = 419       ' "Wave Device Open Failed"
    Public Const IDS_CAP_WAVE_ALLOC_ERROR As Int32 = 420       ' "Out of Memory For Wave Device"
    Public Const IDS_CAP_WAVE_PREPARE_ERROR As Int32 = 421       ' "Can't Prepare Wave Buffer"
    Public Const IDS_CAP_WAVE_ADD_ERROR As Int32 = 422       ' "Can't Add Wave Buffer"
    Public Const IDS_CAP_WAVE_SIZE_ERROR As Int32 = 423       ' "Tried To Add Too Large A Wave Buffer"
    Public Const IDS_CAP_VIDEO_OPEN_ERROR As Int32 = 424       ' "Video Device Open Failed"
    Public Const IDS_CAP_VIDEO_ALLOC_ERROR As Int32 = 425       ' "Out of Memory For Capture Buffers"
    Public Const IDS_CAP_VIDEO_PREPARE_ERROR As Int32 = 426       ' "Can't Prepare Video Buffer"
    Public Const IDS_CAP_VIDEO_ADD_ERROR As Int32 = 427       ' "Can't Add Video Buffer"
    Public Const IDS_CAP_VIDEO_SIZE_ERROR As Int32 = 428       ' "Tried To Add Too Large A Video Buffer"
    Public Const IDS_CAP_FILE_OPEN_ERROR As Int32 = 429       ' "Can't open file for capture"
    Public Const IDS_CAP_FILE_WRITE_ERROR As Int32 = 430       ' "File Write Failed.  Disk Full?"
    Public Const IDS_CAP_RECORDING_ERROR As Int32 = 431       ' "Data Lost During Recording"
    Public Const IDS_CAP_RECORDING_ERROR2 As Int32 = 432       ' "Data Lost During Recording"
    Public Const IDS_CAP_AVI_INIT_ERROR As Int32 = 433       ' "Couldn't initialize AVI system for saving"
    Public Const IDS_CAP_NO_FRAME_CAP_ERROR As Int32 = 434       ' "No frame captured! Please check your hardware connection and/or settings."
    Public Const IDS_CAP_NO_PALETTE_WARN As Int32 = 435       ' "No palette saved with capture file"
    Public Const IDS_CAP_MCI_CONTROL_ERROR As Int32 = 436       ' "Error accessing VCR control"
    Public Const IDS_CAP_MCI_CANT_STEP_ERROR As Int32 = 437       ' "Error stepping VCR - can't step"
    Public Const IDS_CAP_NO_AUDIO_CAP_ERROR As Int32 = 438       ' "No audio data captured. Make sure you are using the correct audio device, and have set the correct(audio) input volume level."
    Public Const IDS_CAP_AVI_DRAWDIB_ERROR As Int32 = 439       ' "Installable compressor is suggesting an image format that we cannot draw."
    Public Const IDS_CAP_COMPRESSOR_ERROR As Int32 = 440        ' "Can't negotiate image format with installable compressor or ICSeqCompressFrameStart() failed"
    Public Const IDS_CAP_AUDIO_DROP_ERROR As Int32 = 441        ' "Audio Buffers Dropped!\nYour CPU is overloaded, get a faster machine or disable other applications."

    Public Const IDS_CAP_STAT_LIVE_MODE As Int32 = 500 ' "Live window"
    Public Const IDS_CAP_STAT_OVERLAY_MODE As Int32 = 501 ' "Overlay window"
    Public Const IDS_CAP_STAT_CAP_INIT As Int32 = 502 ' "Setting up for capture - please wait <Esc> = CANCEL"
    Public Const IDS_CAP_STAT_CAP_FINI As Int32 = 503 ' "Finished capture, now writing frame %ld"
    Public Const IDS_CAP_STAT_PALETTE_BUILD As Int32 = 504 ' "Building Palette map -- %d percent complete"
    Public Const IDS_CAP_STAT_OPTPAL_BUILD As Int32 = 505 ' "Computing optimal palette -- %d percent complete"
    Public Const IDS_CAP_STAT_I_FRAMES As Int32 = 506 ' "Captured %ld frames"
    Public Const IDS_CAP_STAT_L_FRAMES As Int32 = 507 ' "Dropped %d frames; Captured %ld frames before stopping capture"
    Public Const IDS_CAP_STAT_CAP_L_FRAMES As Int32 = 508 ' "Dropped %d frames; Captured %ld frames before stopping capture: %ld seconds elapsed; %ld bytes used"
    Public Const IDS_CAP_STAT_CAP_AUDIO  As Int32 = 509  ' "Capturing Audio"
    Public Const IDS_CAP_STAT_VIDEOCURRENT As Int32 = 510  ' "Captured %ld frames (%d dropped) %d.%03d sec."
    Public Const IDS_CAP_STAT_VIDEOAUDIO  As Int32 = 511  ' "Captured %ld frames (%d dropped) %d.%03d sec. Audio %d.%03d sec."
    Public Const IDS_CAP_STAT_VIDEOONLY As Int32 = 512 ' "%ld frames"
    Public Const IDS_CAP_STAT_FRAMESDROPPED As Int32 = 513 ' "%ld frames dropped (%d.%03d sec)"

    'Capture Window Constants 
    Public Const WM_USER As Int32 = &H400
    Public Const WS_CHILD As Int32 = &H40000000
    Public Const WS_VISIBLE As Int32 = &H10000000

    'Win32 API Constants for Capture Window
    Public Const WM_CAP_START As Int32 = WM_USER
    ''' <summary>
    ''' These are offsets from WM_USER that the capture window recognizes. Changing any of them
    ''' sends a different message.
    ''' </summary>
    Public Const WM_CAP_GET_CAPSTREAMPTR As Int32 = WM_CAP_START + 1
    Public Const WM_CAP_SET_CALLBACK_ERROR As Int32 = WM_CAP_START + 2
    Public Const WM_CAP_SET_CALLBACK_STATUS As Int32 = WM_CAP_START + 3
    Public Const WM_CAP_SET_CALLBACK_YIELD As Int32 = WM_CAP_START + 4
    Public Const WM_CAP_SET_CALLBACK_FRAME As Int32 = WM_CAP_START + 5
    Public Const WM_CAP_SET_CALLBACK_VIDEOSTREAM As Int32 = WM_CAP_START + 6
    Public Const WM_CAP_SET_CALLBACK_WAVESTREAM As Int32 = WM_CAP_START + 7
    Public Const WM_CAP_GET_USER_DATA As Int32 = WM_CAP_START + 8
    Public Const WM_CAP_SET_USER_DATA As Int32 = WM_CAP_START + 9
    Public Const WM_CAP_DRIVER_CONNECT As Int32 = WM_CAP_START + 10
    Public Const WM_CAP_DRIVER_DISCONNECT As Int32 = WM_CAP_START + 11
    Public Const WM_CAP_DRIVER_GET_NAME As Int32 = WM_CAP_START + 12
    Public Const WM_CAP_DRIVER_GET_VERSION As Int32 = WM_CAP_START + 13
    Public Const WM_CAP_DRIVER_GET_CAPS As Int32 = WM_CAP_START + 14
    Public Const WM_CAP_FILE_SET_CAPTURE_FILE As Int32 = WM_CAP_START + 20
    Public Const WM_CAP_FILE_GET_CAPTURE_FILE As Int32 = WM_CAP_START + 21
    Public Const WM_CAP_FILE_ALLOCATE As Int32 = WM_CAP_START + 22
    Public Const WM_CAP_FILE_SAVEAS As Int32 = WM_CAP_START + 23
    Public Const WM_CAP_FILE_SET_INFOCHUNK As Int32 = WM_CAP_START + 24
    Public Const WM_CAP_FILE_SAVEDIB As Int32 = WM_CAP_START + 25
    Public Const WM_CAP_EDIT_COPY As Int32 = WM_CAP_START + 30
    Public Const WM_CAP_SET_AUDIOFORMAT As Int32 = WM_CAP_START + 35
    Public Const WM_CAP_GET_AUDIOFORMAT As Int32 = WM_CAP_START + 36
    Public Const WM_CAP_DLG_VIDEOFORMAT As Int32 = WM_CAP_START + 41
    Public Const WM_CAP_DLG_VIDEOSOURCE As Int32 = WM_CAP_START + 42
    Public Const WM_CAP_DLG_VIDEODISPLAY As Int32 = WM_CAP_START + 43
    Public Const WM_CAP_GET_VIDEOFORMAT As Int32 = WM_CAP_START + 44
    Public Const WM_CAP_SET_VIDEOFORMAT As Int32 = WM_CAP_START + 45
    Public Const WM_CAP_DLG_VIDEOCOMPRESSION As Int32 = WM_CAP_START + 46
    Public Const WM_CAP_SET_PREVIEW As Int32 = WM_CAP_START + 50
    Public Const WM_CAP_SET_OVERLAY As Int32 = WM_CAP_START + 51
    Public Const WM_CAP_SET_PREVIEWRATE As Int32 = WM_CAP_START + 52
    Public Const WM_CAP_SET_SCALE As Int32 = WM_CAP_START + 53
    Public Const WM_CAP_GET_STATUS As Int32 = WM_CAP_START + 54
    Public Const WM_CAP_SET_SCROLL As Int32 = WM_CAP_START + 55
    Public Const WM_CAP_GRAB_FRAME As Int32 = WM_CAP_START + 60
    Public Const WM_CAP_GRAB_FRAME_NOSTOP As Int32 = WM_CAP_START + 61
    Public Const WM_CAP_SEQUENCE As Int32 = WM_CAP_START + 62
    Public Const WM_CAP_SEQUENCE_NOFILE As Int32 = WM_CAP_START + 63
    Public Const WM_CAP_SET_SEQUENCE_SETUP As Int32 = WM_CAP_START + 64
    Public Const WM_CAP_GET_SEQUENCE_SETUP As Int32 = WM_CAP_START + 65
    Public Const WM_CAP_SET_MCI_DEVICE As Int32 = WM_CAP_START + 66
    Public Const WM_CAP_GET_MCI_DEVICE As Int32 = WM_CAP_START + 67
    Public Const WM_CAP_STOP As Int32 = WM_CAP_START + 68
    Public Const WM_CAP_ABORT As Int32 = WM_CAP_START + 69
    Public Const WM_CAP_SINGLE_FRAME_OPEN As Int32 = WM_CAP_START + 70
    Public Const WM_CAP_SINGLE_FRAME_CLOSE As Int32 = WM_CAP_START + 71
    Public Const WM_CAP_SINGLE_FRAME As Int32 = WM_CAP_START + 72
    Public Const WM_CAP_PAL_OPEN As Int32 = WM_CAP_START + 80
    Public Const WM_CAP_PAL_SAVE As Int32 = WM_CAP_START + 81
    Public Const WM_CAP_PAL_PASTE As Int32 = WM_CAP_START + 82
    Public Const WM_CAP_PAL_AUTOCREATE As Int32 = WM_CAP_START + 83
    Public Const WM_CAP_PAL_MANUALCREATE As Int32 = WM_CAP_START + 84

    'Constants used when sending Win32 API messages
    Public Const SMTO_NORMAL As Int32 = &H0
    Public Const SMTO_BLOCK As Int32 = &H1
    Public Const SMTO_ABORTIFHUNG As Int32 = &H2
    Public Const SMTO_NOTIMEOUTIFNOTHUNG As Int32 = &H8
    Public Const SMTO_ERRORONEXIT As Int32 = &H20


    'User Defined Win32 API related type structures
    Public Structure DEVICE
        Public Name As String
        Public Version As String
    End Structure

#Region "Structures"
    Public Structure VIDEOHEADER
        Dim lpData As IntPtr 'LPBYTE 
        Dim dwBufferLength As UInt32
        Dim dwBytesUsed As UInt32
        Dim dwTimeCaptured As UInt32
        Dim dwUser As UInt32
        Dim dwFlags As UInt32
        <MarshalAs(UnmanagedType.SafeArray)> Dim dwReserved() As [Byte]
    End Structure

    Public Structure tagCapDriverCaps
        Dim wDeviceIndex As UInteger
        Dim fHasOverlay As UInteger
        Dim fHasDlgVideoSource As UInteger
        Dim fHasDlgVideoFormat As UInteger
        Dim fHasDlgVideoDisplay As UInteger
        Dim fCaptureInitialized As UInteger
        Dim fDriverSuppliesPalettes As UInteger
        Dim hVideoIn As UInteger
        Dim hVideoOut As UInteger
        Dim hVideoExtIn As UInteger
        Dim hVideoExtOut As UInteger
    End Structure

    ''' <summary>
    ''' The sequential layout must match what the capture window writes, so field order and sizes
    ''' cannot change.
    ''' </summary>
    Public Structure tagCapStatus
        Dim uiImageWidth As UInteger
        Dim uiImageHeight As UInteger
        Dim fLiveWindow As Boolean
        Dim fOverlayWindow As Boolean
        Dim fScale As Boolean
        Dim ptScroll As POINTAPI
        Dim fUsingDefaultPalette As Boolean
        Dim fAudioHardware As Boolean
        Dim fCapFileExists As Boolean
        Dim dwCurrentVideoFrame As UInt32
        Dim dwCurrentVideoFramesDropped As UInt32
        Dim dwCurrentWaveSamples As UInt32
        Dim dwCurrentTimeElapsedMS As UInt32
        Dim hPalCurrent As UInt32
        Dim fCapturingNow As Boolean
        Dim dwReturn As UInt32
        Dim wNumVideoAllocated As UInteger
        Dim wNumAudioAllocated As UInteger
    End Structure


    Public Structure tagCaptureParms
        Dim dwRequestMicroSecPerFrame As UInt32
        Dim fMakeUserHitOKToCapture As UInt32
        Dim wPercentDropForError As UInt32
        Dim fYield As UInt32
        Dim dwIndexSize As UInt32
        Dim wChunkGranularity As UInt32
        Dim fUsingDOSMemory As UInt32
        Dim wNumVideoRequested As UInt32
        Dim fCaptureAudio As UInt32
        Dim wNumAudioRequested As UInt32
        Dim vKeyAbort As UInt32
        Dim fAbortLeftMouse As UInt32
        Dim fAbortRightMouse As UInt32
        Dim fLimitEnabled As UInt32
        Dim wTimeLimit As UInt32
        Dim fMCIControl As UInt32
        Dim fStepMCIDevice As UInt32
        Dim dwMCIStartTime As UInt32
        Dim dwMCIStopTime As UInt32
        Dim fStepCaptureAt2x As UInt32
        Dim wStepCaptureAverageFrames As UInt32
        Dim dwAudioBufferSize As UInt32
        Dim fDisableWriteCache As UInt32
    End Structure


    Public Structure tagCapInfoChunk
        Dim fccInfoID As String 'FOURCC 
        Dim lpData As UInt32 
        Dim cbData As UInt32
    End Structure


    ''' <summary>
    ''' The fields follow the native layout in order, 40 bytes in total. Reordering or retyping them
    ''' shifts every later field.
    ''' </summary>
    Public Structure BITMAPINFOHEADER
        Dim biSize As Int32
        Dim biWidth As Int32
        Dim biHeight As Int32
        Dim biPlanes As UInt16
        Dim biBitCount As UInt16
        Dim biCompression As UInt32
        Dim biSizeImage As UInt32
        Dim biXPelsPerMeter As Int32
        Dim biYPelsPerMeter As Int32
        Dim biClrUsed As UInt32
        Dim biClrImportant As UInt32
    End Structure
    Public Structure BITMAPINFO
        Dim bmiHeader As BITMAPINFOHEADER
        Dim bmiColors As Int32
    End Structure
    Public Structure POINTAPI
        Dim X As Int32
        Dim Y As Int32
    End Structure
#End Region

    'User Defined callback function signature
    Public Delegate Sub CallBackDelegate(ByVal hwnd As IntPtr, ByRef hdr As VIDEOHEADER)

    'Win32 API import related functions and subroutines
    Private Declare Auto Function capCreateCaptureWindow Lib "avicap32.dll" _
    Alias "capCreateCaptureWindow" ( _
    ByVal lpszWindowName As String, _
    ByVal dwStyle As Integer, _
    ByVal x As Integer, _
    ByVal y As Integer, _
    ByVal nWidth As Integer, _
    ByVal nHeight As Integer, _
    ByVal hWnd As IntPtr, _
    ByVal nID As Integer) As IntPtr

    ''' <summary>
    ''' Returns False when no driver is installed at the given index.
    ''' </summary>
    <DllImport("avicap32.dll", EntryPoint:="capGetDriverDescription")> _
    Private Shared Function capGetDriverDescription( _
    ByVal wDriverIndex As Int32, _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszName As String, _
    ByVal cbName As Int32, _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszVer As String, _
    ByVal cbVer As Int32) As Boolean
    End Function

    Public Declare Auto Function SendMessage Lib "user32" _
    Alias "SendMessageA" ( _
    ByVal hwnd As IntPtr, _
    ByVal uMsg As Int32, _
    ByVal wParam As Int32, _
    ByVal lParam As Int32) As Int32

    Public Declare Function SendMessageTimeout Lib "user32" Alias "SendMessageTimeoutA" ( _
    ByVal hwnd As IntPtr, _
    ByVal uMsg As Int32, _
    ByVal wParam As Int32, _
    ByVal lParam As Int32, _
    ByVal fuFlags As Int32, _
    ByVal uTimeout As Int32, _
    ByVal lpdwResult As Int32) As Int32

    Public Declare Auto Function PostMessage Lib "user32" _
    Alias "PostMessage" ( _
    ByVal hwnd As IntPtr, _
    ByVal uMsg As Int32, _
    ByVal wParam As Int32, _
    ByVal lParam As Int32) As Int32

    ''' <summary>
    ''' The delegate becomes a native function pointer. The caller must keep a reference to it for
    ''' as long as the capture window may call it, or it can be garbage collected.
    ''' </summary>
    Public Declare Function SendHeaderMessage Lib "user32" Alias "SendMessageA" ( _
    ByVal hwnd As IntPtr, _
    ByVal wMsg As Int32, _
    ByVal wParam As Int32, _
    ByVal lParam As CallBackDelegate) As Int32

    Public Declare Function SendHeaderMessageTimeout Lib "user32" Alias "SendMessageTimeoutA" ( _
   ByVal hwnd As IntPtr, _
   ByVal wMsg As Int32, _
   ByVal wParam As Int32, _
   ByVal lParam As CallBackDelegate, _
   ByVal fuFlags As Int32, _
   ByVal uTimeout As Int32, _
   ByVal lpdwResult As Int32) As Int32

    Public Declare Function PostHeaderMessage Lib "user32" Alias "PostMessage" ( _
    ByVal hwnd As IntPtr, _
    ByVal wMsg As Int32, _
    ByVal wParam As Int32, _
    ByVal lParam As CallBackDelegate) As Int32

    Public Declare Function SendBitmapMessage Lib "user32" Alias "SendMessageA" ( _
    ByVal hwnd As IntPtr, _
    ByVal wMsg As Int32, _
    ByVal wParam As Int32, _
    ByRef lParam As BITMAPINFO) As Int32

    Public Declare Function SendBitmapMessageTimeout Lib "user32" Alias "SendMessageTimeoutA" ( _
    ByVal hwnd As IntPtr, _
    ByVal wMsg As Int32, _
    ByVal wParam As Int32, _
    ByRef lParam As BITMAPINFO, _
    ByVal fuFlags As Int32, _
    ByVal uTimeout As Int32, _
    ByVal lpdwResult As Int32) As Int32

    Private Declare Function DestroyWindow Lib "user32" (ByVal hwnd As IntPtr) As Boolean

    'User Defined variables
    Private _hwnd As IntPtr
    Private _width As Integer
    Private _height As Integer
    Private m_devices As New List(Of DEVICE)(10)
    Private Const Frames As Int32 = 42


    ''' <summary>
    ''' The capture window is placed at the top-left of its parent.
    ''' </summary>
    Private x As Integer = 0
    Private y As Integer = 0


    Private MyCameraID As Int32
    Private MyHandle As IntPtr

    Public MyWidth As Integer
    Public MyHight As Integer

    Public MyDevices() As DEVICE

    ''' <summary>
    ''' Reading Handle forces the form's window to be created without showing it, so the capture
    ''' window has a hidden parent to live in.
    ''' </summary>
    Public Sub New()
        Dim o As New Form
        _hwnd = o.Handle
        ' The capture window takes the form's default size, so the frame copied later is drawn at
        ' that size, and scaling is turned on below.
        _width = o.Width
        _height = o.Height
        PopulateDevicesList()
        ' This is a snapshot taken once at construction. GetDevices returns a new copy on each
        ' call.
        MyDevices = m_devices.ToArray
    End Sub

    Public Function GetCaptureHandle(ByVal Optional CameraID As Int32 = 0) As IntPtr

        MyCameraID = CameraID
        ' WS_CHILD is needed because a parent handle is given, and the camera ID doubles as the
        ' child window ID.
        Dim mDriverHandle As IntPtr = capCreateCaptureWindow("CaptureWindow", WS_VISIBLE Or WS_CHILD, x, y, _width, _height, _hwnd, MyCameraID)

        Dim addOn As Int32 = 0
        addOn = SendMessage(mDriverHandle, WM_CAP_DRIVER_CONNECT, MyCameraID, 0)
        addOn += SendMessage(mDriverHandle, WM_CAP_SET_SCALE, 1, 0)
        ' The wParam here is milliseconds between preview frames: 1000 / 42 is about 24 frames per
        ' second.
        addOn += SendMessage(mDriverHandle, WM_CAP_SET_PREVIEWRATE, Frames, 0)
        addOn += SendMessage(mDriverHandle, WM_CAP_SET_OVERLAY, 1, 0)
        addOn += SendMessage(mDriverHandle, WM_CAP_SET_PREVIEW, 1, 0)


        ' Each of the five messages returns nonzero on success, so with results of 1 the sum must
        ' exceed 3, meaning at least four must succeed. On failure MyHandle keeps its earlier
        ' value.
        If Not mDriverHandle.Equals(IntPtr.Zero) And addOn > 3 Then
            If Not MyHandle.Equals(IntPtr.Zero) Then DestroyWindow(MyHandle)
            MyHandle = mDriverHandle
            Return mDriverHandle
        Else
            If Not mDriverHandle.Equals(IntPtr.Zero) Then DestroyWindow(mDriverHandle)
            Return IntPtr.Zero
        End If

    End Function

    Public Function GetVideoFormat(ByVal hwnd As IntPtr) As BITMAPINFOHEADER
        Dim myret As New BITMAPINFOHEADER
        Dim binfo As New BITMAPINFO
        Dim binfosize As Int32 = Runtime.InteropServices.Marshal.SizeOf(GetType(BITMAPINFOHEADER))
        ' The driver reads biSize to learn which header layout the caller expects, so it is set
        ' before sending.
        binfo.bmiHeader.biSize = binfosize
        ' wParam tells the driver how many bytes it may write. Here that is 40, the header size,
        ' so only bmiHeader is filled and bmiColors stays 0.
        SendBitmapMessage(hwnd, WM_CAP_GET_VIDEOFORMAT, binfosize, binfo)
        myret = binfo.bmiHeader
        Return myret
    End Function

    Public Function My_Device(ByVal index As Integer) As DEVICE
        ' The index is a list position. It equals the driver index passed to GetCaptureHandle only
        ' when no lower driver index was empty.
        Return m_devices(index)
    End Function

    ''' <summary>
    ''' Each read replaces whatever the user had on the clipboard.
    ''' </summary>
    Public ReadOnly Property GetImage As Image
        Get
            Return SetCurrentImageToClipBoard()
        End Get
    End Property

    Private Function SetCurrentImageToClipBoard() As Image
        Try
            ' The clipboard is cleared first so that a failed copy returns Nothing rather than an
            ' older image left there.
            My.Computer.Clipboard.Clear()
            ' GetHandle is IntPtr.Zero until GetCaptureHandle has succeeded, so the copy has no
            ' window to read from before that.
            SendMessage(GetHandle, WM_CAP_EDIT_COPY, 0, 0)
            Dim bmp As Image = My.Computer.Clipboard.GetImage
            If Not bmp Is Nothing Then _
             Return bmp
            Return Nothing
        Catch
            Return Nothing
        End Try
    End Function

    Public ReadOnly Property GetHandle As IntPtr
        Get
            Return MyHandle
        End Get
    End Property

    Public ReadOnly Property GetCameraId As Int32
        Get
            Return MyCameraID
        End Get
    End Property

    Public ReadOnly Property GetDevices As DEVICE()
        Get
            Return m_devices.ToArray
        End Get
    End Property

    Public Sub DisposeConnection()
        Try
            ' Only the driver link is dropped; MyHandle and MyCameraID keep their values. Errors
            ' are ignored so that shutdown can continue.
            Dim RetValue As Int32 = SendMessage(GetHandle, WM_CAP_DRIVER_DISCONNECT, MyCameraID, 0)
            System.Console.WriteLine("Disconnected: " & RetValue.ToString)
        Catch
        End Try
    End Sub

    Private Sub PopulateDevicesList()

        Dim DeviceName As String = "".PadRight(100)
        Dim DeviceVersion As String = "".PadRight(100)
        Dim DeviceIndex As Int32 = 0

        ' Driver indexes 0 to 9 are probed, which matches the initial capacity of m_devices. An
        ' empty index is skipped, so list positions close up.
        While DeviceIndex < 10

            ' The buffers are padded again on every pass because the previous pass trimmed them,
            ' and the API may write up to the 100 characters given in cbName.
            DeviceName = "".PadRight(100)
            DeviceVersion = "".PadRight(100)
            If capGetDriverDescription(DeviceIndex, DeviceName, 100, DeviceVersion, 100) Then
                ' The API writes a null-terminated string into the padded buffer; everything from
                ' the first null onward is padding and is cut off.
                DeviceName = Left(DeviceName, InStr(1, DeviceName, vbNullChar) - 1)
                DeviceVersion = Left(DeviceVersion, InStr(1, DeviceVersion, vbNullChar) - 1)
                Dim _device As New DEVICE
                _device.Name = DeviceName
                _device.Version = DeviceVersion
                m_devices.Add(_device)
            End If

            DeviceIndex = DeviceIndex + 1
        End While

    End Sub

End Class
