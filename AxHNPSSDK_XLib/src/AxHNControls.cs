/*
 * Exposes the packet SDK's COM objects as Windows Forms controls. Each wrapper gets its SDK object
 * once, at construction, by ProgId through Visual Basic's late-bound CreateObject. It then
 * forwards every property and method to that object one-to-one, passing arguments and results
 * through unchanged, with no checks and no caching. AxHNPSManager and AxHNAdapter also attach an
 * event multicaster, built with the wrapper as parent, to the SDK object's events. For the
 * adapter, the multicaster packs each callback's values into one of the event classes below and
 * calls the wrapper's internal Raise method, which fires the wrapper's own public event with the
 * wrapper as sender.
 */
using System.ComponentModel;
using System.Windows.Forms;
using HNPSSDK_XLib;

namespace AxHNPSSDK_XLib
{
	/// <summary>
	/// Base of the wrapper controls. AxHost cannot host an ActiveX control here, so each wrapper is
	/// a plain Control that creates its SDK object by ProgId and forwards its members to it.
	/// OcxState and ContainingControl are kept as the designer sets them. Like the SDK's controls,
	/// they are invisible at run time.
	/// </summary>
	public abstract class AxHNControl : Control, ISupportInitialize
	{
		protected AxHNControl()
		{
			Visible = false;
		}

		public AxHost.State OcxState { get; set; }

		public ContainerControl ContainingControl { get; set; }

		/// <summary>
		/// BeginInit and EndInit do nothing, so a property set between them in designer-generated
		/// code reaches the SDK object at once, in the order the designer writes it.
		/// </summary>
		public void BeginInit() { }

		public void EndInit() { }

		/// <summary>
		/// CreateObject throws when no class is registered for progId, so a wrapper cannot be
		/// constructed without its SDK object; the caller's cast throws InvalidCastException if the
		/// object does not implement the expected interface.
		/// </summary>
		protected static object CreateOcx(string progId)
		{
			return Microsoft.VisualBasic.Interaction.CreateObject(progId);
		}
	}

	public class AxHNPSManager : AxHNControl
	{
		private HNPSManager ocx;
		private AxHNPSManagerEventMulticaster eventMulticaster;

		public event _IHNPSManagerEvents_OnConfigChangeEventHandler OnConfigChange;

		/// <summary>
		/// Order matters here: the SDK object must exist before the multicaster's handler is
		/// attached to it, and any event the object raises before the += line reaches no one.
		/// </summary>
		public AxHNPSManager()
		{
			ocx = (HNPSManager)CreateOcx("HNPSSDK_XLib.HNPSManager");
			eventMulticaster = new AxHNPSManagerEventMulticaster(this);
			ocx.OnConfigChange += eventMulticaster.OnConfigChange;
		}

		public virtual void AboutBox() { ocx.AboutBox(); }
		/// <summary>
		/// Adapter configurations are walked by calling Get_FirstAdapterCfg and then feeding each
		/// returned handle back into Get_NextAdapterCfg; the wrapper returns the SDK object's
		/// values unchanged, so what marks the end of the walk is up to that object.
		/// </summary>
		public virtual int Initialize() { return ocx.Initialize(); }
		public virtual int Get_FirstAdapterCfg() { return ocx.Get_FirstAdapterCfg(); }
		public virtual int Get_NextAdapterCfg(int phCfgPrev) { return ocx.Get_NextAdapterCfg(phCfgPrev); }

		/// <summary>
		/// Runs the handlers synchronously on the thread that delivered the SDK callback; with no
		/// subscriber the notification is dropped.
		/// </summary>
		internal void RaiseOnOnConfigChange(object sender, _IHNPSManagerEvents_OnConfigChangeEvent e)
		{
			if (OnConfigChange != null)
				OnConfigChange(sender, e);
		}
	}

	public class AxHNAdapterConfig : AxHNControl
	{
		/// <summary>
		/// A field initializer runs before the base constructor, so the SDK object is created
		/// before AxHNControl sets Visible to false, and a failing CreateObject aborts construction
		/// of the control.
		/// </summary>
		private HNAdapterConfig ocx = (HNAdapterConfig)CreateOcx("HNPSSDK_XLib.HNAdapterConfig");

