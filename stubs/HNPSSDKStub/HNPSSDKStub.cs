// Stand-in for the packet SDK's native COM server and its packet driver, which can't be had here:
// five classes under the SDK's ProgIds, which CreateObject finds in this DLL beside the program.
// Its network cards are the machine's Linux interfaces; frames go out and come in through an
// AF_PACKET raw socket. Members the programs don't call throw NotSupportedException.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using HNPSSDK_XLib;

namespace HNPSSDKStub
{
    /// <summary>
    /// Handles of adapters (network interfaces) and user filters, shared by all the classes.
    /// </summary>
    static class Handles
    {
        static int last;
        static readonly Dictionary<int, object> objects = new Dictionary<int, object>();

        public static int Add(object value)
        {
            lock (objects) { objects[++last] = value; return last; }
        }

        /// <summary>An interface keeps its handle across Initialize calls.</summary>
        public static int Of(NetworkInterface nic)
        {
            lock (objects)
            {
                int handle = objects.Where(o => (o.Value as NetworkInterface)?.Name == nic.Name).Select(o => o.Key).FirstOrDefault();
                if (handle == 0)
                    return Add(nic);
                objects[handle] = nic;
                return handle;
            }
        }

        public static T Get<T>(int handle) where T : class
        {
            lock (objects) { object value; objects.TryGetValue(handle, out value); return value as T; }
        }
    }

    /// <summary>
    /// Raises events on the thread that created the object, through its SynchronizationContext,
    /// as an ActiveX control's events arrive.
    /// </summary>
    public abstract class EventSource
    {
        readonly SynchronizationContext context = SynchronizationContext.Current;
        readonly Thread thread = Thread.CurrentThread;

        protected void Raise(Action raise)
        {
            if (context == null || Thread.CurrentThread == thread)
                raise();
            else
                context.Post(state => raise(), null);
        }
    }

    [ProgId("HNPSSDK_XLib.HNPSManager")]
    public class PSManager : EventSource, HNPSManager
    {
        List<int> adapters;

        public event _IHNPSManagerEvents_OnConfigChangeEventHandler OnConfigChange;

        public void AboutBox()
        {
            MessageBox.Show("Stand-in for the packet SDK: its adapters are this machine's network interfaces.", "About");
        }

        public int Initialize()
        {
            adapters = NetworkInterface.GetAllNetworkInterfaces().Select(Handles.Of).ToList();
            foreach (int handle in adapters)
                Raise(() => OnConfigChange?.Invoke(handle, (int)_HNAdapterConfigChange.acCreate));
            return (int)HN_ERRORS.HNERR_OK;
        }

        public int Get_FirstAdapterCfg()
        {
            return adapters != null && adapters.Count > 0 ? adapters[0] : 0;
        }

        public int Get_NextAdapterCfg(int phCfgPrev)
        {
            int index = adapters == null ? -1 : adapters.IndexOf(phCfgPrev);
            return index >= 0 && index + 1 < adapters.Count ? adapters[index + 1] : 0;
        }

        public int IsValid() { throw new NotSupportedException(); }
        public int RefreshAdapterList() { throw new NotSupportedException(); }
    }

    [ProgId("HNPSSDK_XLib.HNAdapterConfig")]
    public class AdapterConfig : HNAdapterConfig
    {
        NetworkInterface nic;
        int handle;

        public int CtlHandle
        {
            get { return handle; }
            set { handle = value; nic = Handles.Get<NetworkInterface>(value); }
        }

        public string AdapterName { get { return nic.Name; } }
        public string AdapterDescription { get { return nic.Description; } }
        public int AdapterType { get { return (int)(nic.NetworkInterfaceType == NetworkInterfaceType.Ethernet ? _HNNetAdapterType.atEthernet : _HNNetAdapterType.atUnknown); } }
        public int AccessibleState { get { return nic.OperationalStatus == OperationalStatus.Down ? 0 : 1; } }
        public int ZeroBroadcastState { get { return 0; } }
        public int DhcpState { get { return Linux.Try(() => nic.GetIPProperties().GetIPv4Properties().IsDhcpEnabled) ? 1 : 0; } }
        public int MaxPacketSize { get { return Linux.MaxPacketSize(nic); } }
        public int MACHeaderSize { get { return Linux.MacHeaderSize; } }
        public int MACAddrSize { get { return nic.GetPhysicalAddress().GetAddressBytes().Length; } }

