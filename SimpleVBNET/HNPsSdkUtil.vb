Imports System.Runtime.InteropServices
Imports HNPSSDK_XLib

''' <summary>
''' Module members are shared and need no instance, so MainForm calls this routine as
''' HNPsSdkUtil.HNGetErrorBox after an SDK call returns a nonzero result.
''' </summary>
Module HNPsSdkUtil

    ''' <summary>
    ''' Shows a blocking warning for every code, including 0, so callers that want no dialog on
    ''' success must check the code first.
    ''' </summary>
    Public Sub HNGetErrorBox(ByVal Err As Long)
        ' strMsg becomes the dialog body and strTitle its caption, matching the order in which
        ' MsgBox takes them below.
        Dim strMsg As String
        Dim strTitle As String

        ' Codes not listed here, such as 2 or anything from 19 to 99, fall through to Case Else.
        Select Case Err
            ' Every MainForm call sits inside an If on the result, so only nonzero codes reach
            ' this routine from there; this branch serves callers that pass 0.
            Case 0
                strMsg = "No errors"
                strTitle = "HNERR_OK"
            Case 1
                ' The messages and titles keep their trailing spaces and go to MsgBox unchanged.
                strMsg = "Non supported OS version                  "
                strTitle = "HNERR_WRONG_OS           "
            Case 3
                strMsg = "Registry key open error                   "
                strTitle = "HNERR_REG_OPEN_ERROR     "
            Case 4
                strMsg = "address access error                      "
                strTitle = "HNERR_ADDR_ERR           "
            Case 5
                strMsg = "bad packet size                           "
                strTitle = "HNERR_SIZE_ERR           "
            Case 6
                strMsg = "bad packets count                         "
                strTitle = "HNERR_COUNT_ERR          "
            Case 7
                strMsg = "Driver not loaded                         "
                strTitle = "HNERR_DRIVER_NOT_LOADED  "
            Case 8
                strMsg = "Conrtrol device not opened                "
                strTitle = "HNERR_CONTROL_NOT_OPENED "
            Case 9
                strMsg = "No currently opened adapter               "
                strTitle = "HNERR_ADAPTER_NOT_OPENED "
            Case 10
                strMsg = "Adapter was opened already                "
                strTitle = "HNERR_ADAPTER_ALREADY_OPENED"
            Case 11
                strMsg = "Error opening adapter                     "
                strTitle = "HNERR_ADAPTER_OPEN_ERR   "
            Case 12
                strMsg = "Internal adapter request error            "
                strTitle = "HNERR_ADAPTER_REQ_ERR    "
            Case 13
                strMsg = "Internal adapter list error               "
                strTitle = "HNERR_ADAPTER_LIST_ERR   "
            Case 14
                strMsg = "Internal adapter state error              "
                strTitle = "HNERR_ADAPTER_STATE_ERR  "
            Case 15
                strMsg = "Internal adapter thread error             "
                strTitle = "HNERR_ADAPTER_THREAD_ERR "
            Case 16
                ' MainForm_Load sets ThreadCount to MaxThreadCount, the largest value this message
                ' allows.
                strMsg = "Amount of threads of adapter must less or equal MaxThreadCount"
                strTitle = "HNERR_ADAPTER_THREAD_COUNT"
            Case 17
                strMsg = "Memory allocation error                   "
                strTitle = "HNERR_MEM_ALLOC_ERROR   "
            Case 18
                strMsg = "Invalid handle                            "
                strTitle = "HNERR_INVALID_HANDLE    "

            ' Every case value is distinct, so 99999 sitting among the smaller codes changes
            ' nothing about which case matches.
            Case 99999
                strMsg = "General error                             "
                strTitle = "HNERR_ERROR             "
            ' Codes 100 to 106 concern the filter program, such as the one MainForm_Load builds
            ' with AddCmd and AddJmp; 107 to 110 concern its file and buffer.
            Case 100
                strMsg = "Bad instructions count in filter programm "
                strTitle = "HNERR_FLT_BAD_LEN        "
            Case 101
                strMsg = "No return instruction at the  of filter"
                strTitle = "HNERR_NO_RET             "
            Case 102
                strMsg = "Wrong index of work memory cell           "
                strTitle = "HNERR_WORK_MEM           "
            Case 103
                strMsg = "Jump too long                             "
                strTitle = "HNERR_JMP_TO_LONG        "
            Case 104
                strMsg = "Wrong instruction code                    "
                strTitle = "HNERR_WRONG_INSTRUCTION  "
            Case 105
                strMsg = "Wrong instruction parameter               "
                strTitle = "HNERR_WRONG_PARAMETER    "
            Case 106
                strMsg = "No progamm in filter                      "
                strTitle = "HNERR_NO_PROGRAMM        "
            Case 107
                strMsg = "No file, bad file (zero len              "
                strTitle = "HNERR_LOAD_FILE_ERROR    "
            Case 108
                strMsg = "Can""t write to file                       "
                strTitle = "HNERR_SAVE_FILE_ERROR    "
            Case 109
                strMsg = "Memory Buffer too small                   "
                strTitle = "HNERR_BUFFER_TOO_SMALL   "
            Case 110
                strMsg = "Some error with buffer                    "
                strTitle = "HNERR_BUFFER_ERROR       "

            ' Every path assigns both strings, so the dialog never receives an unset text or
            ' title.
            Case Else
                ' Neither string includes Err, so every unlisted code, such as 2 or 19, produces
                ' an identical dialog.
                strMsg = "Unknown Error !!!"
                strTitle = "Unknown Error"
        End Select

        ' The style flags are separate bits, so adding them equals Or-ing them: ApplicationModal 0
        ' + OKOnly 0 + Exclamation 48 gives 48. MsgBox returns only after the user presses OK.
        MsgBox(strMsg, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OKOnly +
               MsgBoxStyle.Exclamation, strTitle)

    End Sub
End Module
