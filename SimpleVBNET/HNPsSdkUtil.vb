Imports System.Runtime.InteropServices
Imports HNPSSDK_XLib

Module HNPsSdkUtil

    ''' <summary>
    ''' Shows a blocking warning for every code, including 0, so callers that want no dialog on
    ''' success must check the code first. s1 becomes the message text and s2 the title.
    ''' </summary>
    Public Sub HNGetErrorBox(ByVal Err As Long)
        Dim s1 As String
        Dim s2 As String

        ' Codes not listed here, such as 2 or anything from 19 to 99, fall through to Case Else.
        Select Case Err
            Case 0
                s1 = "No errors"
                s2 = "HNERR_OK"
            Case 1
                s1 = "Non supported OS version                  "
                s2 = "HNERR_WRONG_OS           "
            Case 3
                s1 = "Registry key open error                   "
                s2 = "HNERR_REG_OPEN_ERROR     "
            Case 4
                s1 = "address access error                      "
                s2 = "HNERR_ADDR_ERR           "
            Case 5
                s1 = "bad packet size                           "
                s2 = "HNERR_SIZE_ERR           "
            Case 6
                s1 = "bad packets count                         "
                s2 = "HNERR_COUNT_ERR          "
            Case 7
                s1 = "Driver not loaded                         "
                s2 = "HNERR_DRIVER_NOT_LOADED  "
            Case 8
                s1 = "Conrtrol device not opened                "
                s2 = "HNERR_CONTROL_NOT_OPENED "
            Case 9
                s1 = "No currently opened adapter               "
                s2 = "HNERR_ADAPTER_NOT_OPENED "
            Case 10
                s1 = "Adapter was opened already                "
                s2 = "HNERR_ADAPTER_ALREADY_OPENED"
            Case 11
                s1 = "Error opening adapter                     "
                s2 = "HNERR_ADAPTER_OPEN_ERR   "
            Case 12
                s1 = "Internal adapter request error            "
                s2 = "HNERR_ADAPTER_REQ_ERR    "
            Case 13
                s1 = "Internal adapter list error               "
                s2 = "HNERR_ADAPTER_LIST_ERR   "
            Case 14
                s1 = "Internal adapter state error              "
                s2 = "HNERR_ADAPTER_STATE_ERR  "
            Case 15
                s1 = "Internal adapter thread error             "
                s2 = "HNERR_ADAPTER_THREAD_ERR "
            Case 16
                s1 = "Amount of threads of adapter must less or equal MaxThreadCount"
                s2 = "HNERR_ADAPTER_THREAD_COUNT"
            Case 17
                s1 = "Memory allocation error                   "
                s2 = "HNERR_MEM_ALLOC_ERROR   "
            Case 18
                s1 = "Invalid handle                            "
                s2 = "HNERR_INVALID_HANDLE    "

            ' Every case value is distinct, so 99999 sitting among the smaller codes changes
            ' nothing about which case matches.
            Case 99999
                s1 = "General error                             "
                s2 = "HNERR_ERROR             "
            Case 100
                s1 = "Bad instructions count in filter programm "
                s2 = "HNERR_FLT_BAD_LEN        "
            Case 101
                s1 = "No return instruction at the  of filter"
                s2 = "HNERR_NO_RET             "
            Case 102
                s1 = "Wrong index of work memory cell           "
                s2 = "HNERR_WORK_MEM           "
            Case 103
                s1 = "Jump too long                             "
                s2 = "HNERR_JMP_TO_LONG        "
            Case 104
                s1 = "Wrong instruction code                    "
                s2 = "HNERR_WRONG_INSTRUCTION  "
            Case 105
                s1 = "Wrong instruction parameter               "
                s2 = "HNERR_WRONG_PARAMETER    "
            Case 106
                s1 = "No progamm in filter                      "
                s2 = "HNERR_NO_PROGRAMM        "
            Case 107
                s1 = "No file, bad file (zero len              "
                s2 = "HNERR_LOAD_FILE_ERROR    "
            Case 108
                s1 = "Can""t write to file                       "
                s2 = "HNERR_SAVE_FILE_ERROR    "
            Case 109
                s1 = "Memory Buffer too small                   "
                s2 = "HNERR_BUFFER_TOO_SMALL   "
            Case 110
                s1 = "Some error with buffer                    "
                s2 = "HNERR_BUFFER_ERROR       "

            ' Every path assigns both strings, so the dialog never receives an unset text or
            ' title.
            Case Else
                s1 = "Unknown Error !!!"
                s2 = "Unknown Error"
        End Select

        ' The style flags are separate bits, so adding them equals Or-ing them: ApplicationModal 0
        ' + OKOnly 0 + Exclamation 48 gives 48. MsgBox returns only after the user presses OK.
        MsgBox(s1, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OKOnly +
               MsgBoxStyle.Exclamation, s2)

    End Sub
End Module
