''' <summary>
''' Defines the constants, enums and fixed-size packed structures that describe raw Ethernet frames
''' carrying ARP or ICMP echo traffic, so a frame can be built or read by marshalling one structure
''' to or from a byte buffer. The header structures nest inside the two packet structures,
''' ARP_PACKET and ICMP_PACKET, whose declared sizes equal their headers laid end to end. Each enum
''' member takes its value from a constant, so changing a constant also changes the matching enum
''' member.
''' </summary>
Module Structs
    ''' <summary>
    ''' EtherType values for the Ethernet type field: 0x0800 marks an IPv4 payload and 0x0806 an ARP
    ''' payload.
    ''' </summary>
    Public Const ETHERTYPE_IP As Short = &H800S
    Public Const ETHERTYPE_ARP As Short = &H806
    ''' <summary>
    ''' In ARP, hardware type 1 stands for Ethernet.
    ''' </summary>
    Public Const HW_TYPE_ETH10 As Short = 1
    Public Const ARP_OP_ARP_QUERY As Short = &H1S
    Public Const ARP_OP_ARP_RESP As Short = &H2S
    ''' <summary>
    ''' IP protocol numbers: 1 is ICMP and 6 is TCP.
    ''' </summary>
    Public Const IPPROTO_ICMP As Short = 1
    Public Const IPPROTO_TCP As Short = 6
    ''' <summary>
    ''' A ping sends ICMP type 8 (echo request) and expects type 0 (echo reply) back.
    ''' </summary>
    Public Const ICMP_ECHO As Short = &H8S
    Public Const ICMP_ECHOREPLY As Short = 0

    Public Enum EthernetET_e As Short
        ET_ETHERNET_IP = ETHERTYPE_IP
        ET_ETHERNET_ARP = ETHERTYPE_ARP
    End Enum
    Public Enum AThArpOp_e As Short
        ARPOP_REQUEST = ARP_OP_ARP_QUERY
        ARPOP_REPLY = ARP_OP_ARP_RESP
    End Enum
    Public Enum AThIpIp_e As Short
        IPIP_ICMP = IPPROTO_ICMP
    End Enum

    ''' <summary>
    ''' Pack 1 leaves no gaps between fields, so the 14 bytes are destination address (6), source
    ''' address (6) and EtherType (2), in wire order.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=1, Size:=14)> _
    Public Structure ETHERNET_HEADER
        ''' <summary>
        ''' ByValArray with SizeConst 6 stores the address inline as six bytes rather than as a
        ''' reference, which keeps the structure at 14 bytes.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(0), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=6)> Public EthDHost As Byte() ' Ethernet destination address ' 6 bytes
        <Runtime.InteropServices.FieldOffset(6), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=6)> Public EthSHost As Byte() ' Ethernet source address ' 6 bytes
        <Runtime.InteropServices.FieldOffset(12)> Public EthType As Short
    End Structure
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=1, Size:=6)> _
    Public Structure ETHERNET_ADDR '6 bytes
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=6)> Public Addr() As Byte    '6 bytes
    End Structure
    ''' <summary>
    ''' 20 bytes is an IPv4 header with no options.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=1, Size:=20)> _
    Public Structure IP_HEADER
        ''' <summary>
        ''' Version is in the high nibble and header length, counted in 32-bit words, in the low
        ''' nibble; a 20-byte IPv4 header gives 4 and 5, so 0x45.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(0)> Public VerLen As Byte
        <Runtime.InteropServices.FieldOffset(1)> Public Tos As Byte
        <Runtime.InteropServices.FieldOffset(2)> Public TotalLength As Short
        <Runtime.InteropServices.FieldOffset(4)> Public Identification As Short
        ''' <summary>
        ''' Holds the 3 flag bits and the 13-bit fragment offset together.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(6)> Public Offset As Short
        <Runtime.InteropServices.FieldOffset(8)> Public Ttl As Byte
        <Runtime.InteropServices.FieldOffset(9)> Public Protocol As Byte
        <Runtime.InteropServices.FieldOffset(10)> Public Checksum As Short
        ''' <summary>
        ''' Each address is held as one 32-bit integer made of its four address bytes.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(12)> Public SrcAddr As Integer
        <Runtime.InteropServices.FieldOffset(16)> Public DestAddr As Integer
    End Structure
    ''' <summary>
    ''' 28 bytes of ARP fields plus 18 padding bytes make 46; adding the 14-byte Ethernet header
    ''' gives 60, the minimum Ethernet frame length without the frame check sequence.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=1, Size:=46)> _
    Public Structure ARP_HEADER
        <Runtime.InteropServices.FieldOffset(0)> Public Hw_Type As Short
        <Runtime.InteropServices.FieldOffset(2)> Public Prot_Type As Short
        ''' <summary>
        ''' For Ethernet over IPv4 these are 6 and 4, matching the six-byte arrays and the Integer
        ''' addresses below.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(4)> Public Hw_Addr_Size As Byte
        <Runtime.InteropServices.FieldOffset(5)> Public Prot_Addr_Size As Byte
        <Runtime.InteropServices.FieldOffset(6)> Public Operation As Short
        <Runtime.InteropServices.FieldOffset(8), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=6)> Public Sndr_Hw_Addr As Byte()
        <Runtime.InteropServices.FieldOffset(14)> Public Sndr_Ip_Addr As Integer
        <Runtime.InteropServices.FieldOffset(18), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=6)> Public Rcpt_Hw_Addr As Byte()
        <Runtime.InteropServices.FieldOffset(24)> Public Rcpt_Ip_Addr As Integer
        <Runtime.InteropServices.FieldOffset(28), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=18)> Public Padding As Byte()
    End Structure
    ''' <summary>
    ''' The 8-byte ICMP echo header followed by a 4-byte timestamp, 12 bytes in all.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=1, Size:=12)> _
    Public Structure ICMP_HEADER
        <Runtime.InteropServices.FieldOffset(0)> Public IcmpType As Byte
        <Runtime.InteropServices.FieldOffset(1)> Public IcmpCode As Byte
        <Runtime.InteropServices.FieldOffset(2)> Public IcmpChecksum As Short
        <Runtime.InteropServices.FieldOffset(4)> Public IcmpId As Short
        <Runtime.InteropServices.FieldOffset(6)> Public IcmpSeq As Short
        <Runtime.InteropServices.FieldOffset(8)> Public IcmpTimestamp As Integer
    End Structure
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=1, Size:=60)> _
    Public Structure ARP_PACKET
        <Runtime.InteropServices.FieldOffset(0)> Public Eth As ETHERNET_HEADER
        <Runtime.InteropServices.FieldOffset(14)> Public Arp As ARP_HEADER  '46
    End Structure
    ''' <summary>
    ''' 14 Ethernet + 20 IP + 12 ICMP + 20 padding bytes give 66.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=1, Size:=66)> _
    Public Structure ICMP_PACKET
        <Runtime.InteropServices.FieldOffset(0)> Public Eth As ETHERNET_HEADER
        <Runtime.InteropServices.FieldOffset(14)> Public Ip As IP_HEADER
        <Runtime.InteropServices.FieldOffset(34)> Public Icmp As ICMP_HEADER
        <Runtime.InteropServices.FieldOffset(46), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=20)> Public Padding As Byte()
    End Structure
End Module
