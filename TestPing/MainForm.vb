' Sends ICMP echo requests from a chosen local adapter through the packet SDK controls, and lists
' the replies. Load initializes the manager, and its config-change events fill the adapter list;
' Opne_Btn_Click opens the selected adapter and lists its IPs. Ping_Btn_Click broadcasts an ARP
' request and waits up to two seconds on hArpEvent, which PSAdapter_OnPacketRecv signals after
' copying the replier's MAC into pDstMacAddr; it then sends the echoes to that MAC. Echo replies
' are posted to the form as WM_PKT_RECV, where WndProc formats and counts them, and each stage
' installs a user filter matching the reply it expects.
Imports System.Runtime.InteropServices

Imports HNPsSdkUtil

Public Class MainForm

#Region " Main "
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New MainForm())
    End Sub
#End Region

    ''' <summary>
    ''' Manual-reset event, unsignaled at creation. It is reset before each ARP send and set by the
    ''' receive handler when a filtered ARP reply arrives.
    ''' </summary>
    Dim hArpEvent As IntPtr
    Dim DstMacAddr As Structs.ETHERNET_ADDR
    ''' <summary>
    ''' Unmanaged ETHERNET_ADDR-sized buffer, allocated on load and freed on close. The receive
    ''' handler writes the ARP replier's MAC here, and Ping_Btn_Click reads it into DstMacAddr.
    ''' </summary>
    Dim pDstMacAddr As IntPtr

    ''' <summary>
    ''' ICMP header plus payload length, which is the whole ICMP_PACKET minus its Ethernet and IP
    ''' parts. It is used as the checksum length and shown as the reply size.
    ''' </summary>
    Dim IcmpBufferSize As Integer

    ''' <summary>
    ''' Echoes sent and replies received in the current ping run; WndProc compares them with
    ''' PacketCount.
    ''' </summary>
    Dim Send As Integer
    Dim Receive As Integer

    Dim PacketCount As Integer

    Dim Result As String
    Dim StrIpDst As String

