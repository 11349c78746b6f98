/*
 * Forwards each configuration-change callback from the manager's event interface to its owning
 * AxHNPSManager, wrapping both arguments in an event object.
 */
namespace AxHNPSSDK_XLib
{
	public class AxHNPSManagerEventMulticaster : HNPSSDK_XLib._IHNPSManagerEvents
	{
		private AxHNPSManager parent;

		public AxHNPSManagerEventMulticaster (AxHNPSManager parent)
		{
			this.parent = parent;
		}

		public virtual void OnConfigChange (int hConfig, int changeType)
		{
			_IHNPSManagerEvents_OnConfigChangeEvent e = new _IHNPSManagerEvents_OnConfigChangeEvent(hConfig, changeType);
			// The owning manager is passed as sender, so handlers see it rather than this
			// forwarder.
			parent.RaiseOnOnConfigChange(parent, e);
		}
	}
}
