' Drives a packet-capture SDK from a single form. On load it spreads the adapter over all
' available threads and installs an active user filter. Init fills the tree with every adapter's
' configuration. Selecting a root node passes that adapter's handle to Open through
' AdapterName_Label.Tag. Open starts a timer that polls frame counters, and the send buttons
' transmit the packet text box contents. Received packets are reported from worker threads as
' posted window messages, and WndProc tallies packets and bytes per source IP on the UI thread.
' The expected order is Init, then select an adapter, then Open, then send or watch statistics.
Imports System.Runtime.InteropServices
Imports AxHNPSSDK_XLib
Imports HNPSSDK_XLib
Imports System.ComponentModel

'/////////////////////////////////////////////////////////////////////////////
Public Class MainForm

    ''' <summary>
    ''' Private window message ID. OnPacketRecv posts it and WndProc recognizes it; both must use
    ''' this same value.
    ''' </summary>
    Public Const WM_PKT_RECV As Integer = 291

    '{{Declaration VB
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Returns a pointer to text owned by Winsock. WndProc copies it into a managed string at once
    ''' with PtrToStringAnsi.
    ''' </summary>
    Public Declare Auto Function inet_ntoa Lib "wsock32.dll" (ByVal IP As Integer) As IntPtr
    '}}Declaration VB End

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        ' Adapter Initializtion
        '
        '
        '  Set Thread Count For Adapter, It Enables system multiprocessor feuture
        '
        HNAdapter.ThreadCount = HNAdapter.MaxThreadCount
        ' The user filter is built as a sequence of commands and a jump in call order. Only after
        ' the sequence is complete is its handle given to the adapter and the filter switched on.
        HNUserFilter.AddCmd(40, 12)
        HNUserFilter.AddJmp(21, &H800, 0, 1)
        HNUserFilter.AddCmd(6, &HFFFFFFFF)
        HNUserFilter.AddCmd(6, &H0)
        HNAdapter.UserFilter = HNUserFilter.CtlHandle()
        HNAdapter.UserFilterActive = -1
        ' The MAC filter passes every frame to the user filter above.
        HNAdapter.MacFilter = HNMacFilter.mfAll
    End Sub

    '
    ' Overrided Point of closing. In this sample we want to release all
    ' resources in Close_Btn_Click. That's why we call it.
    '
    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Reuses the Close button logic so the timer stops and the adapter closes. If CloseAdapter
        ' fails, an error box is shown but the form still closes, since e.Cancel is never set.
        Close_Btn_Click(Nothing, Nothing)
    End Sub
    '
    ' The About screen
    '
    Private Sub About_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles About_Btn.Click
        HNPSManager.AboutBox()
    End Sub
    '
    ' Button that initializes library and reads all adapter info into the tree
    '
    Private Sub Init_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Init_Btn.Click
        Dim adapter As Long
        Dim uiResult As Long

        Dim macAddrSize As Long
        Dim nodeText As String
        Dim macByte As Byte

        Dim i As Integer, j As Integer, k As Integer, l As Integer

        Dim nodeAdapter As TreeNode
        Dim nodeChildList As TreeNode

        ' Initialize returns zero on success. Any nonzero code is treated as True, shown in an
        ' error box, and the tree is left unfilled.
        uiResult = HNPSManager.Initialize()
        If uiResult Then
            HNPsSdkUtil.HNGetErrorBox(uiResult)
            Exit Sub
        End If

        '
        ' Read all adapters from Manager and create tree
        '
        adapter = HNPSManager.Get_FirstAdapterCfg()
        ' Walks the manager's adapter list until it returns a zero handle. HNAdapterConfig is
        ' bound to the current handle before the next one is fetched, so every property read below
        ' describes the current adapter.
        Do While (adapter)
            HNAdapterConfig.CtlHandle = adapter
            adapter = HNPSManager.Get_NextAdapterCfg(adapter)

            nodeAdapter = NetTree.Nodes.Add(HNAdapterConfig.AdapterDescription)
            ' Only root nodes carry a handle in Tag. NetTree_AfterSelect uses it to rebind the
            ' config control when the adapter is chosen.
            nodeAdapter.Tag = HNAdapterConfig.CtlHandle

            If HNAdapterConfig.AccessibleState Then
                nodeText = "Accesseble ( YES )"
            Else
                nodeText = "Accesseble ( NO )"
            End If
            nodeAdapter.Nodes.Add(nodeText)

            nodeText = "Name " & HNAdapterConfig.AdapterName
            nodeAdapter.Nodes.Add(nodeText)

            Select Case HNAdapterConfig.AdapterType
                Case HNNetAdapterType.atEthernet
                    nodeText = "Type = atEthernet"
                Case HNNetAdapterType.atTokenRing
                    nodeText = "Type = atTokenRing"
                Case HNNetAdapterType.atFDDI
                    nodeText = "Type = atFDDI"
                Case HNNetAdapterType.atWAN
                    nodeText = "Type = atWAN"
                Case Else
                    nodeText = "Type = UNKNOWN"
            End Select
            nodeAdapter.Nodes.Add(nodeText)

            If HNAdapterConfig.ZeroBroadcastState Then
                nodeText = "ZeroBroadcast ( YES )"
            Else
                nodeText = "ZeroBroadcast ( NO )"
            End If
            nodeAdapter.Nodes.Add(nodeText)

            If HNAdapterConfig.DhcpState Then
                nodeText = "DHCP Enabled ( YES )"
            Else
                nodeText = "DHCP Enabled ( NO )"
            End If
            nodeAdapter.Nodes.Add(nodeText)

            nodeText = "MaxPacketSize " & HNAdapterConfig.MaxPacketSize
            nodeAdapter.Nodes.Add(nodeText)

            nodeText = "MACHeaderSize " & HNAdapterConfig.MACHeaderSize
            nodeAdapter.Nodes.Add(nodeText)

            macAddrSize = HNAdapterConfig.MACAddrSize
            nodeText = "MACAddrSize " & macAddrSize
            nodeAdapter.Nodes.Add(nodeText)

            nodeText = "MAC Address: "
            If macAddrSize > 0 Then
                Dim MacBuff As IntPtr

                ' The buffer is a fixed 32 bytes. Get_MACAddress fills it, and only the first
                ' MACAddrSize bytes are formatted.
                MacBuff = System.Runtime.InteropServices.Marshal.AllocHGlobal(32)
                HNAdapterConfig.Get_MACAddress(MacBuff.ToInt32(), 32)
                For i = 0 To macAddrSize - 1
                    macByte = System.Runtime.InteropServices.Marshal.ReadByte(MacBuff, i)
                    ' Hex does not pad, so a byte of 0x0A is shown as "A". Six bytes give five
                    ' dashes because no dash follows the last byte.
                    nodeText = nodeText & Hex(macByte)

                    If (i + 1) <> macAddrSize Then
                        nodeText = nodeText & "-"
                    End If
                Next

                ' The unmanaged buffer is freed only after every byte has been read. It exists
                ' only when MACAddrSize is positive.
                System.Runtime.InteropServices.Marshal.FreeHGlobal(MacBuff)
            End If

            nodeAdapter.Nodes.Add(nodeText)

            nodeText = "IP (" & HNAdapterConfig.IpCount & ") "
            ' A count node is added even when the count is zero. Its children list each entry,
            ' here every IP followed by its subnet mask in parentheses.
            nodeChildList = nodeAdapter.Nodes.Add(nodeText)

            If HNAdapterConfig.IpCount > 0 Then
                For i = 0 To HNAdapterConfig.IpCount - 1
                    nodeText = HNAdapterConfig.Get_Ip(i) & " ( " & HNAdapterConfig.Get_SubnetMask(i) & " ) "
                    nodeChildList.Nodes.Add(nodeText)
                Next
            End If

            nodeText = "DNS (" & HNAdapterConfig.IpDnsCount & ") "
            nodeChildList = nodeAdapter.Nodes.Add(nodeText)

            If HNAdapterConfig.IpDnsCount > 0 Then
                For j = 0 To HNAdapterConfig.IpDnsCount - 1
                    nodeText = HNAdapterConfig.Get_IpDns(j)
                    nodeChildList.Nodes.Add(nodeText)
                Next
            End If

            nodeText = "DHCP (" & HNAdapterConfig.IpDhcpCount & ") "
            nodeChildList = nodeAdapter.Nodes.Add(nodeText)

            If HNAdapterConfig.IpDhcpCount > 0 Then
                For k = 0 To HNAdapterConfig.IpDhcpCount - 1
                    nodeText = HNAdapterConfig.Get_IpDhcp(k)
                    nodeChildList.Nodes.Add(nodeText)
                Next
            End If

            nodeText = "Gateway (" & HNAdapterConfig.IpGatewayCount & ") "
            nodeChildList = nodeAdapter.Nodes.Add(nodeText)

            If HNAdapterConfig.IpGatewayCount > 0 Then
                For l = 0 To HNAdapterConfig.IpGatewayCount - 1
                    nodeText = HNAdapterConfig.Get_IpGateway(l)
                    nodeChildList.Nodes.Add(nodeText)
                Next
            End If


        Loop

        ' Selecting the first root raises AfterSelect. That binds the config control and stores
        ' its handle on the label, so Open works without a manual click.
        If NetTree.Nodes.Count > 0 Then
            NetTree.SelectedNode = NetTree.Nodes.Item(0)
        End If


    End Sub
    '
    ' Tree controls support
    '
    Private Sub NetTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles NetTree.AfterSelect
        ' Child nodes hold only text and no handle, so selecting one leaves the current adapter
        ' choice unchanged.
        If Not e.Node.Parent Is Nothing Then Exit Sub

        HNAdapterConfig.CtlHandle = CType(e.Node.Tag, Integer)
        AdapterName_Label.Text = HNAdapterConfig.AdapterDescription
        ' The label's Tag is the only channel that carries the chosen adapter handle to
        ' Open_Btn_Click.
        AdapterName_Label.Tag = HNAdapterConfig.CtlHandle

    End Sub
    '
    ' Button that opens configured adapter
    '
    Private Sub Open_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Open_Btn.Click
        Dim uiResult As Long

        ' The handle comes from the last selected root node. With no selection, Tag is Nothing and
        ' converts to 0.
        HNAdapter.ConfigHandle = CType(AdapterName_Label.Tag, Integer)
        uiResult = HNAdapter.OpenAdapter
        If uiResult Then
            HNPsSdkUtil.HNGetErrorBox(uiResult)
            Exit Sub
        End If

        ' The reported LinkSpeed is divided by 10000 before " Mbps" is appended. For example,
        ' 1000000 shows "100 Mbps". The / operator yields a Double, so values that don't divide
        ' evenly show decimals.
        LinkSpeed_Label.Text = CStr(HNAdapter.LinkSpeed / 10000) + " Mbps"
        If HNAdapter.ConnectStatus Then
            ConnectStatus_Label.Text = "ON LINE"
        Else
            ConnectStatus_Label.Text = "OFF LINE"
        End If

        ' Polling starts only after a successful open. Close_Btn_Click disables the timer again.
        StatisticsTimer.Enabled = True


    End Sub
    '
    ' Close button
    '
    Private Sub Close_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close_Btn.Click
        Dim uiResult As Long

        ' The timer is stopped before CloseAdapter, so no tick queries the adapter while it
        ' closes. After a failed close, the timer stays off.
        StatisticsTimer.Enabled = False
        uiResult = HNAdapter.CloseAdapter()
        If uiResult Then
            HNPsSdkUtil.HNGetErrorBox(uiResult)
            Exit Sub
        End If

        ConnectStatus_Label.Text = "OFF LINE"

    End Sub
    '
    ' Timer Tick routine. This code reads and shows Adapter and User statictics, using Filter
    '
    Private Sub StatisticsTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatisticsTimer.Tick
        Dim LowVal As Int32    ' Lower DWORD value
        Dim HighVal As Int32   ' Upper DWORD value
        Dim uiResult As Long

        ' In async mode, each counter type is requested separately and no result code is checked.
        ' Otherwise, adapter and user statistics are refreshed synchronously, and the first
        ' failure ends the tick before any label changes.
        If AsyncStatistics_Chk.Checked Then
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stNdisTranWithoutErr)
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stNdisRecvWithoutErr)
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stNdisTranWithErr)
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stNdisRecvWithErr)
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stNdisMissed)
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stBpfReceive)
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stBpfAccept)
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stBpfReject)
            HNAdapter.Get_AsyncStatistics(HNStatisticsType.stBpfProcess)
        Else
            uiResult = HNAdapter.UpdateAdapterStatistics()
            If uiResult Then
                HNPsSdkUtil.HNGetErrorBox(uiResult)
                Exit Sub
            End If

            uiResult = HNAdapter.UpdateUserStatistics()
            If uiResult Then
                HNPsSdkUtil.HNGetErrorBox(uiResult)
                Exit Sub
            End If
        End If

        LowVal = HNAdapter.Get_TranWithoutErr(HighVal)
        ' The call returns the low 32 bits and fills HighVal with the high 32 bits; the
        ' literal is a Long, so the product is computed in 64 bits, and And &HFFFFFFFFL takes
        ' the low word unsigned. Example: HighVal 1 and LowVal 5 give 4294967301.
        Dim Val As Long = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        FrameTranWithoutErr.Text = Val.ToString()

        ' Each counter below is rebuilt from its low and high halves in the same way as the first.
        LowVal = HNAdapter.Get_TranWithErr(HighVal)
        Val = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        FrameTranWithErr.Text = Val.ToString()

        LowVal = HNAdapter.Get_RecvWithoutErr(HighVal)
        Val = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        FrameRecvWithoutErr.Text = Val.ToString()

        LowVal = HNAdapter.Get_RecvWithErr(HighVal)
        Val = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        FrameRecvWithErr.Text = Val.ToString()

        LowVal = HNAdapter.Get_Missed(HighVal)
        Val = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        FrameMissed.Text = Val.ToString()

        ' The remaining counters come from the filter side rather than the driver: received,
        ' accepted, rejected and processed.
        LowVal = HNAdapter.Get_RecvCount(HighVal)
        Val = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        Received.Text = Val.ToString()

        LowVal = HNAdapter.Get_AcceptCount(HighVal)
        Val = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        Accepted.Text = Val.ToString()

        LowVal = HNAdapter.Get_RejectCount(HighVal)
        Val = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        Rejected.Text = Val.ToString()

        LowVal = HNAdapter.Get_ProcessCount(HighVal)
        Val = HighVal * 4294967296 + (LowVal And &HFFFFFFFFL)
        Processed.Text = Val.ToString()

    End Sub
    '
    ' Sync sending
    '
    Private Sub SyncSend_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncSend_Btn.Click
        Dim ptrOutputString As IntPtr
        Dim PktCount As Integer
        Dim DoneCount As Integer
        Dim uiResult As Long

        ' Non-numeric text makes CInt throw. A zero or negative count returns without allocating
        ' anything.
        PktCount = CInt(PktCount_Edit.Text)
        If PktCount <= 0 Then
            Exit Sub
        End If

        ' Makes a null-terminated ANSI copy of the text. The send length is Text.Length, so the
        ' terminator itself is not transmitted.
        ptrOutputString = Marshal.StringToHGlobalAnsi(PktContent_Edit.Text) ' Allocating memory

        '
        '   You can use async send if you need
        '
        DoneCount = 0
        ' The same buffer is sent PktCount times. On the first error, the buffer is freed and the
        ' sub exits without updating the sent-count label.
        For i As Integer = 0 To PktCount - 1
            uiResult = HNAdapter.SyncSend(ptrOutputString.ToInt32(), PktContent_Edit.Text.Length())
            If uiResult Then
                HNPsSdkUtil.HNGetErrorBox(uiResult)
                Marshal.FreeHGlobal(ptrOutputString)
                Exit Sub
            End If

            DoneCount += 1
        Next

        SendPktCount_Label.Text = CStr(DoneCount)

        Marshal.FreeHGlobal(ptrOutputString) ' Releasing the memory


    End Sub
    '
    ' Async send
    '
    Private Sub AsyncSend_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsyncSend_Btn.Click
        Dim ptrOutputString As IntPtr
        Dim PktCount As Integer
        Dim uiResult As Long

        PktCount = CInt(PktCount_Edit.Text)
        If PktCount <= 0 Then
            Exit Sub
        End If

        ptrOutputString = Marshal.StringToHGlobalAnsi(PktContent_Edit.Text) ' Allocating memory
        ' One call hands the whole repetition count to the adapter. Progress is reported later
        ' through OnAsyncSend.
        uiResult = HNAdapter.AsyncSend(ptrOutputString.ToInt32(), PktContent_Edit.Text.Length(), PktCount, 123)
        If uiResult Then
            HNPsSdkUtil.HNGetErrorBox(uiResult)
        End If

        Marshal.FreeHGlobal(ptrOutputString)

    End Sub
    '
    ' Async sending call back
    '
    Private Sub HNAdapter_OnAsyncSend(ByVal sender As Object, ByVal e As AxHNPSSDK_XLib._IHNAdapterEvents_OnAsyncSendEvent) Handles HNAdapter.OnAsyncSend
        ' Shows the count reported by the adapter's async-send event, converted implicitly to
        ' text.
        SendPktCount_Label.Text = e.count
    End Sub

    '
    ' When you use Multi-Threading adaptor, this function calls from some differened threads
    '
    Private Sub HNAdapter_OnPacketRecv(ByVal sender As Object, ByVal e As AxHNPSSDK_XLib._IHNAdapterEvents_OnPacketRecvEvent) Handles HNAdapter.OnPacketRecv
        Dim ptrPacket As System.IntPtr      ' Ethernet packet
        Dim PacketSize As Integer           ' Packet size
        Dim dwSrcIp As Integer              ' Source IP

        ptrPacket = e.pPacket
        PacketSize = e.packetSize

        ' Reads the four bytes at offset 26 of the frame, which this code treats as the source IP.
        ' The bytes are kept in packet byte order and later passed unchanged to inet_ntoa.
        dwSrcIp = System.Runtime.InteropServices.Marshal.ReadInt32(ptrPacket, 26)

        '
        '  It is goot practice, do not do dirty code in this function. 'cause it will be
        '  a bottle of neck i system load. You hold up the thread by any slow code here.
        '
        '  In our sample we post message to our main form in main thread. And our main form
        '  WndProc func will continue to handle message.
        '
        PostMessage(Me.Handle().ToInt32(), WM_PKT_RECV, e.packetSize, dwSrcIp)
    End Sub
    '
    ' Handles the packet messages posted from OnPacketRecv and updates IP statistics
    '
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Every message other than the packet notice goes straight to the base form.
        If m.Msg <> WM_PKT_RECV Then
            MyBase.WndProc(m)
        Else
            Dim strIp As String
            Dim foundItem As System.Windows.Forms.ListViewItem = Nothing
            Dim value As Integer
            Dim bytes As Long
            Dim currentItem As System.Windows.Forms.ListViewItem = Nothing

            ' Linear scan over all rows with no early exit, so the last row whose Tag equals the
            ' source IP is used.
            For i As Integer = 0 To IPStatistics_LV.Items.Count - 1
                currentItem = IPStatistics_LV.Items(i)
                If currentItem.Tag = m.LParam.ToInt32() Then
                    foundItem = currentItem
                End If
            Next

            ' A new source gets a row showing the dotted IP, a packet count of 1 and the packet
            ' size as its byte total. The raw IP value is kept in Tag for later lookups.
            If foundItem Is Nothing Then
                value = m.LParam.ToInt32()
                strIp = Marshal.PtrToStringAnsi(inet_ntoa(value))
                foundItem = IPStatistics_LV.Items.Add(strIp)
                foundItem.Tag = value
                foundItem.SubItems.Add("1")
                foundItem.SubItems.Add(m.WParam.ToString())
            Else
                ' Totals are parsed back from the cell text and incremented. For example, a row at
                ' 1 packet and 60 bytes becomes 2 and 1574 after a 1514-byte packet.
                value = CInt(foundItem.SubItems(1).Text) + 1
                foundItem.SubItems(1).Text = value.ToString()
                bytes = CLng(foundItem.SubItems(2).Text) + m.WParam.ToInt32()
                foundItem.SubItems(2).Text = bytes.ToString()
            End If

            ' The handled packet message is still passed to the base WndProc afterwards.
            MyBase.WndProc(m)
        End If
    End Sub

End Class