        public int Get_MACAddress(int pMACAddr, int BuffSize)
        {
            byte[] mac = nic.GetPhysicalAddress().GetAddressBytes();
            Marshal.Copy(mac, 0, new IntPtr(pMACAddr), Math.Min(mac.Length, BuffSize));
            return (int)HN_ERRORS.HNERR_OK;
        }

        UnicastIPAddressInformation[] Unicast
        {
            get { return nic.GetIPProperties().UnicastAddresses.Where(a => a.Address.AddressFamily == AddressFamily.InterNetwork).ToArray(); }
        }

        static IPAddress[] IPv4(Func<IEnumerable<IPAddress>> addresses)
        {
            return Linux.Try(() => addresses().Where(a => a.AddressFamily == AddressFamily.InterNetwork).ToArray()) ?? new IPAddress[0];
        }

        IPAddress[] Dhcp { get { return IPv4(() => nic.GetIPProperties().DhcpServerAddresses); } }
        IPAddress[] Gateways { get { return IPv4(() => nic.GetIPProperties().GatewayAddresses.Select(g => g.Address)); } }
        IPAddress[] Dns { get { return IPv4(() => nic.GetIPProperties().DnsAddresses); } }

        public int IpCount { get { return Unicast.Length; } }
        public string Get_Ip(int Index) { return Unicast[Index].Address.ToString(); }
        public string Get_SubnetMask(int Index) { return Unicast[Index].IPv4Mask.ToString(); }
        public int IpDhcpCount { get { return Dhcp.Length; } }
        public string Get_IpDhcp(int Index) { return Dhcp[Index].ToString(); }
        public int IpGatewayCount { get { return Gateways.Length; } }
        public string Get_IpGateway(int Index) { return Gateways[Index].ToString(); }
        public int IpDnsCount { get { return Dns.Length; } }
        public string Get_IpDns(int Index) { return Dns[Index].ToString(); }

        public int IsValid() { throw new NotSupportedException(); }
        public int Update(int ChangeType) { throw new NotSupportedException(); }
    }

    [ProgId("HNPSSDK_XLib.HNAdapter")]
    public class Adapter : EventSource, HNAdapter
    {
        static readonly string[] adapterCounters = { "tx_packets", "rx_packets", "tx_errors", "rx_errors", "rx_missed_errors" };
        // Filter counters: received, accepted, rejected, processed (_HNStatisticsType 5 to 8).
        readonly long[] filterCounters = new long[4];
        readonly long[] snapshot = new long[9];
        long number;
        NetworkInterface nic;
        int socket = -1;
        volatile bool running;
        List<Thread> threads;

        public event _IHNAdapterEvents_OnStateChangeEventHandler OnStateChange;
        public event _IHNAdapterEvents_OnAsyncSendEventHandler OnAsyncSend;
        public event _IHNAdapterEvents_OnStatisticsEventHandler OnStatistics;
        public event _IHNAdapterEvents_OnPacketRecvEventHandler OnPacketRecv;

        public int ConfigHandle { get; set; }
        public int ThreadCount { get; set; } = 1;
        public int MaxThreadCount { get { return Environment.ProcessorCount; } }
        public int UserFilter { get; set; }
        public int UserFilterActive { get; set; }
        public int MacFilter { get; set; }

        string Name { get { return Handles.Get<NetworkInterface>(ConfigHandle)?.Name; } }