		/// <summary>
		/// No member caches anything: each read goes to the SDK object, so values reflect its state
		/// at the moment of the call.
		/// </summary>
		public virtual int CtlHandle { get { return ocx.CtlHandle; } set { ocx.CtlHandle = value; } }
		public virtual string AdapterName { get { return ocx.AdapterName; } }
		public virtual string AdapterDescription { get { return ocx.AdapterDescription; } }
		public virtual int AdapterType { get { return ocx.AdapterType; } }
		public virtual int AccessibleState { get { return ocx.AccessibleState; } }
		public virtual int ZeroBroadcastState { get { return ocx.ZeroBroadcastState; } }
		public virtual int DhcpState { get { return ocx.DhcpState; } }
		public virtual int MaxPacketSize { get { return ocx.MaxPacketSize; } }
		public virtual int MACHeaderSize { get { return ocx.MACHeaderSize; } }
		public virtual int MACAddrSize { get { return ocx.MACAddrSize; } }
		public virtual int IpCount { get { return ocx.IpCount; } }
		public virtual int IpDhcpCount { get { return ocx.IpDhcpCount; } }
		public virtual int IpGatewayCount { get { return ocx.IpGatewayCount; } }
		public virtual int IpDnsCount { get { return ocx.IpDnsCount; } }

		/// <summary>
		/// pMACAddr is an unmanaged buffer address passed as an int; the caller keeps the memory
		/// allocated and fixed for the call, for example with Marshal.AllocHGlobal, and the address
		/// must fit in 32 bits.
		/// </summary>
		public virtual int Get_MACAddress(int pMACAddr, int buffSize) { return ocx.Get_MACAddress(pMACAddr, buffSize); }
		/// <summary>
		/// Index is forwarded without a range check; any bound is left to the SDK object.
		/// </summary>
		public virtual string Get_Ip(int index) { return ocx.Get_Ip(index); }
		public virtual string Get_SubnetMask(int index) { return ocx.Get_SubnetMask(index); }
		public virtual string Get_IpDhcp(int index) { return ocx.Get_IpDhcp(index); }
		public virtual string Get_IpGateway(int index) { return ocx.Get_IpGateway(index); }
		public virtual string Get_IpDns(int index) { return ocx.Get_IpDns(index); }
	}

	public class AxHNAdapter : AxHNControl
	{
		private HNAdapter ocx;
		private AxHNAdapterEventMulticaster eventMulticaster;

		public event _IHNAdapterEvents_OnPacketRecvEventHandler OnPacketRecv;
		public event _IHNAdapterEvents_OnStatisticsEventHandler OnStatistics;
		public event _IHNAdapterEvents_OnAsyncSendEventHandler OnAsyncSend;
		public event _IHNAdapterEvents_OnStateChangeEventHandler OnStateChange;

		public AxHNAdapter()
		{
			// Each of the four SDK events is routed to the multicaster method of the same name,
			// which wraps the values and calls the matching RaiseOnOn method below.
			ocx = (HNAdapter)CreateOcx("HNPSSDK_XLib.HNAdapter");
			eventMulticaster = new AxHNAdapterEventMulticaster(this);
			ocx.OnPacketRecv += eventMulticaster.OnPacketRecv;
			ocx.OnStatistics += eventMulticaster.OnStatistics;
			ocx.OnAsyncSend += eventMulticaster.OnAsyncSend;
			ocx.OnStateChange += eventMulticaster.OnStateChange;
		}

