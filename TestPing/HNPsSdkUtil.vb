' Wraps a packet-capture SDK's error codes, filter opcodes and Win32 and Winsock entry points for
' a test program, plus an adapter list item. AdapterItem pairs a display name with an integer
' adapter configuration handle. HNGetErrorBox turns an SDK error number into a message box. The
' nested classes only declare native functions. They are meant to be used together: events from
' CreateEventA are waited on with WaitForSingleObject, whose results are compared with the WAIT_
' constants, and are released with CloseHandle.
Imports System.Runtime.InteropServices

''' <summary>
''' Pairs an adapter's description with its integer configuration handle; the parameterless
''' constructor leaves the description empty and the handle zero.
''' </summary>
Public Class AdapterItem

    Private sDescription As String = ""
    Private hCfg As Integer = 0

    Public Sub New()

    End Sub

    Public Sub New(ByVal Description As String, ByVal Cfg As Integer)
        sDescription = Description
        hCfg = Cfg
    End Sub

    Public Property Description() As String
        Get
            Return sDescription
        End Get
        Set(ByVal Value As String)
            sDescription = Value
        End Set
    End Property

    Public Property AdapterConfig() As Integer
        Get
            Return hCfg
        End Get
        Set(ByVal Value As Integer)
            hCfg = Value
        End Set
    End Property

    ''' <summary>
    ''' Returning the description means any control that shows items through ToString lists adapters
    ''' by name while keeping the handle reachable through AdapterConfig.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return sDescription
    End Function


End Class

Module HNPsSdkUtil

    ''' <summary>
    ''' These values are the WaitForSingleObject results declared in KernelWarp, so callers can
    ''' compare its return value against them directly.
    ''' </summary>
    Public Const WAIT_OBJECT_0 As Integer = 0
    Public Const WAIT_ABANDONED As Integer = 128
    Public Const WAIT_TIMEOUT As Integer = 258

    Public Const WM_PKT_RECV As Integer = 291

    ''' <summary>
    ''' AdapterType of an Ethernet adapter (atEthernet).
    ''' </summary>
    Public Enum HNAdapterType_e
        HNADAPTER_LOCAL_TYPE = 0
    End Enum

    ' User filter opcodes, built from HN_BPF_Instructions.
    Public Const USER_FILTER_LD_W_ABS As Short = HN_BPF_Instructions.BPF_LD Or HN_BPF_Instructions.BPF_W Or HN_BPF_Instructions.BPF_ABS
    Public Const USER_FILTER_LD_H_ABS As Short = HN_BPF_Instructions.BPF_LD Or HN_BPF_Instructions.BPF_H Or HN_BPF_Instructions.BPF_ABS
    Public Const USER_FILTER_LD_B_ABS As Short = HN_BPF_Instructions.BPF_LD Or HN_BPF_Instructions.BPF_B Or HN_BPF_Instructions.BPF_ABS
    Public Const USER_FILTER_CMP_JEQ As Short = HN_BPF_Instructions.BPF_JMP Or HN_BPF_Instructions.BPF_JEQ Or HN_BPF_Instructions.BPF_K
    Public Const USER_FILTER_RET As Short = HN_BPF_Instructions.BPF_RET Or HN_BPF_Instructions.BPF_K

    ''' <summary>
    ''' Maps an SDK error number to a message and a title, then shows them in a modal exclamation
    ''' box that blocks the calling thread until it is dismissed.
    ''' </summary>
    Public Sub HNGetErrorBox(ByVal Err As Long)

        Dim strMgs As String
        Dim strTitle As String

        ' Codes 0 to 18 are general SDK errors, 100 to 110 are filter and buffer errors, and 99999
        ' is the general error; code 2 has no case, so it falls to Case Else like any other
        ' unlisted value.
        Select Case Err

            Case 0 'HNERR_OK
                strMgs = "No errors"
                strTitle = "HNERR_OK"

            Case 1 'HNERR_WRONG_OS
                strMgs = "Non supported OS version                  "
                strTitle = "HNERR_WRONG_OS           "

            Case 3 'HNERR_REG_OPEN_ERROR
                strMgs = "Registry key open error                   "
                strTitle = "HNERR_REG_OPEN_ERROR     "

            Case 4 'HNERR_ADDR_ERR
                strMgs = "address access error                      "
                strTitle = "HNERR_ADDR_ERR           "

            Case 5 'HNERR_SIZE_ERR
                strMgs = "bad packet size                           "
                strTitle = "HNERR_SIZE_ERR           "

            Case 6 'HNERR_COUNT_ERR
                strMgs = "bad packets count                         "
                strTitle = "HNERR_COUNT_ERR          "

            Case 7 'HNERR_DRIVER_NOT_LOADED
                strMgs = "Driver not loaded                         "
                strTitle = "HNERR_DRIVER_NOT_LOADED  "

            Case 8 'HNERR_CONTROL_NOT_OPENED
                strMgs = "Conrtrol device not opened                "
                strTitle = "HNERR_CONTROL_NOT_OPENED "

            Case 9 'HNERR_ADAPTER_NOT_OPENED
                strMgs = "No currently opened adapter               "
                strTitle = "HNERR_ADAPTER_NOT_OPENED "

            Case 10 'HNERR_ADAPTER_ALREADY_OPENED
                strMgs = "Adapter was opened already                "
                strTitle = "HNERR_ADAPTER_ALREADY_OPENED"

            Case 11 'HNERR_ADAPTER_OPEN_ERR
                strMgs = "Error opening adapter                     "
                strTitle = "HNERR_ADAPTER_OPEN_ERR   "

            Case 12 'HNERR_ADAPTER_REQ_ERR
                strMgs = "Internal adapter request error            "
                strTitle = "HNERR_ADAPTER_REQ_ERR    "

            Case 13 'HNERR_ADAPTER_LIST_ERR
                strMgs = "Internal adapter list error               "
                strTitle = "HNERR_ADAPTER_LIST_ERR   "

            Case 14 'HNERR_ADAPTER_STATE_ERR
                strMgs = "Internal adapter state error              "
                strTitle = "HNERR_ADAPTER_STATE_ERR  "

            Case 15 'HNERR_ADAPTER_THREAD_ERR
                strMgs = "Internal adapter thread error             "
                strTitle = "HNERR_ADAPTER_THREAD_ERR "

            Case 16 'HNERR_ADAPTER_THREAD_COUNT
                strMgs = "Amount of threads of adapter must less or equal MaxThreadCount"
                strTitle = "HNERR_ADAPTER_THREAD_COUNT"

            Case 17 'HNERR_MEM_ALLOC_ERROR
                strMgs = "Memory allocation error                   "
                strTitle = "HNERR_MEM_ALLOC_ERROR   "

            Case 18 'HNERR_INVALID_HANDLE
                strMgs = "Invalid handle                            "
                strTitle = "HNERR_INVALID_HANDLE    "

            Case 99999 'HNERR_ERROR
                strMgs = "General error                             "
                strTitle = "HNERR_ERROR             "

                '===================================================

            Case 100 'HNERR_FLT_BAD_LEN
                strMgs = "Bad instructions count in filter programm "
                strTitle = "HNERR_FLT_BAD_LEN        "

            Case 101 'HNERR_NO_RET
                strMgs = "No return instruction at the  of filter"
                strTitle = "HNERR_NO_RET             "

            Case 102 'HNERR_WORK_MEM
                strMgs = "Wrong index of work memory cell           "
                strTitle = "HNERR_WORK_MEM           "

            Case 103 'HNERR_JMP_TO_LONG
                strMgs = "Jump too long                             "
                strTitle = "HNERR_JMP_TO_LONG        "

            Case 104 'HNERR_WRONG_INSTRUCTION
                strMgs = "Wrong instruction code                    "
                strTitle = "HNERR_WRONG_INSTRUCTION  "

            Case 105 'HNERR_WRONG_PARAMETER
                strMgs = "Wrong instruction parameter               "
                strTitle = "HNERR_WRONG_PARAMETER    "

            Case 106 'HNERR_NO_PROGRAMM
                strMgs = "No progamm in filter                      "
                strTitle = "HNERR_NO_PROGRAMM        "

            Case 107 'HNERR_LOAD_FILE_ERROR
                strMgs = "No file, bad file (zero len              "
                strTitle = "HNERR_LOAD_FILE_ERROR    "

            Case 108 'HNERR_SAVE_FILE_ERROR
                strMgs = "Can""t write to file" & _
                    "                       "
                strTitle = "HNERR_SAVE_FILE_ERROR    "


            Case 109 'HNERR_BUFFER_TOO_SMALL
                strMgs = "Memory Buffer too small                   "
                strTitle = "HNERR_BUFFER_TOO_SMALL   "

            Case 110 'HNERR_BUFFER_ERROR
                strMgs = "Some error with buffer                    "
                strTitle = "HNERR_BUFFER_ERROR       "


            ' This branch keeps the message box meaningful for codes the table does not list,
            ' instead of showing empty strings.
            Case Else
                strMgs = "Unknown Error !!!"
                strTitle = "Unknown Error"

        End Select

        ' The trailing spaces in many messages and titles are shown as written; nothing here trims
        ' them.
        MsgBox(strMgs, MsgBoxStyle.Exclamation, strTitle)

    End Sub

    ' остальные функции

    Public Function Ptr(<MarshalAs(UnmanagedType.AsAny)> ByVal Ob As Object) As IntPtr
        ' The conversion unboxes Ob, so it succeeds only when Ob already holds an IntPtr; any
        ' other type raises InvalidCastException.
        Return CType(Ob, IntPtr)
    End Function

    Public Function VarPtr(ByVal Ob As Object) As IntPtr
        ' The handle is freed before returning, so the object is not left pinned and the
        ' address holds only until the GC next moves it: use it at once. Alloc with Pinned
        ' throws ArgumentException unless the object is blittable, such as a primitive array.
        Dim hd As GCHandle = GCHandle.Alloc(Ob, GCHandleType.Pinned)
        Dim ptr As IntPtr = hd.AddrOfPinnedObject()
        hd.Free()
        Return ptr
    End Function


    Public Class WinSockWarp

        ''' <summary>
        ''' htons and htonl turn host byte order into network (big-endian) order; on little-endian
        ''' Windows they reverse the bytes, for example 0x0050 becomes 0x5000.
        ''' </summary>
        Public Declare Function htons Lib "ws2_32.dll" (ByVal hostshort As System.Int16) As Int16

        Public Declare Function htonl Lib "ws2_32.dll" (ByVal hostlong As System.Int32) As Int32

        ''' <summary>
        ''' Parses a dotted IPv4 string into a 32-bit address that is already in network byte order,
        ''' so it must not be passed through htonl again.
        ''' </summary>
        Public Declare Function inet_addr Lib "ws2_32.dll" (ByVal cp As String) As Int32

        ''' <summary>
        ''' The returned pointer refers to a buffer owned by Winsock, which the next call reuses, so
        ''' read it at once, for example with Marshal.PtrToStringAnsi.
        ''' </summary>
        Public Declare Auto Function inet_ntoa Lib "wsock32.dll" (ByVal IP As Int32) As IntPtr

    End Class

    Public Class KernelWarp

        ''' <summary>
        ''' Returns an event handle that stays open until it is passed to CloseHandle; a zero IntPtr
        ''' means creation failed, and the name is marshalled as an ANSI string to match the A entry
        ''' point.
        ''' </summary>
        Public Declare Function CreateEventA Lib "kernel32.dll" (ByVal lpEventAttributes As IntPtr, ByVal bManualReset As Boolean, ByVal bInitialState As Boolean, <MarshalAs(UnmanagedType.LPStr)> ByVal lpName As String) As IntPtr

        ' in VB True = -1
        Public Declare Function ResetEvent Lib "kernel32.dll" (ByVal hEvent As IntPtr) As Boolean

        ' in VB True = -1
        Public Declare Function SetEvent Lib "kernel32.dll" (ByVal hEvent As IntPtr) As Boolean

        ' in VB True = -1
        Public Declare Function CloseHandle Lib "kernel32.dll" (ByVal hEvent As IntPtr) As Boolean

        ''' <summary>
        ''' Copies Length bytes from Source to Destination, and overlapping ranges are copied
        ''' correctly; both pointers must stay valid for the whole copy.
        ''' </summary>
        Public Declare Sub RtlMoveMemory Lib "kernel32.dll" (ByVal Destination As IntPtr, ByVal Source As IntPtr, ByVal Length As Integer)

        ''' <summary>
        ''' The parameters follow the native order of destination, length and then fill byte, which
        ''' differs from the usual memset order.
        ''' </summary>
        Public Declare Sub RtlFillMemory Lib "kernel32.dll" (ByVal Destination As IntPtr, ByVal Length As Integer, ByVal Fill As Byte)

        ' 0 - WAIT_OBJECT_0 - The state of the object is signaled.
        ' 128 - WAIT_ABANDONED - The specified object is a mutex object
        ' 258 - WAIT_TIMEOUT - The time-out interval elapsed.
        ' FFFFFFFF - WAIT_FAILED  - The function has failed. To get extended error information, call GetLastError.
        Public Declare Function WaitForSingleObject Lib "kernel32.dll" (ByVal hHandle As IntPtr, ByVal Milliseconds As Integer) As Integer

        Public Declare Function GetCurrentProcessId Lib "kernel32.dll" () As Integer

        ''' <summary>
        ''' The count is returned as a signed Integer, so it turns negative once system uptime
        ''' passes 2^31 milliseconds, about 24.8 days.
        ''' </summary>
        Public Declare Function GetTickCount Lib "kernel32" () As Integer

    End Class

    Public Class User32Warp

        ''' <summary>
        ''' Places the message in the window's queue and returns at once without waiting for it to
        ''' be handled; a nonzero result means the message was queued, and WM_PKT_RECV is a message
        ''' number meant to be sent this way.
        ''' </summary>
        Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    End Class

End Module