        /// <summary>In units of 100 bit/s; the interface reports Mbps.</summary>
        public int LinkSpeed { get { return (int)Linux.Try(() => long.Parse(Linux.Read(Name, "speed")) * 10000); } }
        public int ConnectStatus { get { return Linux.Try(() => Linux.Read(Name, "carrier") == "1") ? 1 : 0; } }

        public int OpenAdapter()
        {
            NetworkInterface config = Handles.Get<NetworkInterface>(ConfigHandle);
            if (config == null)
                return (int)HN_ERRORS.HNERR_INVALID_HANDLE;
            if (socket >= 0)
                return (int)HN_ERRORS.HNERR_ADAPTER_ALREADY_OPENED;
            socket = Linux.Open(config.Name, (MacFilter & (int)_HNMacFilter.mfAll) != 0);
            if (socket < 0)
                return (int)HN_ERRORS.HNERR_ADAPTER_OPEN_ERR;
            nic = config;
            running = true;
            threads = Enumerable.Range(0, Math.Max(1, ThreadCount)).Select(i => new Thread(Receive) { IsBackground = true }).ToList();
            threads.ForEach(t => t.Start());
            return (int)HN_ERRORS.HNERR_OK;
        }

        public int CloseAdapter()
        {
            if (socket < 0)
                return (int)HN_ERRORS.HNERR_ADAPTER_NOT_OPENED;
            running = false;
            threads.ForEach(t => t.Join());
            Linux.close(socket);
            socket = -1;
            return (int)HN_ERRORS.HNERR_OK;
        }

        public int IsOpened() { return socket >= 0 ? 1 : 0; }

        /// <summary>
        /// Picks frames by their packet type (host 0, broadcast 1, outgoing 4) and the MAC filter.
        /// </summary>
        bool MacAccepts(byte packetType)
        {
            int filter = MacFilter;
            if ((filter & (int)_HNMacFilter.mfAll) != 0)
                return true;
            switch (packetType)
            {
                case 0: return (filter & (int)(_HNMacFilter.mfOwnerRecv | _HNMacFilter.mfOwnerAll)) != 0;
                case 1: return (filter & (int)_HNMacFilter.mfBroadcast) != 0;
                case 4: return (filter & (int)_HNMacFilter.mfOwnerAll) != 0;
                default: return false;
            }
        }

        void Receive()
        {
            byte[] frame = new byte[65536];
            byte[] from = new byte[20];
            IntPtr buffer = Marshal.AllocHGlobal(frame.Length);
            try
            {
                while (running)
                {
                    int fromLength = from.Length;
                    int size = Linux.recvfrom(socket, frame, frame.Length, 0, from, ref fromLength);
                    if (size <= 0 || !MacAccepts(from[10]))
                        continue;
                    Interlocked.Increment(ref filterCounters[0]);
                    if (UserFilterActive != 0 && (Handles.Get<UserFilter>(UserFilter)?.Run(frame, size) ?? 0) == 0)
                    {
                        Interlocked.Increment(ref filterCounters[2]);
                        continue;
                    }
                    Interlocked.Increment(ref filterCounters[1]);
                    Marshal.Copy(frame, 0, buffer, size);
                    long id = Interlocked.Increment(ref number), time = DateTime.Now.ToFileTime();
                    OnPacketRecv?.Invoke(buffer.ToInt32(), size, (int)id, (int)(id >> 32), (int)time, (int)(time >> 32));
                    Interlocked.Increment(ref filterCounters[3]);
                }
            }
            finally
            {
                Marshal.FreeHGlobal(buffer);
            }
        }

        /// <summary>
        /// Copies the frame, zero-padded to Ethernet's 60-byte minimum as a driver pads it.
        /// </summary>
        int Frame(int pPacket, int PacketSize, out byte[] frame)
        {
            frame = null;
            if (socket < 0)
                return (int)HN_ERRORS.HNERR_ADAPTER_NOT_OPENED;
            if (PacketSize <= 0 || PacketSize > Linux.MaxPacketSize(nic))
                return (int)HN_ERRORS.HNERR_SIZE_ERR;
            frame = new byte[Math.Max(PacketSize, 60)];
            Marshal.Copy(new IntPtr(pPacket), frame, 0, PacketSize);
            return (int)HN_ERRORS.HNERR_OK;
        }

