namespace HNPSSDK_XLib
{
    /// <summary>
    ///     A class that provides Add/Remove functionality for the IHNPSManagerEvents,
    ///     IHNPSManager's event sources.
    /// </summary>
    internal sealed partial class _IHNPSManagerEvents_EventProvider : _IHNPSManagerEvents_Event, System.IDisposable
    {
        /// <summary>
        ///     Allows us to control access to the ConnectionPointContainer
        /// </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        ///     Array collection of helpers that will help us maintain event sink interfaces
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        ///     Allows us to control access to the ConnectionPoint
        /// </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Helper function to initialize the whole object
        /// </summary>
        private void Init()
        {
            // Init is reached only while m_ConnectionPoint is null, and it replaces the sink list
            // with a new empty one.
            System.Runtime.InteropServices.UCOMIConnectionPoint target_connPoint = null;
            // The bytes follow System.Guid's byte-array layout, where the first three fields are
            // little-endian, so reordering them asks the container for a different interface ID.
            System.Guid g = new System.Guid(new byte[] { 193, 253, 109, 102, 50, 72, 208, 78, 153, 17, 112, 250, 51, 249, 206, 39 });

            // A failure here throws before m_ConnectionPoint is set, so it stays null and the next
            // add runs Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out target_connPoint);
            m_ConnectionPoint = target_connPoint;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// This method adds a new delegate to an array list that will maintain our event sinks.
        /// Sinks that are maintained will be multicast the events from the connection point.
        /// </summary>
        /// <param name="value">The delegate that represents the event sink.</param>
        public void add_OnConfigChange(_IHNPSManagerEvents_OnConfigChangeEventHandler value)
        {
            // Add and remove lock on this so setup and teardown of the shared connection point
            // never interleave.
            System.Threading.Monitor.Enter(this);
            try
            {
                // Lazy Initialization
                if (m_ConnectionPoint == null)
                    Init();

                // Use a helper that will hook into the connection interface to recieve
                // event notifications.
                _IHNPSManagerEvents_SinkHelper eventSinkHelper = new _IHNPSManagerEvents_SinkHelper();
                int eventCookie;
                // Each handler gets its own helper and cookie, so adding the same delegate twice
                // makes two subscriptions that need two removes. If Advise throws, the helper is
                // never listed.
                m_ConnectionPoint.Advise(eventSinkHelper, out eventCookie);
                eventSinkHelper.m_dwCookie = eventCookie;
                eventSinkHelper.m_OnConfigChangeDelegate = value;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Remove a multicast delegate from our connection point.  If it is the last multicast delegate
        /// then we will just remove the whole shebang
        /// </summary>
        /// <param name="value">The event sink (i.e. multicast delegate) to remove</param>
        public void remove_OnConfigChange(_IHNPSManagerEvents_OnConfigChangeEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // No handler was added, or the last one was removed: nothing to remove.
                if (m_aEventSinkHelpers == null)
                    return;
                // count is read before RemoveAt, so a value of 1 means the list is now empty.
                int count = m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _IHNPSManagerEvents_SinkHelper eventSinkHelper = (_IHNPSManagerEvents_SinkHelper)m_aEventSinkHelpers[index];
                    if ((eventSinkHelper.m_OnConfigChangeDelegate != null) && (eventSinkHelper.m_OnConfigChangeDelegate.Equals(value)))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                        // With no sinks left, the connection point is released and both fields are
                        // cleared, so the next add starts again from Init.
                        if (count <= 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        // Only the first matching helper is removed. The loop must stop here
                        // anyway, because RemoveAt shifts the list and count is stale.
                        break;
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Constructor function.  Just gets a pointer to the event container.
        /// </summary>
        /// <param name="conn_point_container">Event Container Pointer</param>
        public _IHNPSManagerEvents_EventProvider(object conn_point_container)
        {
            // The cast fails at once if the object has no connection point container. The
            // connection point itself is not requested until the first add.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.UCOMIConnectionPointContainer)conn_point_container;
        }

        #region IDisposable Members
        /// <summary>
        /// Shortcut to Finalize method
        /// </summary>
        public void Dispose()
        {
            // SuppressFinalize keeps the finalizer from running this cleanup a second time.
            Finalize();
            System.GC.SuppressFinalize(this);
        }
        #endregion

    }
}
