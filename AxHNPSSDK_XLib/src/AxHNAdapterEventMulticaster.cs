namespace AxHNPSSDK_XLib
{
	/// <summary>
	///Wraps the managed code events thrown by native or unmanaged code in the AxHost Interop DLL.
	///Raises field events for each event thrown by the Native code, with the 
	///converted .NET objects.
	/// </summary>
	public class AxHNAdapterEventMulticaster: HNPSSDK_XLib._IHNAdapterEvents
	{
		
		private AxHNAdapter parent;
	
		/// <summary>
		/// parent is not checked here; a null parent makes every callback throw.
		/// </summary>
		public AxHNAdapterEventMulticaster(AxHNAdapter parent)
		{
			this.parent = parent;
		}
	
		
		/// <summary>
		/// Number ID and timestamp arrive as low and high 32-bit halves and are forwarded unjoined;
		/// handlers combine them, e.g. ((long)hi &lt;&lt; 32) | (uint)low.
		/// </summary>
		public virtual void OnPacketRecv(int pPacket, int packetSize, int lowNumberID, int hiNumberID, int lowTimeStamp, int hiTimeStamp)
		{
			// Wrap the incoming values into .NET Compatible objects
			
			_IHNAdapterEvents_OnPacketRecvEvent e = new _IHNAdapterEvents_OnPacketRecvEvent(pPacket, packetSize, lowNumberID, hiNumberID, lowTimeStamp, hiTimeStamp);
			// The wrapper is the sender, not this multicaster.
			parent.RaiseOnOnPacketRecv(parent, e);
		}
		
		/// <summary>
		/// lowValue and hiValue are likewise halves of one statistic.
		/// </summary>
		public virtual void OnStatistics(int statisticsType, int lowValue, int hiValue)
		{
			// Wrap the incoming values into .NET Compatible objects
			
			_IHNAdapterEvents_OnStatisticsEvent e = new _IHNAdapterEvents_OnStatisticsEvent(statisticsType, lowValue, hiValue);
			parent.RaiseOnOnStatistics(parent, e);
		}
		
		public virtual void OnAsyncSend(int key, int count)
		{
			// Wrap the incoming values into .NET Compatible objects
			
			_IHNAdapterEvents_OnAsyncSendEvent e = new _IHNAdapterEvents_OnAsyncSendEvent(key, count);
			parent.RaiseOnOnAsyncSend(parent, e);
		}
		
		public virtual void OnStateChange(int state)
		{
			// Wrap the incoming values into .NET Compatible objects
			
			_IHNAdapterEvents_OnStateChangeEvent e = new _IHNAdapterEvents_OnStateChangeEvent(state);
			parent.RaiseOnOnStateChange(parent, e);
		}
	}
}