        int Transmit(byte[] frame)
        {
            return Linux.send(socket, frame, frame.Length, 0) == frame.Length ? (int)HN_ERRORS.HNERR_OK : (int)HN_ERRORS.HNERR_ERROR;
        }

        public int SyncSend(int pPacket, int PacketSize)
        {
            byte[] frame;
            int result = Frame(pPacket, PacketSize, out frame);
            return result != (int)HN_ERRORS.HNERR_OK ? result : Transmit(frame);
        }

        public int AsyncSend(int pPacket, int PacketSize, int Count, int Key)
        {
            byte[] frame;
            int result = Frame(pPacket, PacketSize, out frame);
            if (result != (int)HN_ERRORS.HNERR_OK)
                return result;
            if (Count <= 0)
                return (int)HN_ERRORS.HNERR_COUNT_ERR;
            new Thread(() =>
            {
                int sent = Enumerable.Range(0, Count).Count(i => Transmit(frame) == (int)HN_ERRORS.HNERR_OK);
                Raise(() => OnAsyncSend?.Invoke(Key, sent));
            }) { IsBackground = true }.Start();
            return (int)HN_ERRORS.HNERR_OK;
        }

        long Current(int type)
        {
            return type < adapterCounters.Length ? long.Parse(Linux.Read(nic.Name, "statistics/" + adapterCounters[type])) : Interlocked.Read(ref filterCounters[type - adapterCounters.Length]);
        }

        int Update(int first, int last)
        {
            if (socket < 0)
                return (int)HN_ERRORS.HNERR_ADAPTER_NOT_OPENED;
            for (int type = first; type <= last; type++)
                snapshot[type] = Current(type);
            return (int)HN_ERRORS.HNERR_OK;
        }

        public int UpdateAdapterStatistics() { return Update(0, 4); }
        public int UpdateUserStatistics() { return Update(5, 8); }

        /// <summary>
        /// Refreshes one counter, as the Update calls do, and reports it through OnStatistics.
        /// </summary>
        public int Get_AsyncStatistics(int StatisticsType)
        {
            if (StatisticsType < 0 || StatisticsType >= snapshot.Length)
                return (int)HN_ERRORS.HNERR_WRONG_PARAMETER;
            int result = Update(StatisticsType, StatisticsType);
            long value = snapshot[StatisticsType];
            if (result == (int)HN_ERRORS.HNERR_OK)
                Raise(() => OnStatistics?.Invoke(StatisticsType, (int)value, (int)(value >> 32)));
            return result;
        }

        int Get(_HNStatisticsType type, out int pHiValue)
        {
            long value = snapshot[(int)type];
            pHiValue = (int)(value >> 32);
            return (int)value;
        }

        public int Get_TranWithoutErr(out int pHiValue) { return Get(_HNStatisticsType.stNdisTranWithoutErr, out pHiValue); }
        public int Get_RecvWithoutErr(out int pHiValue) { return Get(_HNStatisticsType.stNdisRecvWithoutErr, out pHiValue); }
        public int Get_TranWithErr(out int pHiValue) { return Get(_HNStatisticsType.stNdisTranWithErr, out pHiValue); }
        public int Get_RecvWithErr(out int pHiValue) { return Get(_HNStatisticsType.stNdisRecvWithErr, out pHiValue); }
        public int Get_Missed(out int pHiValue) { return Get(_HNStatisticsType.stNdisMissed, out pHiValue); }
        public int Get_RecvCount(out int pHiValue) { return Get(_HNStatisticsType.stBpfReceive, out pHiValue); }
        public int Get_AcceptCount(out int pHiValue) { return Get(_HNStatisticsType.stBpfAccept, out pHiValue); }
        public int Get_RejectCount(out int pHiValue) { return Get(_HNStatisticsType.stBpfReject, out pHiValue); }
        public int Get_ProcessCount(out int pHiValue) { return Get(_HNStatisticsType.stBpfProcess, out pHiValue); }

