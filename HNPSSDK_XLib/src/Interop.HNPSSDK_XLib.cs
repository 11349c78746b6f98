/*
 * Declares .NET bindings for a COM packet component: four creatable classes, two event sink
 * helpers, six value enums and two structs for filter programs. HNPSManagerClass walks adapter
 * configuration handles as ints, and the adapter and configuration classes expose int handle
 * properties of the same type. HNPacketClass builds headers and checksums in caller buffers
 * addressed by int. Every member is an extern call that the runtime routes to the COM object.
 * Events come back through the sink helpers, which forward each call to a delegate only when one
 * is set.
 */
namespace HNPSSDK_XLib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Pack = 4 keeps the count and the instruction array on the 4-byte alignment the native side
    /// expects. Changing the packing shifts every field offset.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4)]
    public struct HNBPF_PROGRAMM
    {
        /// <summary>
        /// Number of entries the program holds. Keep it equal to the instructions actually supplied
        /// to native code.
        /// </summary>
        public int CommandCount;
        /// <summary>
        /// SizeConst=1 marshals only the first instruction inline. A program with more steps than
        /// that needs its instructions laid out in unmanaged memory by hand, with CommandCount set
        /// to the real number.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst=1, ArraySubType = (UnmanagedType)80)]
        public HNBPF_INSTRUCTION[] Instructions;
    }

    /// <summary>
    /// Eight bytes under Pack = 4: a 2-byte code, two 1-byte jump offsets, then the 4-byte operand
    /// at offset 4. Reordering fields breaks the native layout.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4)]
    public struct HNBPF_INSTRUCTION
    {
        public short Code;
        /// <summary>
        /// Jump offsets are bytes, so a branch can skip at most 255 instructions.
        /// </summary>
        public byte jt;
        public byte jf;
        public int k;
    }

    /// <summary>
    /// Creating this class with new asks COM for the object registered under this Guid, so the
    /// component must be registered on the machine. Each extern member is dispatched by the
    /// runtime, and a failing HRESULT surfaces as a COMException rather than as a return value.
    /// </summary>
    [ComImport, Guid("CE5DF27A-2119-4F8A-8E32-8E000A6EC011"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces(typeof(_IHNAdapterEvents))]
    public class HNAdapterClass : IHNAdapter, HNAdapter, _IHNAdapterEvents_Event
    {
        /// <summary>
        /// IsValid returns an int, not a bool, so the native value passes through unconverted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern int IsValid();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern int OpenAdapter();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern int CloseAdapter();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern int IsOpened();
        /// <summary>
        /// ConfigHandle is an int, the same type that HNPSManagerClass.Get_FirstAdapterCfg and
        /// Get_NextAdapterCfg return.
        /// </summary>
        [DispId(5)]
        public virtual extern int ConfigHandle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// ThreadCount can be read and written, while MaxThreadCount has only a getter, so the
        /// upper bound can be read from here but not changed.
        /// </summary>
        [DispId(6)]
        public virtual extern int ThreadCount { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(7)]
        public virtual extern int MaxThreadCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(8)]
        public virtual extern int UserFilter { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(9)]
        public virtual extern int UserFilterActive { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// MacFilter is a plain int. HNMacFilter flags go in with a cast:
        /// (int)(HNMacFilter.mfBroadcast | HNMacFilter.mfOwnerRecv) is 3.
        /// </summary>
        [DispId(10)]
        public virtual extern int MacFilter { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(11)]
        public virtual extern int LinkSpeed { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(12)]
        public virtual extern int ConnectStatus { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Each Get_ counter returns one 32-bit half and hands the other back through pHiValue.
        /// Joined as ((long)pHiValue &lt;&lt; 32) | (uint)result, a high half of 1 and a return of
        /// 5 give 4294967301. Leaving out the uint cast sign-extends any low half at or above
        /// 0x80000000 and spoils the total.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern int Get_RecvCount(out int pHiValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern int Get_AcceptCount(out int pHiValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern int Get_RejectCount(out int pHiValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(16)]
        public virtual extern int Get_ProcessCount(out int pHiValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        public virtual extern int Get_TranWithoutErr(out int pHiValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        public virtual extern int Get_RecvWithoutErr(out int pHiValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        public virtual extern int Get_TranWithErr(out int pHiValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        public virtual extern int Get_RecvWithErr(out int pHiValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        public virtual extern int Get_Missed(out int pHiValue);
        /// <summary>
        /// pPacket is a native address carried in an int. A managed byte[] must stay pinned for the
        /// whole call, for example with GCHandle.Alloc(buffer, GCHandleType.Pinned), so that the
        /// collector cannot move it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        public virtual extern int SyncSend([In] int pPacket, [In] int PacketSize);
        /// <summary>
        /// Unlike SyncSend, this call also takes Count and Key. OnAsyncSend delivers a Key and a
        /// Count back through the event sink.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        public virtual extern int AsyncSend([In] int pPacket, [In] int PacketSize, [In] int Count, [In] int Key);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        public virtual extern int UpdateUserStatistics();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        public virtual extern int UpdateAdapterStatistics();
        /// <summary>
        /// StatisticsType takes HNStatisticsType values passed as int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(26)]
        public virtual extern int Get_AsyncStatistics([In] int StatisticsType);
        /// <summary>
        /// ComSourceInterfaces names _IHNAdapterEvents as the outgoing interface for these four
        /// events. _IHNAdapterEvents_SinkHelper implements that interface and holds one delegate
        /// field per event.
        /// </summary>
        public virtual extern event _IHNAdapterEvents_OnStateChangeEventHandler OnStateChange;
        public virtual extern event _IHNAdapterEvents_OnAsyncSendEventHandler OnAsyncSend;
        public virtual extern event _IHNAdapterEvents_OnStatisticsEventHandler OnStatistics;
        public virtual extern event _IHNAdapterEvents_OnPacketRecvEventHandler OnPacketRecv;
    }

    /// <summary>
    /// Reads one adapter's settings: names, type, states, sizes and indexed address lists. It has
    /// no ComSourceInterfaces, so unlike HNAdapterClass and HNPSManagerClass it raises no events.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("CF1F96C7-9C69-4541-A119-EC069860DB8B"), ComImport]
    public class HNAdapterConfigClass : IHNAdapterConfig, HNAdapterConfig
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern int IsValid();
        /// <summary>
        /// CtlHandle is the only writable member in this class; every other property has only a
        /// getter.
        /// </summary>
        [DispId(2)]
        public virtual extern int CtlHandle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(3)]
        public virtual extern string AdapterName { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(4)]
        public virtual extern string AdapterDescription { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(5)]
        public virtual extern int AdapterType { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(6)]
        public virtual extern int AccessibleState { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(7)]
        public virtual extern int ZeroBroadcastState { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(8)]
        public virtual extern int DhcpState { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// pMACAddr is an int address of a caller buffer and BuffSize its size. A managed array
        /// must stay pinned for the call, as with every int address here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern int Get_MACAddress([In] int pMACAddr, [In] int BuffSize);
        [DispId(10)]
        public virtual extern int MaxPacketSize { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(11)]
        public virtual extern int MACHeaderSize { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(12)]
        public virtual extern int MACAddrSize { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Each count sits beside its indexed getter: IpCount before Get_Ip and Get_SubnetMask,
        /// then IpDhcpCount, IpGatewayCount and IpDnsCount before theirs. Index is a plain int and
        /// nothing on this side checks its range.
        /// </summary>
        [DispId(13)]
        public virtual extern int IpCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Index selects one of the adapter's addresses. The string comes back as a BSTR that the
        /// marshaller converts and frees.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(14)]
        public virtual extern string Get_Ip([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(15)]
        public virtual extern string Get_SubnetMask([In] int Index);
        [DispId(16)]
        public virtual extern int IpDhcpCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Get_IpDhcp([In] int Index);
        [DispId(18)]
        public virtual extern int IpGatewayCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Get_IpGateway([In] int Index);
        [DispId(20)]
        public virtual extern int IpDnsCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Get_IpDns([In] int Index);
        /// <summary>
        /// ChangeType is an int, so HNAdapterConfigChange values need a cast. acIpChange |
        /// acIpDnsChange, for example, passes as 9.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        public virtual extern int Update([In] int ChangeType);
    }

    /// <summary>
    /// Raises OnConfigChange through _IHNPSManagerEvents with two ints, a configuration handle and
    /// a change code.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("CD270D59-762C-440C-8E5D-1E50D7F6E60C"), ComSourceInterfaces(typeof(_IHNPSManagerEvents))]
    public class HNPSManagerClass : IHNPSManager, HNPSManager, _IHNPSManagerEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-552)]
        public virtual extern void AboutBox();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern int IsValid();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern int Initialize();
        /// <summary>
        /// Configurations are walked as a chain. This call returns the first handle, and
        /// Get_NextAdapterCfg takes the previous handle and returns the next one. No constant in
        /// this namespace names the value that ends the walk.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern int Get_FirstAdapterCfg();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern int Get_NextAdapterCfg([In] int phCfgPrev);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern int RefreshAdapterList();
        public virtual extern event _IHNPSManagerEvents_OnConfigChangeEventHandler OnConfigChange;
    }

    /// <summary>
    /// Has no properties or events. Every method takes int addresses plus sizes or header values.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("4DF7BD54-C289-459E-9CB6-D1B6F05F4ACF"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class HNPacketClass : IHNPacket, HNPacket
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern int IsValid();
        /// <summary>
        /// The checksum comes back as a short, so a value above 0x7FFF reads as negative: 0xFFFF
        /// arrives as -1. Cast it to ushort before comparing it or writing it into a header.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern short InetCheckSum([In] int pData, [In] int Length);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short TransportCheckSum([In] int pPacket, [In] int PacketLen, [In] int Proto, [In] int SrcIP, [In] int DstIP);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern int IPGenerate([In] int pIPPacket, [In] int PacketLen, [In] int Proto, [In] int SrcIP, [In] int DstIP);
        /// <summary>
        /// Ports travel as short, so port 50000 must be passed as unchecked((short)50000), which is
        /// -15536. A plain (short)50000 on a constant does not compile.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern int UDPGenerate([In] int pUDPPacket, [In] int PacketLen, [In] short SrcPort, [In] short DstPort);
        /// <summary>
        /// Seq and Ack are int, so sequence numbers above 2147483647 go in through
        /// unchecked((int)value). Win is a short and has the same 32767 limit as the ports.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern int TCPGenerate([In] int pTCPPacket, [In] short SrcPort, [In] short DstPort, [In] int Seq, [In] int Ack, [In] short Win);
    }

    /// <summary>
    /// Apart from acCreate and acDelete, the members are six single bits from 1 to 0x20. The enum
    /// has no [Flags] attribute, so ToString on a combination such as 0x21 prints "33" rather than
    /// member names.
    /// </summary>
    public enum HNAdapterConfigChange
    {
        /// <summary>
        /// acCreate sets all twelve low bits, so it overlaps every other change flag. Test for it
        /// by equality, not with a bit mask.
        /// </summary>
        acCreate = 0xfff,
        /// <summary>
        /// Zero means acDelete, so a value with no bits set cannot be told apart from a delete.
        /// </summary>
        acDelete = 0,
        acDhcpState = 0x20,
        acIpChange = 1,
        acIpDhcpChange = 2,
        acIpDnsChange = 8,
        acIpGatewayChange = 4,
        acZeroBroadcastState = 0x10
    }

    public enum HNMacFilter
    {
        /// <summary>
        /// Filter values are distinct bits and can be combined.
        /// </summary>
        mfAll = 8,
        mfBroadcast = 1,
        mfOwnerAll = 4,
        mfOwnerRecv = 2
    }

    /// <summary>
    /// These are consecutive codes 0 to 2, not bit flags, so test them by equality.
    /// </summary>
    public enum HNNetAdapterStateChange
    {
        scConnect = 0,
        scDisconnect = 1,
        scInterfaceDown = 2
    }

    /// <summary>
    /// Members are declared out of numeric order: atTokenRing is 1 and atFDDI is 2. AdapterType on
    /// HNAdapterConfigClass is an int, and casting it to this enum gives a named value only for -1
    /// through 3.
    /// </summary>
    public enum HNNetAdapterType
    {
        atEthernet = 0,
        atFDDI = 2,
        atTokenRing = 1,
        /// <summary>
        /// Negative, so it is never a valid array index.
        /// </summary>
        atUnknown = -1,
        atWAN = 3
    }

    /// <summary>
    /// Values 0 to 4 are adapter-driver counters and 5 to 8 are packet-filter counters.
    /// </summary>
    public enum HNStatisticsType
    {
        /// <summary>
        /// Members are listed out of numeric order. stNdisTranWithoutErr is 0 and stBpfProcess is
        /// the highest, at 8.
        /// </summary>
        stBpfAccept = 6,
        stBpfProcess = 8,
        stBpfReceive = 5,
        stBpfReject = 7,
        stNdisMissed = 4,
        stNdisRecvWithErr = 3,
        stNdisRecvWithoutErr = 1,
        stNdisTranWithErr = 2,
        stNdisTranWithoutErr = 0
    }

    /// <summary>
    /// Receives the component's _IHNAdapterEvents calls and forwards each one to the matching
    /// delegate field. The fields are public, so the code that wires the sink sets them directly.
    /// m_dwCookie keeps the connection-point cookie that is needed later to disconnect.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IHNAdapterEvents_SinkHelper : _IHNAdapterEvents
    {
        public _IHNAdapterEvents_OnPacketRecvEventHandler m_OnPacketRecvDelegate;
        public _IHNAdapterEvents_OnStatisticsEventHandler m_OnStatisticsDelegate;
        public _IHNAdapterEvents_OnAsyncSendEventHandler m_OnAsyncSendDelegate;
        public _IHNAdapterEvents_OnStateChangeEventHandler m_OnStateChangeDelegate;
        /// <summary>
        /// Connection-point cookie. Zero means the sink is not connected.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Each sink method forwards its event only when a handler is set. With no subscriber, the
        /// event is dropped silently.
        /// </summary>
        public void OnPacketRecv(int pPacket, int PacketSize, int LowNumberID, int HiNumberID, int LowTimeStamp, int HiTimeStamp)
        {
            if (this.m_OnPacketRecvDelegate != null)
            {
                // The six ints pass through unchanged. The ID and the timestamp each arrive as low
                // and high halves, so HiTimeStamp 1 with LowTimeStamp 0 joins to 4294967296.
                this.m_OnPacketRecvDelegate(pPacket, PacketSize, LowNumberID, HiNumberID, LowTimeStamp, HiTimeStamp);
            }
        }

        public void OnStatistics(int StatisticsType, int LowValue, int HiValue)
        {
            if (this.m_OnStatisticsDelegate != null)
            {
                // StatisticsType carries an HNStatisticsType code as an int. LowValue and HiValue
                // join the same way as the halves from the Get_ counters.
                this.m_OnStatisticsDelegate(StatisticsType, LowValue, HiValue);
            }
        }

        public void OnAsyncSend(int Key, int Count)
        {
            if (this.m_OnAsyncSendDelegate != null)
            {
                this.m_OnAsyncSendDelegate(Key, Count);
            }
        }

        public void OnStateChange(int State)
        {
            if (this.m_OnStateChangeDelegate != null)
            {
                // State is a raw int; HNNetAdapterStateChange gives names to 0, 1 and 2.
                this.m_OnStateChangeDelegate(State);
            }
        }

        /// <summary>
        /// Internal, so only the event-wiring code in this assembly creates sinks. They start with
        /// no cookie and no handlers.
        /// </summary>
        internal _IHNAdapterEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnPacketRecvDelegate = null;
            this.m_OnStatisticsDelegate = null;
            this.m_OnAsyncSendDelegate = null;
            this.m_OnStateChangeDelegate = null;
        }
    }

    /// <summary>
    /// Follows the same pattern for the manager's single OnConfigChange event, with its own cookie.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IHNPSManagerEvents_SinkHelper : _IHNPSManagerEvents
    {
        public _IHNPSManagerEvents_OnConfigChangeEventHandler m_OnConfigChangeDelegate;
        public int m_dwCookie;

        public void OnConfigChange(int hConfig, int ChangeType)
        {
            if (this.m_OnConfigChangeDelegate != null)
            {
                // ChangeType arrives as an int and can be read against HNAdapterConfigChange.
                // 0xfff equals acCreate, 0 equals acDelete, and other values are mixes of the six
                // single-bit flags.
                this.m_OnConfigChangeDelegate(hConfig, ChangeType);
            }
        }

        internal _IHNPSManagerEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnConfigChangeDelegate = null;
        }
    }
}