#Region " Constructor "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nRtn As Integer

        nRtn = PSManager.Initialize()

        If nRtn <> 0 Then
            HNGetErrorBox(nRtn)
        End If

        If Adapters_CmbBox.Items.Count > 0 Then
            Adapters_CmbBox.SelectedIndex = 0
        End If


        ' Arguments: no security attributes, manual reset, initially unsignaled, no name. Manual
        ' reset keeps it signaled until ResetEvent.
        hArpEvent = KernelWarp.CreateEventA(IntPtr.Zero, True, False, 0)

        PSAdapter.UserFilterActive = -1
        PSAdapter.MacFilter = HNMacFilter.mfOwnerRecv
        pDstMacAddr = Marshal.AllocCoTaskMem(Marshal.SizeOf(DstMacAddr))
    End Sub

    Private Sub PSManager_OnConfigChange(ByVal sender As System.Object, ByVal e As AxHNPSSDK_XLib._IHNPSManagerEvents_OnConfigChangeEvent) Handles PSManager.OnConfigChange
        Dim aitem As AdapterItem

        PSAdapterConfig.CtlHandle = e.hConfig

        ' Only local adapters are listed, and each item carries its config handle for
        ' Opne_Btn_Click.
        If PSAdapterConfig.AdapterType = HNAdapterType_e.HNADAPTER_LOCAL_TYPE Then
            aitem = New AdapterItem(PSAdapterConfig.AdapterDescription, e.hConfig)
            Adapters_CmbBox.Items.Add(aitem)
        End If
    End Sub

    Private Sub MainForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If PSAdapter.IsOpened > 0 Then
            PSAdapter.CloseAdapter()
        End If

        KernelWarp.CloseHandle(hArpEvent)

        Marshal.FreeCoTaskMem(pDstMacAddr)
    End Sub

    Private Sub Opne_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Opne_Btn.Click
        Dim aitem As AdapterItem

        Dim nRtn As Integer, i As Integer

        If (Adapters_CmbBox.SelectedIndex = -1) Then
            Return
        End If

        aitem = Adapters_CmbBox.Items(Adapters_CmbBox.SelectedIndex)
        PSAdapterConfig.CtlHandle = aitem.AdapterConfig
        PSAdapter.ConfigHandle = aitem.AdapterConfig

        nRtn = PSAdapter.OpenAdapter()

        If nRtn <> 0 Then
            HNGetErrorBox(nRtn)
            Return
        End If

        IPDst_CmbBox.Items.Clear()
        ' IpCount is counted from 1 but Get_Ip is zero-based, hence i - 1. With zero IPs the loop
        ' does not run and the list stays empty.
        For i = 1 To PSAdapterConfig.IpCount
            IPDst_CmbBox.Items.Add(PSAdapterConfig.Get_Ip(i - 1))
        Next


        If IPDst_CmbBox.Items.Count > 0 Then
            IPDst_CmbBox.SelectedIndex = 0
        End If

        Ping_Btn.Enabled = True
        Clear_Btn.Enabled = True
    End Sub

    Private Sub Ping_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ping_Btn.Click
        Dim ArpPacket As Structs.ARP_PACKET
        Dim pArpPacket As IntPtr
        Dim DstBroadcast() As Byte = New Byte() {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
        Dim SrcMac As Structs.ETHERNET_ADDR
        Dim pSrcMacAddr As IntPtr
        Dim nRtn As Integer

        Dim FilterIp As Integer, FilterId As Short, DesIp As Integer, SrcIp As Integer
        Dim ICMPPacket As Structs.ICMP_PACKET
        Dim pIcmpPacket As IntPtr
        Dim j As Integer

        ' Both buffers are freed on every exit path below.
        pSrcMacAddr = Marshal.AllocCoTaskMem(Marshal.SizeOf(SrcMac))
        pArpPacket = Marshal.AllocCoTaskMem(Marshal.SizeOf(ArpPacket))

        PSAdapterConfig.CtlHandle = PSAdapter.ConfigHandle
        PSAdapterConfig.Get_MACAddress(pSrcMacAddr.ToInt32, Marshal.SizeOf(SrcMac))
        SrcMac = Marshal.PtrToStructure(pSrcMacAddr, GetType(Structs.ETHERNET_ADDR))
        ArpPacket = Marshal.PtrToStructure(pArpPacket, GetType(Structs.ARP_PACKET))

        ' Broadcast ARP request whose address sizes are 6 (MAC) and 4 (IPv4).
        ArpPacket.Eth.EthDHost = DstBroadcast
        ArpPacket.Eth.EthSHost = SrcMac.Addr
        ArpPacket.Eth.EthType = WinSockWarp.htons(EthernetET_e.ET_ETHERNET_ARP)
        ArpPacket.Arp.Hw_Type = WinSockWarp.htons(HW_TYPE_ETH10)
        ArpPacket.Arp.Prot_Type = WinSockWarp.htons(ETHERTYPE_IP)
        ArpPacket.Arp.Hw_Addr_Size = 6
        ArpPacket.Arp.Prot_Addr_Size = 4
        ArpPacket.Arp.Operation = WinSockWarp.htons(AThArpOp_e.ARPOP_REQUEST)

        ArpPacket.Arp.Sndr_Hw_Addr = SrcMac.Addr
        ' The sender IP is taken from IPDst_CmbBox, which Opne_Btn_Click fills with the adapter's
        ' own addresses.
        SrcIp = WinSockWarp.inet_addr(IPDst_CmbBox.Text)
        ArpPacket.Arp.Sndr_Ip_Addr = SrcIp
        FilterIp = WinSockWarp.inet_addr(IPDst_TextBox.Text)
        ' With the gateway box checked, ARP resolves the gateway's MAC, so the echoes for FilterIp
        ' leave through it, while the ICMP filter still matches FilterIp.
        If UseGateway_ChkBox.Checked = True Then
            DesIp = WinSockWarp.inet_addr(IPGeteway_TextBox.Text)
        Else
            DesIp = FilterIp
        End If
        ArpPacket.Arp.Rcpt_Ip_Addr = DesIp

        '«Ó¿’hArpEvent
        PSUserFilterArp.Clear()
        ' Loads the ethertype at 12, the ARP operation at 20 and the ARP sender IP at 28 (14-byte
        ' Ethernet header plus ARP offsets). Each failed compare jumps to the final RET 0; for
        ' example, jf 5 from the second instruction lands on the eighth. A full match falls
        ' through to RET -1.
        PSUserFilterArp.AddCmd(USER_FILTER_LD_H_ABS, 12)
        PSUserFilterArp.AddJmp(USER_FILTER_CMP_JEQ, EthernetET_e.ET_ETHERNET_ARP, 0, 5)
        PSUserFilterArp.AddCmd(USER_FILTER_LD_H_ABS, 20)
        PSUserFilterArp.AddJmp(USER_FILTER_CMP_JEQ, AThArpOp_e.ARPOP_REPLY, 0, 3)
        PSUserFilterArp.AddCmd(USER_FILTER_LD_W_ABS, 28)
        ' inet_addr gives network order, and htonl turns it into the order of the value the word
        ' load compares with.
        PSUserFilterArp.AddJmp(USER_FILTER_CMP_JEQ, WinSockWarp.htonl(DesIp), 0, 1)
        PSUserFilterArp.AddCmd(USER_FILTER_RET, -1)
        PSUserFilterArp.AddCmd(USER_FILTER_RET, 0)


        PSAdapter.UserFilter = PSUserFilterArp.CtlHandle

        ' Resetting before the send stops a signal from an earlier reply ending this wait early.
        KernelWarp.ResetEvent(hArpEvent)
        Marshal.StructureToPtr(ArpPacket, pArpPacket, False)
        nRtn = PSAdapter.SyncSend(pArpPacket.ToInt32, Marshal.SizeOf(ArpPacket))
        If nRtn <> 0 Then
            HNGetErrorBox(nRtn)
            Marshal.FreeCoTaskMem(pArpPacket)
            Marshal.FreeCoTaskMem(pSrcMacAddr)
            Return
        End If

        ' Any result but WAIT_OBJECT_0 means no matching reply within 2000 ms. The filter is
        ' removed either way.
        nRtn = KernelWarp.WaitForSingleObject(hArpEvent, 2000)
        PSAdapter.UserFilter = 0
        Marshal.FreeCoTaskMem(pArpPacket)

        If nRtn <> WAIT_OBJECT_0 Then
            MsgBox("No Arp reply")
            Marshal.FreeCoTaskMem(pSrcMacAddr)
            Return
        End If

        DstMacAddr = Marshal.PtrToStructure(pDstMacAddr, GetType(Structs.ETHERNET_ADDR))

        '«Ó¿’hIcmpEvent
        ' The identifier is the process id's low 16 bits; the shifts keep them as a signed Short,
        ' so an id above 32767 does not overflow.
        FilterId = (KernelWarp.GetCurrentProcessId() << 16) >> 16
        ' Checks the IP ethertype, the protocol byte at 23, the IP source at 26, the ICMP type at
        ' 34 and the identifier at 38. Every mismatch jumps to the final RET 0, the twelfth
        ' instruction.
        PSUserFilterIcmp.Clear()
        PSUserFilterIcmp.AddCmd(USER_FILTER_LD_H_ABS, 12)
        PSUserFilterIcmp.AddJmp(USER_FILTER_CMP_JEQ, EthernetET_e.ET_ETHERNET_IP, 0, 9)
        PSUserFilterIcmp.AddCmd(USER_FILTER_LD_B_ABS, 23)
        PSUserFilterIcmp.AddJmp(USER_FILTER_CMP_JEQ, AThIpIp_e.IPIP_ICMP, 0, 7)
        PSUserFilterIcmp.AddCmd(USER_FILTER_LD_W_ABS, 26)
        PSUserFilterIcmp.AddJmp(USER_FILTER_CMP_JEQ, WinSockWarp.htonl(FilterIp), 0, 5)
        PSUserFilterIcmp.AddCmd(USER_FILTER_LD_B_ABS, 34)
        PSUserFilterIcmp.AddJmp(USER_FILTER_CMP_JEQ, ICMP_ECHOREPLY, 0, 3)
        PSUserFilterIcmp.AddCmd(USER_FILTER_LD_H_ABS, 38)
        ' And &HFFFF keeps VB from sign-extending the swapped Short, as BPF's halfword load is
        ' zero-extended.
        PSUserFilterIcmp.AddJmp(USER_FILTER_CMP_JEQ, WinSockWarp.htons(FilterId) And &HFFFF, 0, 1)
        PSUserFilterIcmp.AddCmd(USER_FILTER_RET, -1)
        PSUserFilterIcmp.AddCmd(USER_FILTER_RET, 0)

        pIcmpPacket = Marshal.AllocCoTaskMem(Marshal.SizeOf(ICMPPacket))

        ' Zeroes the whole frame, then writes 20 fill bytes at 46, just after the 4-byte timestamp
        ' slot at 42.
        KernelWarp.RtlFillMemory(pIcmpPacket, Marshal.SizeOf(ICMPPacket), 0)
        KernelWarp.RtlFillMemory(pIcmpPacket.ToInt32 + 46, 20, &H53)
        ' Builds the IP header at offset 14 over everything after the Ethernet part.
        PSPacket.IPGenerate(pIcmpPacket.ToInt32 + 14, _
            Marshal.SizeOf(ICMPPacket) - Marshal.SizeOf(ICMPPacket.Eth), AThIpIp_e.IPIP_ICMP, SrcIp, FilterIp)

        ' Read back so the Ethernet header can be set on the managed copy, which is written back
        ' before sending.
        ICMPPacket = Marshal.PtrToStructure(pIcmpPacket, GetType(Structs.ICMP_PACKET))
        ICMPPacket.Eth.EthDHost = DstMacAddr.Addr
        ICMPPacket.Eth.EthSHost = SrcMac.Addr
        ICMPPacket.Eth.EthType = WinSockWarp.htons(EthernetET_e.ET_ETHERNET_IP)

        Marshal.StructureToPtr(ICMPPacket, pIcmpPacket, False)
        IcmpBufferSize = Marshal.SizeOf(ICMPPacket) - Marshal.SizeOf(ICMPPacket.Eth) - Marshal.SizeOf(ICMPPacket.Ip)

        ' The filter is installed before the first send so that early replies still match it.
        PSAdapter.UserFilter = PSUserFilterIcmp.CtlHandle

        Send = 0
        Receive = 0
        PacketCount = SendCount_NUpDown.Value
        StrIpDst = Marshal.PtrToStringAnsi(WinSockWarp.inet_ntoa(FilterIp))

        For j = 0 To PacketCount - 1
            ' Clears bytes 34 to 45 (type, code, checksum, identifier, sequence, timestamp) so the
            ' checksum is computed with its own field zero. The sequence stays 0, and the tick is
            ' written before the checksum because the checksum covers it.
            KernelWarp.RtlFillMemory(pIcmpPacket.ToInt32 + 34, 12, 0)
            Marshal.WriteByte(pIcmpPacket, 34, ICMP_ECHO)
            Marshal.WriteInt16(pIcmpPacket, 38, FilterId)
            Marshal.WriteInt32(pIcmpPacket, 42, KernelWarp.GetTickCount)
            Marshal.WriteInt16(pIcmpPacket, 36, PSPacket.InetCheckSum(pIcmpPacket.ToInt32 + 34, IcmpBufferSize))
            nRtn = PSAdapter.SyncSend(pIcmpPacket.ToInt32, Marshal.SizeOf(ICMPPacket))
            ' A send error ends the loop, so Send holds only the echoes actually sent.
            If nRtn <> 0 Then
                HNGetErrorBox(nRtn)
                Exit For
            End If

            Send = Send + 1
        Next

        SendCount_Panel.Text = Send.ToString
        Marshal.FreeCoTaskMem(pSrcMacAddr)
        Marshal.FreeCoTaskMem(pIcmpPacket)
    End Sub

    Private Sub PSAdapter_OnPacketRecv(ByVal sender As System.Object, ByVal e As AxHNPSSDK_XLib._IHNAdapterEvents_OnPacketRecvEvent) Handles PSAdapter.OnPacketRecv
        Dim nEtherType As Short
        Dim pPacket As IntPtr

        pPacket = e.pPacket

        ' htons turns the wire-order ethertype into a host value for comparison.
        nEtherType = WinSockWarp.htons(Marshal.ReadInt16(pPacket, 12))

        If nEtherType = EthernetET_e.ET_ETHERNET_ARP Then
            ' Offset 22 in an ARP frame is the sender hardware address (14 + 8).
            KernelWarp.RtlMoveMemory(pDstMacAddr, e.pPacket + 22, 6)
            KernelWarp.SetEvent(hArpEvent)
        Else
            ' A reply echoes the timestamp at 42, so round-trip ms = now minus echoed tick. Byte
            ' 22 is the IP TTL. Both go to WndProc as WM_PKT_RECV instead of updating controls
            ' here.
            User32Warp.PostMessage(Handle, WM_PKT_RECV, KernelWarp.GetTickCount - Marshal.ReadInt32(pPacket, 42), Marshal.ReadByte(pPacket, 22))
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Runs on the UI thread, so controls can be updated here.
        If (m.Msg = WM_PKT_RECV) Then
            Result = "Reply from " & StrIpDst & ": bytes = "
            Result = Result & IcmpBufferSize.ToString
            Result = Result & " time = " & m.WParam.ToString & " ms "
            Result = Result & "TTL=" & m.LParam.ToString
            Result_ListBox.Items.Add(Result)
            Receive = Receive + 1
            RecvCount_Panel.Text = Receive.ToString

            ' The filter is removed only once every requested echo was sent and each one answered;
            ' for example, 4 sent and 4 received.
            If Send = PacketCount And Receive = Send Then
                PSAdapter.UserFilter = 0
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub


    Private Sub Clear_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear_Btn.Click
        ' Resets the shown counts and results; Send and Receive are reset by the next ping.
        SendCount_Panel.Text = "0"
        RecvCount_Panel.Text = "0"
        Result_ListBox.Items.Clear()
    End Sub

End Class