        public int IsValid() { throw new NotSupportedException(); }
    }

    /// <summary>
    /// A classic BPF program, run over each frame the adapter's MAC filter picks.
    /// </summary>
    [ProgId("HNPSSDK_XLib.HNUserFilter")]
    public class UserFilter : HNUserFilter
    {
        readonly List<HNBPF_INSTRUCTION> program = new List<HNBPF_INSTRUCTION>();
        readonly int handle;

        public UserFilter() { handle = Handles.Add(this); }

        public int CtlHandle { get { return handle; } }

        public int Clear()
        {
            lock (program) program.Clear();
            return (int)HN_ERRORS.HNERR_OK;
        }

        public int AddCmd(short Code, int k) { return AddJmp(Code, k, 0, 0); }

        public int AddJmp(short Code, int k, short TrueOffset, short FalseOffset)
        {
            lock (program) program.Add(new HNBPF_INSTRUCTION { Code = Code, k = k, jt = (byte)TrueOffset, jf = (byte)FalseOffset });
            return (int)HN_ERRORS.HNERR_OK;
        }

        /// <summary>Runs the program over the frame; 0 rejects it.</summary>
        public uint Run(byte[] p, int length)
        {
            HNBPF_INSTRUCTION[] instructions;
            lock (program) instructions = program.ToArray();
            uint A = 0, X = 0;
            uint[] mem = new uint[16];
            for (int pc = 0; pc < instructions.Length; pc++)
            {
                int code = instructions[pc].Code & 0xffff;
                uint k = (uint)instructions[pc].k;
                switch ((HN_BPF_Instructions)(code & 0x07))
                {
                    case HN_BPF_Instructions.BPF_LD:
                    case HN_BPF_Instructions.BPF_LDX:
                        uint value;
                        if (!Load(code, k, X, p, length, mem, out value))
                            return 0;
                        if ((code & 0x07) == (int)HN_BPF_Instructions.BPF_LD) A = value; else X = value;
                        break;
                    case HN_BPF_Instructions.BPF_ST:
                    case HN_BPF_Instructions.BPF_STX:
                        if (k >= mem.Length)
                            return 0;
                        mem[k] = (code & 0x07) == (int)HN_BPF_Instructions.BPF_ST ? A : X;
                        break;
                    case HN_BPF_Instructions.BPF_ALU:
                        uint operand = (code & (int)HN_BPF_Instructions.BPF_X) != 0 ? X : k;
                        switch ((HN_BPF_Instructions)(code & 0xf0))
                        {
                            case HN_BPF_Instructions.BPF_ADD: A += operand; break;
                            case HN_BPF_Instructions.BPF_SUB: A -= operand; break;
                            case HN_BPF_Instructions.BPF_MUL: A *= operand; break;
                            case HN_BPF_Instructions.BPF_DIV: if (operand == 0) return 0; A /= operand; break;
                            case HN_BPF_Instructions.BPF_OR: A |= operand; break;
                            case HN_BPF_Instructions.BPF_AND: A &= operand; break;
                            case HN_BPF_Instructions.BPF_LSH: A <<= (int)operand; break;
                            case HN_BPF_Instructions.BPF_RSH: A >>= (int)operand; break;
                            case HN_BPF_Instructions.BPF_NEG: A = (uint)-(int)A; break;
                            default: return 0;
                        }
                        break;
                    case HN_BPF_Instructions.BPF_JMP:
                        uint against = (code & (int)HN_BPF_Instructions.BPF_X) != 0 ? X : k;
                        bool taken;
                        switch ((HN_BPF_Instructions)(code & 0xf0))
                        {
                            case HN_BPF_Instructions.BPF_JA: pc += (int)k; continue;
                            case HN_BPF_Instructions.BPF_JEQ: taken = A == against; break;
                            case HN_BPF_Instructions.BPF_JGT: taken = A > against; break;
                            case HN_BPF_Instructions.BPF_JGE: taken = A >= against; break;
                            case HN_BPF_Instructions.BPF_JSET: taken = (A & against) != 0; break;
                            default: return 0;
                        }
                        pc += taken ? instructions[pc].jt : instructions[pc].jf;
                        break;
                    case HN_BPF_Instructions.BPF_RET:
                        return (code & 0x18) == (int)HN_BPF_Instructions.BPF_A ? A : k;
                    default:
                        if ((code & 0xf8) == (int)HN_BPF_Instructions.BPF_TXA) A = X; else X = A;
                        break;
                }
            }
            return 0;
        }

