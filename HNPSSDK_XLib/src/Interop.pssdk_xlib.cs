/*
 * Declares the .NET view of a COM type library: one creatable user-filter class, dual interfaces
 * for an adapter, its configuration, a manager, a packet helper and the user filter, two
 * dispatch-only event interfaces, and the enums and structs that go with them. No method or
 * property here has a managed body. Calls go through the runtime's COM wrapper to the native
 * component, so this file fixes only Guids, vtable order, dispatch ids and marshaling. Almost
 * every argument and result crosses as a plain int, so enum values must be cast both ways, and
 * several quantities arrive as Low/Hi int pairs. Events run the other way: native code calls the
 * dispatch source interfaces, and the _Event interfaces with their named providers turn those
 * calls into .NET delegate invocations. Warning 1591 (missing XML doc comment on a public member)
 * is turned off for the file and restored after the namespace.
 */
#pragma warning disable 1591

namespace HNPSSDK_XLib {
    using System;
    
    
    /// <summary>
    /// A ComImport class marked FCanCreate, so new HNUserFilterClass() asks COM to create the
    /// object registered under this Guid. ClassInterfaceType.None means no class interface is
    /// produced, and callers reach the object through IHNUserFilter or HNUserFilter. The runtime
    /// forwards each virtual extern member to the matching member of those interfaces. Its DispIds
    /// therefore have to stay equal to the ones in IHNUserFilter.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("AA7204FC-4A09-4E2A-BA02-A45CC21F9B67")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class HNUserFilterClass : IHNUserFilter, HNUserFilter {
        
        /// <summary>
        /// There is no PreserveSig, so the runtime treats the native method as returning an HRESULT
        /// and uses this int as its out value. A failing HRESULT is thrown as an exception instead
        /// of being returned, which means callers have to handle both exceptions and the int
        /// result. The same holds for every method in this file that lacks PreserveSig.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern int IsValid();
        
        /// <summary>
        /// Here CtlHandle has only a getter, while IHNAdapterConfig.CtlHandle has both a getter and
        /// a setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern int CtlHandle { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }
        
        /// <summary>
        /// DispIds 3 and 8 are not used here or in IHNUserFilter. Leave the numbers as they are
        /// instead of closing the gaps, because late-bound callers find members by id.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern int Clear();
        
        /// <summary>
        /// Code is an opcode built by OR-ing HN_BPF_Instructions values and casting the result to
        /// short. In classic BPF, BPF_LD|BPF_H|BPF_ABS = 0|8|32 = 40 with k = 12 loads the 16-bit
        /// value at byte offset 12 of the packet. BPF_RET|BPF_K = 6 with k = 0 returns zero, which
        /// means reject.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        public virtual extern int AddCmd([System.Runtime.InteropServices.InAttribute()] short Code, [System.Runtime.InteropServices.InAttribute()] int k);
        
        /// <summary>
        /// For a conditional jump the opcode is, for example, BPF_JMP|BPF_JEQ|BPF_K = 5|16|0 = 21,
        /// which compares the accumulator with k. In classic BPF each offset counts the
        /// instructions skipped after this one. TrueOffset 0 and FalseOffset 1 therefore fall
        /// through on a match and skip one instruction otherwise. The offsets are passed as short,
        /// but _HNBPF_INSTRUCTION stores jt and jf as bytes, which holds only 0 to 255.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        public virtual extern int AddJmp([System.Runtime.InteropServices.InAttribute()] short Code, [System.Runtime.InteropServices.InAttribute()] int k, [System.Runtime.InteropServices.InAttribute()] short TrueOffset, [System.Runtime.InteropServices.InAttribute()] short FalseOffset);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        public virtual extern int CheckFilter();
        
        /// <summary>
        /// pPacket and PacketSize are passed by value as ints, and the marshaler copies no buffer.
        /// Any memory they refer to has to be allocated, pinned and kept alive by the caller for
        /// the whole call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        public virtual extern int CheckPacket([System.Runtime.InteropServices.InAttribute()] int pPacket, [System.Runtime.InteropServices.InAttribute()] int PacketSize);
        