		public virtual int ConfigHandle { get { return ocx.ConfigHandle; } set { ocx.ConfigHandle = value; } }
		public virtual int ThreadCount { get { return ocx.ThreadCount; } set { ocx.ThreadCount = value; } }
		public virtual int MaxThreadCount { get { return ocx.MaxThreadCount; } }
		public virtual int UserFilter { get { return ocx.UserFilter; } set { ocx.UserFilter = value; } }
		public virtual int UserFilterActive { get { return ocx.UserFilterActive; } set { ocx.UserFilterActive = value; } }
		public virtual int MacFilter { get { return ocx.MacFilter; } set { ocx.MacFilter = value; } }
		public virtual int LinkSpeed { get { return ocx.LinkSpeed; } }
		public virtual int ConnectStatus { get { return ocx.ConnectStatus; } }

		/// <summary>
		/// Results are the SDK object's int codes, returned unchanged; IsOpened too is an int
		/// rather than a bool.
		/// </summary>
		public virtual int OpenAdapter() { return ocx.OpenAdapter(); }
		public virtual int CloseAdapter() { return ocx.CloseAdapter(); }
		public virtual int IsOpened() { return ocx.IsOpened(); }
		/// <summary>
		/// pPacket, like pMACAddr, is an unmanaged address in an int; count and key are forwarded
		/// as given.
		/// </summary>
		public virtual int SyncSend(int pPacket, int packetSize) { return ocx.SyncSend(pPacket, packetSize); }
		public virtual int AsyncSend(int pPacket, int packetSize, int count, int key) { return ocx.AsyncSend(pPacket, packetSize, count, key); }
		/// <summary>
		/// The wrapper never calls the two Update methods on its own; any refresh the Get_ count
		/// reads depend on has to be requested by the caller.
		/// </summary>
		public virtual int UpdateUserStatistics() { return ocx.UpdateUserStatistics(); }
		public virtual int UpdateAdapterStatistics() { return ocx.UpdateAdapterStatistics(); }
		public virtual int Get_AsyncStatistics(int statisticsType) { return ocx.Get_AsyncStatistics(statisticsType); }
		/// <summary>
		/// Each count comes back as two ints, the return value and pHiValue, both straight from the
		/// SDK object.
		/// </summary>
		public virtual int Get_RecvCount(out int pHiValue) { return ocx.Get_RecvCount(out pHiValue); }
		public virtual int Get_AcceptCount(out int pHiValue) { return ocx.Get_AcceptCount(out pHiValue); }
		public virtual int Get_RejectCount(out int pHiValue) { return ocx.Get_RejectCount(out pHiValue); }
		public virtual int Get_ProcessCount(out int pHiValue) { return ocx.Get_ProcessCount(out pHiValue); }
		public virtual int Get_TranWithoutErr(out int pHiValue) { return ocx.Get_TranWithoutErr(out pHiValue); }
		public virtual int Get_RecvWithoutErr(out int pHiValue) { return ocx.Get_RecvWithoutErr(out pHiValue); }
		public virtual int Get_TranWithErr(out int pHiValue) { return ocx.Get_TranWithErr(out pHiValue); }
		public virtual int Get_RecvWithErr(out int pHiValue) { return ocx.Get_RecvWithErr(out pHiValue); }
		public virtual int Get_Missed(out int pHiValue) { return ocx.Get_Missed(out pHiValue); }

		/// <summary>
		/// AxHNAdapterEventMulticaster calls these with the wrapper as sender.
		/// </summary>
		internal void RaiseOnOnPacketRecv(object sender, _IHNAdapterEvents_OnPacketRecvEvent e)
		{
			if (OnPacketRecv != null)
				OnPacketRecv(sender, e);
		}

		internal void RaiseOnOnStatistics(object sender, _IHNAdapterEvents_OnStatisticsEvent e)
		{
			if (OnStatistics != null)
				OnStatistics(sender, e);
		}

		internal void RaiseOnOnAsyncSend(object sender, _IHNAdapterEvents_OnAsyncSendEvent e)
		{
			if (OnAsyncSend != null)
				OnAsyncSend(sender, e);
		}

		internal void RaiseOnOnStateChange(object sender, _IHNAdapterEvents_OnStateChangeEvent e)
		{
			if (OnStateChange != null)
				OnStateChange(sender, e);
		}
	}