        /// <summary>
        /// A load of a word, halfword or byte (big-endian, zero-extended) by its mode; false when it
        /// reaches past the frame or the memory cells.
        /// </summary>
        static bool Load(int code, uint k, uint X, byte[] p, int length, uint[] mem, out uint value)
        {
            value = 0;
            long offset = k;
            switch ((HN_BPF_Instructions)(code & 0xe0))
            {
                case HN_BPF_Instructions.BPF_IMM: value = k; return true;
                case HN_BPF_Instructions.BPF_LEN: value = (uint)length; return true;
                case HN_BPF_Instructions.BPF_MEM:
                    if (k >= mem.Length) return false;
                    value = mem[k];
                    return true;
                case HN_BPF_Instructions.BPF_MSH:
                    if (k >= length) return false;
                    value = (uint)(p[k] & 0x0f) << 2;
                    return true;
                case HN_BPF_Instructions.BPF_IND:
                    offset += X;
                    break;
                case HN_BPF_Instructions.BPF_ABS:
                    break;
                default:
                    return false;
            }
            int size = (code & 0x18) == (int)HN_BPF_Instructions.BPF_H ? 2 : (code & 0x18) == (int)HN_BPF_Instructions.BPF_B ? 1 : 4;
            if (offset + size > length)
                return false;
            for (int i = 0; i < size; i++)
                value = value << 8 | p[offset + i];
            return true;
        }

        public int IsValid() { throw new NotSupportedException(); }
        public int CheckFilter() { throw new NotSupportedException(); }
        public int CheckPacket(int pPacket, int PacketSize) { throw new NotSupportedException(); }
        public int LoadFromFile(string FileName) { throw new NotSupportedException(); }
        public int SaveToFile(string FileName) { throw new NotSupportedException(); }
        public int LoadFromMemory(int pProgramm, int Size) { throw new NotSupportedException(); }
        public int SaveToMemory(int pProgramm, int Size) { throw new NotSupportedException(); }
    }

    [ProgId("HNPSSDK_XLib.HNPacket")]
    public class Packet : HNPacket
    {
        static int identification;

        /// <summary>
        /// The Internet checksum over Length bytes, summed in memory order, so that writing the
        /// result as a native Int16 puts it in the packet in network order.
        /// </summary>
        public short InetCheckSum(int pData, int Length)
        {
            IntPtr data = new IntPtr(pData);
            uint sum = 0;
            for (int i = 0; i + 1 < Length; i += 2)
                sum += (ushort)Marshal.ReadInt16(data, i);
            if ((Length & 1) != 0)
                sum += Marshal.ReadByte(data, Length - 1);
            while ((sum >> 16) != 0)
                sum = (sum & 0xffff) + (sum >> 16);
            return (short)~sum;
        }

        /// <summary>
        /// Writes a 20-byte IPv4 header; SrcIP and DstIP are already in network order.
        /// </summary>
        public int IPGenerate(int pIPPacket, int PacketLen, int Proto, int SrcIP, int DstIP)
        {
            int id = Interlocked.Increment(ref identification);
            byte[] header = { 0x45, 0, (byte)(PacketLen >> 8), (byte)PacketLen, (byte)(id >> 8), (byte)id, 0, 0, 128, (byte)Proto, 0, 0 };
            header = header.Concat(BitConverter.GetBytes(SrcIP)).Concat(BitConverter.GetBytes(DstIP)).ToArray();
            Marshal.Copy(header, 0, new IntPtr(pIPPacket), header.Length);
            Marshal.WriteInt16(new IntPtr(pIPPacket), 10, InetCheckSum(pIPPacket, header.Length));
            return (int)HN_ERRORS.HNERR_OK;
        }