        /// <summary>
        /// The string is marshaled as a BSTR allocated for the call and freed after it, and a null
        /// string goes across as a null BSTR. SaveToFile below marshals its string the same way.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        public virtual extern int LoadFromFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(11)]
        public virtual extern int SaveToFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// LoadFromMemory and SaveToMemory both take a location and a size as plain ints. The
        /// caller owns that memory, and the marshaler neither copies nor pins it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(12)]
        public virtual extern int LoadFromMemory([System.Runtime.InteropServices.InAttribute()] int pProgramm, [System.Runtime.InteropServices.InAttribute()] int Size);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(13)]
        public virtual extern int SaveToMemory([System.Runtime.InteropServices.InAttribute()] int pProgramm, [System.Runtime.InteropServices.InAttribute()] int Size);
    }

    /// <summary>
    /// Classic BPF opcode parts that are combined with |. The class uses the low three bits. For
    /// loads and stores, the size uses bits 3 and 4 and the mode uses bits 5 to 7. For ALU and jump
    /// classes, the operation uses bits 4 to 7 and the source uses bit 3. Values repeat across
    /// groups (8 is both BPF_H and BPF_X, and 16 is BPF_B, BPF_SUB, BPF_JEQ and BPF_A), so the
    /// class decides how the other bits are read.
    /// </summary>
    public enum HN_BPF_Instructions {
        
        /// <summary>
        /// The instruction classes take the values 0 to 7, which fills the low three bits. Every
        /// opcode includes exactly one of them.
        /// </summary>
        BPF_LD = 0,
        
        BPF_LDX = 1,
        
        BPF_ST = 2,
        
        BPF_STX = 3,
        
        BPF_ALU = 4,
        
        BPF_JMP = 5,
        
        BPF_RET = 6,
        
        BPF_MISC = 7,
        
        /// <summary>
        /// Load sizes: BPF_W is 32 bits, BPF_H is 16 bits and BPF_B is 8 bits. BPF_W is 0, the same
        /// as BPF_LD, so a 32-bit absolute load is just BPF_ABS = 32.
        /// </summary>
        BPF_W = 0,
        
        BPF_H = 8,
        
        BPF_B = 16,
        
        /// <summary>
        /// Addressing modes for loads. BPF_IMM uses k itself. BPF_ABS reads at offset k. BPF_IND
        /// reads at X plus k. BPF_MEM uses scratch slot k. BPF_LEN uses the packet length. BPF_MSH,
        /// with BPF_LDX|BPF_B (1|16|160 = 177), puts 4 times the low nibble of the byte at k into
        /// X.
        /// </summary>
        BPF_IMM = 0,
        
        BPF_ABS = 32,
        
        BPF_IND = 64,
        
        BPF_MEM = 96,
        
        BPF_LEN = 128,
        
        BPF_MSH = 160,
        
        /// <summary>
        /// ALU operations step by 16 and combine with BPF_ALU and a source bit. For example,
        /// BPF_ALU|BPF_AND|BPF_K = 4|80|0 = 84 masks the accumulator with k, and BPF_NEG (4|128 =
        /// 132) ignores the source.
        /// </summary>
        BPF_ADD = 0,
        
        BPF_SUB = 16,
        
        BPF_MUL = 32,
        
        BPF_DIV = 48,
        
        BPF_OR = 64,
        
        BPF_AND = 80,
        
        BPF_LSH = 96,
        
        BPF_RSH = 112,
        
        BPF_NEG = 128,
        
        /// <summary>
        /// Jump tests. BPF_JA = 0 is the unconditional jump: it moves by k and ignores jt and jf.
        /// The other three tests compare the accumulator with k or X and then branch by jt or jf.
        /// </summary>
        BPF_JA = 0,
        
        BPF_JEQ = 16,
        
        BPF_JGT = 32,
        
        BPF_JGE = 48,
        
        BPF_JSET = 64,
        
        /// <summary>
        /// BPF_X and BPF_K pick the operand for ALU and jump instructions: the X register or the
        /// constant k. BPF_X has the same bit as BPF_H, but it is read as a source here because the
        /// class differs.
        /// </summary>
        BPF_X = 8,
        
        BPF_K = 0,
        
        /// <summary>
        /// In classic BPF, BPF_A with BPF_RET returns the accumulator: BPF_RET|BPF_A = 6|16 = 22.
        /// BPF_K with BPF_RET returns k.
        /// </summary>
        BPF_A = 16,
        
        /// <summary>
        /// Register moves under BPF_MISC: BPF_MISC|BPF_TAX = 7 copies A into X, and
        /// BPF_MISC|BPF_TXA = 135 copies X into A.
        /// </summary>
        BPF_TAX = 0,
        
        BPF_TXA = 128,
    }
    
    /// <summary>
    /// Result codes. HNERR_OK is 0, 1 to 18 form one group, 100 to 110 form another, and
    /// HNERR_ERROR stands apart at 99999. _HN_ERRORS below holds the same names and values, so
    /// casting an int to either enum gives the same meaning. No member here is typed to return this
    /// enum, so an int result must be cast to compare.
    /// </summary>
    public enum HN_ERRORS {
        
        HNERR_OK = 0,
        
        HNERR_ERROR = 99999,
        
        HNERR_WRONG_OS = 1,
        
        HNERR_CONFIG_NOT_DEFINED = 2,
        
        HNERR_REG_OPEN_ERROR = 3,
        
        HNERR_ADDR_ERR = 4,
        
        HNERR_SIZE_ERR = 5,
        
        HNERR_COUNT_ERR = 6,
        
        HNERR_DRIVER_NOT_LOADED = 7,
        
        HNERR_CONTROL_NOT_OPENED = 8,
        
        HNERR_ADAPTER_NOT_OPENED = 9,
        
        HNERR_ADAPTER_ALREADY_OPENED = 10,
        
        HNERR_ADAPTER_OPEN_ERR = 11,
        
        HNERR_ADAPTER_REQ_ERR = 12,
        
        HNERR_ADAPTER_LIST_ERR = 13,
        
        HNERR_ADAPTER_STATE_ERR = 14,
        
        HNERR_ADAPTER_THREAD_ERR = 15,
        
        HNERR_ADAPTER_THREAD_COUNT = 16,
        
        HNERR_MEM_ALLOC_ERROR = 17,
        
        HNERR_INVALID_HANDLE = 18,
        
        /// <summary>
        /// HNERR_FLT_ERR and HNERR_FLT_BAD_LEN are both 100. A switch cannot use both as case
        /// labels, and converting 100 back to a name gives only one of them.
        /// </summary>
        HNERR_FLT_ERR = 100,
        
        HNERR_FLT_BAD_LEN = 100,
        
        HNERR_NO_RET = 101,
        
        HNERR_WORK_MEM = 102,
        
        HNERR_JMP_TO_LONG = 103,
        
        HNERR_WRONG_INSTRUCTION = 104,
        
        HNERR_WRONG_PARAMETER = 105,
        
        HNERR_NO_PROGRAMM = 106,
        
        HNERR_LOAD_FILE_ERROR = 107,
        
        HNERR_SAVE_FILE_ERROR = 108,
        
        HNERR_BUFFER_TOO_SMALL = 109,
        
        HNERR_BUFFER_ERROR = 110,
    }
    
    /// <summary>
    /// With sequential layout and Pack 4, Code sits at offset 0, jt at 2, jf at 3 and k at 4, for 8
    /// bytes in total.
    /// </summary>
    [System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential, Pack=4)]
    public struct _HNBPF_INSTRUCTION {
        
        /// <summary>
        /// The same opcode that AddCmd and AddJmp take, built from HN_BPF_Instructions.
        /// </summary>
        public short Code;
        
        /// <summary>
        /// jt and jf are single unsigned bytes, so each branch offset is limited to 0 to 255.
        /// </summary>
        public byte jt;
        
        public byte jf;
        
        public int k;
    }
    
    /// <summary>
    /// CommandCount sits at offset 0. SizeConst 1 makes the marshaler copy exactly one Instructions
    /// element, whatever CommandCount says, so longer instruction lists cannot move through this
    /// struct's marshaling.
    /// </summary>
    [System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential, Pack=4)]
    public struct _HNBPF_PROGRAMM {
        
        public int CommandCount;
        
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst=1, ArraySubType=(System.Runtime.InteropServices.UnmanagedType)80)]
        public HNBPF_INSTRUCTION[] Instructions;
    }
    
    /// <summary>
    /// Each change kind from 1 to 32 is its own bit, so kinds can be OR-ed. For example,
    /// acIpChange|acIpDnsChange = 1|8 = 9, and (9 &amp; 8) != 0 finds the DNS bit. acCreate is
    /// 4095, twelve set bits, so it contains every other kind. acDelete is 0, so test it with ==,
    /// because HasFlag(acDelete) is true for any value.
    /// </summary>
    public enum _HNAdapterConfigChange {
        
        acDelete = 0,
        
        acIpChange = 1,
        
        acIpDhcpChange = 2,
        
        acIpGatewayChange = 4,
        
        acIpDnsChange = 8,
        
        acZeroBroadcastState = 16,
        
        acDhcpState = 32,
        
        acCreate = 4095,
    }
    
    /// <summary>
    /// Each MAC filter value is a single bit, so filters combine, for example
    /// mfBroadcast|mfOwnerRecv = 3. A combination must be cast to int to pass it to an int property
    /// such as IHNAdapter.MacFilter.
    /// </summary>
    public enum _HNMacFilter {
        
        mfBroadcast = 1,
        
        mfOwnerRecv = 2,
        
        mfOwnerAll = 4,
        
        mfAll = 8,
    }
    
    /// <summary>
    /// Consecutive values 0 to 2. Casting an int such as OnStateChange's State to this enum does
    /// not check the value.
    /// </summary>
    public enum _HNNetAdapterStateChange {
        
        scConnect = 0,
        
        scDisconnect = 1,
        
        scInterfaceDown = 2,
    }
    
    /// <summary>
    /// atUnknown is -1. A cast from an int such as IHNAdapterConfig.AdapterType accepts any number,
    /// so use Enum.IsDefined to tell a listed type from an unlisted one.
    /// </summary>
    public enum _HNNetAdapterType {
        
        atEthernet = 0,
        
        atTokenRing = 1,
        
        atFDDI = 2,
        
        atWAN = 3,
        
        atUnknown = -1,
    }
    
    /// <summary>
    /// The first five values, 0 to 4, are adapter counters and 5 to 8 are filter counters.
    /// IHNAdapter.Get_AsyncStatistics and the OnStatistics event take this as an int, for example
    /// (int)_HNStatisticsType.stBpfAccept = 6.
    /// </summary>
    public enum _HNStatisticsType {
        
        stNdisTranWithoutErr = 0,
        
        stNdisRecvWithoutErr = 1,
        
        stNdisTranWithErr = 2,
        
        stNdisRecvWithErr = 3,
        
        stNdisMissed = 4,
        
        stBpfReceive = 5,
        
        stBpfAccept = 6,
        
        stBpfReject = 7,
        
        stBpfProcess = 8,
    }
    
    /// <summary>
    /// Same names and values as HN_ERRORS, including the two names on 100, so a value cast between
    /// the two enums keeps its meaning.
    /// </summary>
    public enum _HN_ERRORS {
        
        HNERR_OK = 0,
        
        HNERR_ERROR = 99999,
        
        HNERR_WRONG_OS = 1,
        
        HNERR_CONFIG_NOT_DEFINED = 2,
        
        HNERR_REG_OPEN_ERROR = 3,
        
        HNERR_ADDR_ERR = 4,
        
        HNERR_SIZE_ERR = 5,
        
        HNERR_COUNT_ERR = 6,
        
        HNERR_DRIVER_NOT_LOADED = 7,
        
        HNERR_CONTROL_NOT_OPENED = 8,
        
        HNERR_ADAPTER_NOT_OPENED = 9,
        
        HNERR_ADAPTER_ALREADY_OPENED = 10,
        
        HNERR_ADAPTER_OPEN_ERR = 11,
        
        HNERR_ADAPTER_REQ_ERR = 12,
        
        HNERR_ADAPTER_LIST_ERR = 13,
        
        HNERR_ADAPTER_STATE_ERR = 14,
        
        HNERR_ADAPTER_THREAD_ERR = 15,
        
        HNERR_ADAPTER_THREAD_COUNT = 16,
        
        HNERR_MEM_ALLOC_ERROR = 17,
        
        HNERR_INVALID_HANDLE = 18,
        
        HNERR_FLT_ERR = 100,
        
        HNERR_FLT_BAD_LEN = 100,
        
        HNERR_NO_RET = 101,
        
        HNERR_WORK_MEM = 102,
        
        HNERR_JMP_TO_LONG = 103,
        
        HNERR_WRONG_INSTRUCTION = 104,
        
        HNERR_WRONG_PARAMETER = 105,
        
        HNERR_NO_PROGRAMM = 106,
        
        HNERR_LOAD_FILE_ERROR = 107,
        
        HNERR_SAVE_FILE_ERROR = 108,
        
        HNERR_BUFFER_TOO_SMALL = 109,
        
        HNERR_BUFFER_ERROR = 110,
    }
    
    /// <summary>
    /// For a dual ComImport interface the vtable slot is taken from declaration order, so methods
    /// must not be reordered, inserted or removed.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("9009E70D-01E7-4EDC-88EC-0B1313A474B4")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IHNAdapter {
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IsValid();
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int OpenAdapter();
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int CloseAdapter();
        
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IsOpened();
        
        /// <summary>
        /// Each property accessor takes its own vtable slot, getter first and then setter. Adding
        /// or removing a setter shifts every later slot, just as moving a method would.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        int ConfigHandle {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        int ThreadCount {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        int MaxThreadCount {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        int UserFilter {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        int UserFilterActive {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// A plain int, so an _HNMacFilter value or combination has to be cast to int when setting
        /// it and cast back when reading it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        int MacFilter {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        int LinkSpeed {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        int ConnectStatus {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// The statistics getters return one int and give another through pHiValue. If the pair
        /// forms one 64-bit count, combine it as ((long)hi &lt;&lt; 32) | (uint)low. The uint cast
        /// stops a low half of 2^31 or more, which arrives negative, from spreading its sign. For
        /// example, hi 1 and low 5 give 4294967301.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_RecvCount(out int pHiValue);
        
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_AcceptCount(out int pHiValue);
        
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_RejectCount(out int pHiValue);
        
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_ProcessCount(out int pHiValue);
        
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_TranWithoutErr(out int pHiValue);
        
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_RecvWithoutErr(out int pHiValue);
        
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_TranWithErr(out int pHiValue);
        
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_RecvWithErr(out int pHiValue);
        
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_Missed(out int pHiValue);
        
        /// <summary>
        /// The send data is referred to only by int values, so the caller keeps the memory valid
        /// and unmoved for the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SyncSend([System.Runtime.InteropServices.InAttribute()] int pPacket, [System.Runtime.InteropServices.InAttribute()] int PacketSize);
        
        /// <summary>
        /// Key and Count have the same names as the arguments the OnAsyncSend event delivers.
        /// Because the event arrives later, any memory named by pPacket may need to stay valid
        /// beyond this call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int AsyncSend([System.Runtime.InteropServices.InAttribute()] int pPacket, [System.Runtime.InteropServices.InAttribute()] int PacketSize, [System.Runtime.InteropServices.InAttribute()] int Count, [System.Runtime.InteropServices.InAttribute()] int Key);
        
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int UpdateUserStatistics();
        
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int UpdateAdapterStatistics();
        
        /// <summary>
        /// StatisticsType is an int, so pass a cast _HNStatisticsType value. The result is one int,
        /// with no high half.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_AsyncStatistics([System.Runtime.InteropServices.InAttribute()] int StatisticsType);
    }
    
    /// <summary>
    /// Also dual, so the same rule applies: each method and accessor has a vtable slot fixed by
    /// declaration order.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("F6154629-A7B0-499C-ACC1-EE44380318AF")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IHNAdapterConfig {
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IsValid();
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        int CtlHandle {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// The runtime converts the returned BSTR into a string and frees the native copy, so the
        /// caller gets an ordinary managed string. Every BStr return in this interface works the
        /// same way.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        string AdapterName {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        string AdapterDescription {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        int AdapterType {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        int AccessibleState {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        int ZeroBroadcastState {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        int DhcpState {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// The MAC bytes are written into caller memory named by an int. The caller allocates it,
        /// and BuffSize tells the native side how large it is.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_MACAddress([System.Runtime.InteropServices.InAttribute()] int pMACAddr, [System.Runtime.InteropServices.InAttribute()] int BuffSize);
        
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        int MaxPacketSize {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        int MACHeaderSize {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        int MACAddrSize {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// Each address list comes as a Count property plus an indexed Get_ method, as with
        /// IpDhcpCount, IpGatewayCount and IpDnsCount below. The declarations do not fix whether
        /// Index starts at 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        int IpCount {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string Get_Ip([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string Get_SubnetMask([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        int IpDhcpCount {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string Get_IpDhcp([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        int IpGatewayCount {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string Get_IpGateway([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        int IpDnsCount {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string Get_IpDns([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// ChangeType is a plain int. Its name matches the _HNAdapterConfigChange values, which
        /// would be cast to int here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Update([System.Runtime.InteropServices.InAttribute()] int ChangeType);
    }
    
    /// <summary>
    /// The DispIds used are -552, 1, 5, 7, 8 and 9. The gaps must stay, because late-bound calls
    /// match by id and not by position.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("6A8919C0-5B91-4C5E-9EF2-6B6FA3AAA1A5")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IHNPSManager {
        
        /// <summary>
        /// -552 is the standard dispatch id that ActiveX controls reserve for an about box. The
        /// void return means the native method returns only an HRESULT, and the runtime turns a
        /// failure into an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IsValid();
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Initialize();
        
        /// <summary>
        /// Walking the configurations means calling Get_FirstAdapterCfg once and then passing each
        /// result back into Get_NextAdapterCfg. The value that ends the walk is decided by the
        /// native component.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_FirstAdapterCfg();
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Get_NextAdapterCfg([System.Runtime.InteropServices.InAttribute()] int phCfgPrev);
        
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int RefreshAdapterList();
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("E0B1A9ED-1FAC-42F5-972C-55B453799B19")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IHNPacket {
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IsValid();
        
        /// <summary>
        /// The checksum comes back as a signed short, so a value of 0x8000 or more is negative:
        /// 0xFFFF arrives as -1. Use unchecked((ushort)result) to get the 16-bit value.
        /// TransportCheckSum returns in the same form.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        short InetCheckSum([System.Runtime.InteropServices.InAttribute()] int pData, [System.Runtime.InteropServices.InAttribute()] int Length);
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        short TransportCheckSum([System.Runtime.InteropServices.InAttribute()] int pPacket, [System.Runtime.InteropServices.InAttribute()] int PacketLen, [System.Runtime.InteropServices.InAttribute()] int Proto, [System.Runtime.InteropServices.InAttribute()] int SrcIP, [System.Runtime.InteropServices.InAttribute()] int DstIP);
        
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IPGenerate([System.Runtime.InteropServices.InAttribute()] int pIPPacket, [System.Runtime.InteropServices.InAttribute()] int PacketLen, [System.Runtime.InteropServices.InAttribute()] int Proto, [System.Runtime.InteropServices.InAttribute()] int SrcIP, [System.Runtime.InteropServices.InAttribute()] int DstIP);
        
        /// <summary>
        /// Ports are signed shorts, so a port above 32767 must be passed with an unchecked cast.
        /// For example, unchecked((short)50000) is -15536, which has the same 16 bits.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int UDPGenerate([System.Runtime.InteropServices.InAttribute()] int pUDPPacket, [System.Runtime.InteropServices.InAttribute()] int PacketLen, [System.Runtime.InteropServices.InAttribute()] short SrcPort, [System.Runtime.InteropServices.InAttribute()] short DstPort);
        
        /// <summary>
        /// Seq and Ack are signed ints, so values of 2^31 or more go in through
        /// unchecked((int)value). Win is a short and, like the ports, needs an unchecked cast above
        /// 32767.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int TCPGenerate([System.Runtime.InteropServices.InAttribute()] int pTCPPacket, [System.Runtime.InteropServices.InAttribute()] short SrcPort, [System.Runtime.InteropServices.InAttribute()] short DstPort, [System.Runtime.InteropServices.InAttribute()] int Seq, [System.Runtime.InteropServices.InAttribute()] int Ack, [System.Runtime.InteropServices.InAttribute()] short Win);
    }
    
    /// <summary>
    /// The dual interface behind HNUserFilterClass. Its DispIds and declaration order have to match
    /// that class and the native vtable.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("52E6D70A-7ECF-4A48-AEBB-BF18FD40316A")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IHNUserFilter {
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IsValid();
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        int CtlHandle {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int AddCmd([System.Runtime.InteropServices.InAttribute()] short Code, [System.Runtime.InteropServices.InAttribute()] int k);
        
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int AddJmp([System.Runtime.InteropServices.InAttribute()] short Code, [System.Runtime.InteropServices.InAttribute()] int k, [System.Runtime.InteropServices.InAttribute()] short TrueOffset, [System.Runtime.InteropServices.InAttribute()] short FalseOffset);
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int CheckFilter();
        
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int CheckPacket([System.Runtime.InteropServices.InAttribute()] int pPacket, [System.Runtime.InteropServices.InAttribute()] int PacketSize);
        
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int LoadFromFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SaveToFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int LoadFromMemory([System.Runtime.InteropServices.InAttribute()] int pProgramm, [System.Runtime.InteropServices.InAttribute()] int Size);
        
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SaveToMemory([System.Runtime.InteropServices.InAttribute()] int pProgramm, [System.Runtime.InteropServices.InAttribute()] int Size);
    }
    
    /// <summary>
    /// A dispatch-only source interface. Dispatch uses the DispIds, so they must match the native
    /// component's event numbering.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("4637A810-3CEB-4A64-A4EE-2C465200B331")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _IHNAdapterEvents {
        
        /// <summary>
        /// State is a plain int, and the handler casts it if it wants _HNNetAdapterStateChange
        /// names.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnStateChange([System.Runtime.InteropServices.InAttribute()] int State);
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnAsyncSend([System.Runtime.InteropServices.InAttribute()] int Key, [System.Runtime.InteropServices.InAttribute()] int Count);
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnStatistics([System.Runtime.InteropServices.InAttribute()] int StatisticsType, [System.Runtime.InteropServices.InAttribute()] int LowValue, [System.Runtime.InteropServices.InAttribute()] int HiValue);
        
        /// <summary>
        /// NumberID and TimeStamp each arrive as Low and Hi int halves, combined as ((long)Hi
        /// &lt;&lt; 32) | (uint)Low. pPacket is only an int value, and nothing here copies the
        /// bytes it refers to. A handler that needs the data later copies it during the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnPacketRecv([System.Runtime.InteropServices.InAttribute()] int pPacket, [System.Runtime.InteropServices.InAttribute()] int PacketSize, [System.Runtime.InteropServices.InAttribute()] int LowNumberID, [System.Runtime.InteropServices.InAttribute()] int HiNumberID, [System.Runtime.InteropServices.InAttribute()] int LowTimeStamp, [System.Runtime.InteropServices.InAttribute()] int HiTimeStamp);
    }

    /// <summary>
    /// ComVisible false keeps these delegate types out of COM. They exist only so the _Event
    /// interfaces can declare .NET events with the same arguments as the dispatch methods.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IHNAdapterEvents_OnAsyncSendEventHandler([System.Runtime.InteropServices.InAttribute()] int Key, [System.Runtime.InteropServices.InAttribute()] int Count);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IHNAdapterEvents_OnPacketRecvEventHandler([System.Runtime.InteropServices.InAttribute()] int pPacket, [System.Runtime.InteropServices.InAttribute()] int PacketSize, [System.Runtime.InteropServices.InAttribute()] int LowNumberID, [System.Runtime.InteropServices.InAttribute()] int HiNumberID, [System.Runtime.InteropServices.InAttribute()] int LowTimeStamp, [System.Runtime.InteropServices.InAttribute()] int HiTimeStamp);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IHNAdapterEvents_OnStateChangeEventHandler([System.Runtime.InteropServices.InAttribute()] int State);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IHNAdapterEvents_OnStatisticsEventHandler([System.Runtime.InteropServices.InAttribute()] int StatisticsType, [System.Runtime.InteropServices.InAttribute()] int LowValue, [System.Runtime.InteropServices.InAttribute()] int HiValue);
    
    /// <summary>
    /// The manager's dispatch source interface. Native code calls OnConfigChange through IDispatch
    /// by DispId 1.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("666DFDC1-4832-4ED0-9911-70FA33F9CE27")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _IHNPSManagerEvents {
        
        /// <summary>
        /// Unlike the adapter event methods, this one carries PreserveSig, so the runtime uses the
        /// signature as written and adds no HRESULT. Its parameters also lack the In attribute.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnConfigChange(int hConfig, int ChangeType);
    }

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IHNPSManagerEvents_OnConfigChangeEventHandler(int hConfig, int ChangeType);
    /// <summary>
    /// The coclass interfaces: each carries its class's default interface and, where the class
    /// raises events, its event interface, under the default interface's Guid.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("9009E70D-01E7-4EDC-88EC-0B1313A474B4")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(HNAdapterClass))]
    public interface HNAdapter : IHNAdapter, _IHNAdapterEvents_Event {
    }
    
    /// <summary>
    /// Has no event interface, so HNAdapterConfig offers no events. new HNAdapterConfig() creates
    /// the class named in CoClass and returns it as this interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("F6154629-A7B0-499C-ACC1-EE44380318AF")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(HNAdapterConfigClass))]
    public interface HNAdapterConfig : IHNAdapterConfig {
    }
    
    /// <summary>
    /// Joins IHNPSManager with _IHNPSManagerEvents_Event, so one reference can both call the
    /// manager and attach OnConfigChange handlers.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("6A8919C0-5B91-4C5E-9EF2-6B6FA3AAA1A5")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(HNPSManagerClass))]
    public interface HNPSManager : IHNPSManager, _IHNPSManagerEvents_Event {
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("E0B1A9ED-1FAC-42F5-972C-55B453799B19")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(HNPacketClass))]
    public interface HNPacket : IHNPacket {
    }
    
    /// <summary>
    /// new HNUserFilter() creates HNUserFilterClass, declared at the top of this namespace, and
    /// returns it through this interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("52E6D70A-7ECF-4A48-AEBB-BF18FD40316A")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(HNUserFilterClass))]
    public interface HNUserFilter : IHNUserFilter {
    }
    
    /// <summary>
    /// The events of _IHNAdapterEvents as .NET events; the event provider advises a sink for each
    /// handler added.
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_IHNAdapterEvents), typeof(_IHNAdapterEvents_EventProvider))]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _IHNAdapterEvents_Event {
        
        /// <summary>
        /// Remove handlers with -= when they are no longer needed, so the provider can drop the
        /// sink connection it made for them.
        /// </summary>
        event _IHNAdapterEvents_OnStateChangeEventHandler OnStateChange;
        
        event _IHNAdapterEvents_OnAsyncSendEventHandler OnAsyncSend;
        
        event _IHNAdapterEvents_OnStatisticsEventHandler OnStatistics;
        
        event _IHNAdapterEvents_OnPacketRecvEventHandler OnPacketRecv;
    }
    
    /// <summary>
    /// The .NET event form of _IHNPSManagerEvents. Its provider type connects a sink when an
    /// OnConfigChange handler is added, and the delegate receives hConfig and ChangeType as plain
    /// ints.
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_IHNPSManagerEvents), typeof(_IHNPSManagerEvents_EventProvider))]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _IHNPSManagerEvents_Event {
        
        event _IHNPSManagerEvents_OnConfigChangeEventHandler OnConfigChange;
    }
}
#pragma warning restore 1591