	public class AxHNUserFilter : AxHNControl
	{
		private HNUserFilter ocx = (HNUserFilter)CreateOcx("HNPSSDK_XLib.HNUserFilter");

		public virtual int CtlHandle { get { return ocx.CtlHandle; } }

		public virtual int Clear() { return ocx.Clear(); }
		public virtual int AddCmd(short code, int k) { return ocx.AddCmd(code, k); }
		public virtual int AddJmp(short code, int k, short trueOffset, short falseOffset) { return ocx.AddJmp(code, k, trueOffset, falseOffset); }
	}

	public class AxHNPacket : AxHNControl
	{
		private HNPacket ocx = (HNPacket)CreateOcx("HNPSSDK_XLib.HNPacket");

		/// <summary>
		/// The checksum comes back as a signed short; cast it to ushort for a 0 to 65535 value, so
		/// -1 reads as 0xFFFF.
		/// </summary>
		public virtual short InetCheckSum(int pData, int length) { return ocx.InetCheckSum(pData, length); }
		public virtual int IPGenerate(int pIPPacket, int packetLen, int proto, int srcIP, int dstIP) { return ocx.IPGenerate(pIPPacket, packetLen, proto, srcIP, dstIP); }
	}

	public delegate void _IHNPSManagerEvents_OnConfigChangeEventHandler(object sender, _IHNPSManagerEvents_OnConfigChangeEvent e);
	public delegate void _IHNAdapterEvents_OnPacketRecvEventHandler(object sender, _IHNAdapterEvents_OnPacketRecvEvent e);
	public delegate void _IHNAdapterEvents_OnStatisticsEventHandler(object sender, _IHNAdapterEvents_OnStatisticsEvent e);
	public delegate void _IHNAdapterEvents_OnAsyncSendEventHandler(object sender, _IHNAdapterEvents_OnAsyncSendEvent e);
	public delegate void _IHNAdapterEvents_OnStateChangeEventHandler(object sender, _IHNAdapterEvents_OnStateChangeEvent e);

	/// <summary>
	/// One instance is built per callback and shared by all handlers of that event, so a handler
	/// that writes a public field changes what the handlers after it see.
	/// </summary>
	public class _IHNPSManagerEvents_OnConfigChangeEvent
	{
		public int hConfig;
		public int changeType;

		public _IHNPSManagerEvents_OnConfigChangeEvent(int hConfig, int changeType)
		{
			this.hConfig = hConfig;
			this.changeType = changeType;
		}
	}

	public class _IHNAdapterEvents_OnPacketRecvEvent
	{
		public int pPacket;
		public int packetSize;
		public int lowNumberID;
		public int hiNumberID;
		public int lowTimeStamp;
		public int hiTimeStamp;

		public _IHNAdapterEvents_OnPacketRecvEvent(int pPacket, int packetSize, int lowNumberID, int hiNumberID, int lowTimeStamp, int hiTimeStamp)
		{
			this.pPacket = pPacket;
			this.packetSize = packetSize;
			this.lowNumberID = lowNumberID;
			this.hiNumberID = hiNumberID;
			this.lowTimeStamp = lowTimeStamp;
			this.hiTimeStamp = hiTimeStamp;
		}
	}

	public class _IHNAdapterEvents_OnStatisticsEvent
	{
		public int statisticsType;
		public int lowValue;
		public int hiValue;

		public _IHNAdapterEvents_OnStatisticsEvent(int statisticsType, int lowValue, int hiValue)
		{
			this.statisticsType = statisticsType;
			this.lowValue = lowValue;
			this.hiValue = hiValue;
		}
	}

	public class _IHNAdapterEvents_OnAsyncSendEvent
	{
		public int key;
		public int count;

		public _IHNAdapterEvents_OnAsyncSendEvent(int key, int count)
		{
			this.key = key;
			this.count = count;
		}
	}

	public class _IHNAdapterEvents_OnStateChangeEvent
	{
		public int state;

		public _IHNAdapterEvents_OnStateChangeEvent(int state)
		{
			this.state = state;
		}
	}
}