        public int IsValid() { throw new NotSupportedException(); }
        public short TransportCheckSum(int pPacket, int PacketLen, int Proto, int SrcIP, int DstIP) { throw new NotSupportedException(); }
        public int UDPGenerate(int pUDPPacket, int PacketLen, short SrcPort, short DstPort) { throw new NotSupportedException(); }
        public int TCPGenerate(int pTCPPacket, short SrcPort, short DstPort, int Seq, int Ack, short Win) { throw new NotSupportedException(); }
    }

    /// <summary>
    /// The Linux side: the interface's files under /sys/class/net and an AF_PACKET socket.
    /// </summary>
    static class Linux
    {
        public const int MacHeaderSize = 14;
        const int AF_PACKET = 17, SOCK_RAW = 3, ETH_P_ALL_BE = 0x0300, SOL_SOCKET = 1, SO_RCVTIMEO = 20;
        const int SOL_PACKET = 263, PACKET_ADD_MEMBERSHIP = 1, PACKET_MR_PROMISC = 1;

        [DllImport("libc", SetLastError = true)] static extern int socket(int domain, int type, int protocol);
        [DllImport("libc", SetLastError = true)] static extern int bind(int fd, byte[] address, int length);
        [DllImport("libc", SetLastError = true)] static extern int setsockopt(int fd, int level, int name, byte[] value, int length);
        [DllImport("libc")] static extern int if_nametoindex(string name);
        [DllImport("libc", SetLastError = true)] public static extern int recvfrom(int fd, byte[] buffer, int length, int flags, byte[] from, ref int fromLength);
        [DllImport("libc", SetLastError = true)] public static extern int send(int fd, byte[] buffer, int length, int flags);
        [DllImport("libc")] public static extern int close(int fd);

        public static T Try<T>(Func<T> read)
        {
            try { return read(); } catch (Exception) { return default(T); }
        }

        public static string Read(string name, string file)
        {
            return File.ReadAllText("/sys/class/net/" + name + "/" + file).Trim();
        }

        public static int MaxPacketSize(NetworkInterface nic)
        {
            return int.Parse(Read(nic.Name, "mtu")) + MacHeaderSize;
        }

        /// <summary>
        /// A raw socket bound to the interface, promiscuous when asked, with a receive timeout so
        /// that the receive threads see a close.
        /// </summary>
        public static int Open(string name, bool promiscuous)
        {
            int fd = socket(AF_PACKET, SOCK_RAW, ETH_P_ALL_BE);
            if (fd < 0)
                return -1;
            int index = if_nametoindex(name);
            byte[] address = new byte[20];
            BitConverter.GetBytes((short)AF_PACKET).CopyTo(address, 0);
            BitConverter.GetBytes((short)ETH_P_ALL_BE).CopyTo(address, 2);
            BitConverter.GetBytes(index).CopyTo(address, 4);
            byte[] membership = new byte[16];
            BitConverter.GetBytes(index).CopyTo(membership, 0);
            BitConverter.GetBytes((short)PACKET_MR_PROMISC).CopyTo(membership, 4);
            byte[] timeout = new byte[8].Concat(BitConverter.GetBytes(100000L)).ToArray();
            if (bind(fd, address, address.Length) != 0
                || (promiscuous && setsockopt(fd, SOL_PACKET, PACKET_ADD_MEMBERSHIP, membership, membership.Length) != 0)
                || setsockopt(fd, SOL_SOCKET, SO_RCVTIMEO, timeout, timeout.Length) != 0)
            {
                close(fd);
                return -1;
            }
            return fd;
        }
    }
}
