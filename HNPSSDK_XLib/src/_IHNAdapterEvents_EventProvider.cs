namespace HNPSSDK_XLib
{
    /// <summary>
    ///     A class that provides Add/Remove functionality for the IHNAdapterEvents,
    ///     IHNAdapter's event sources.
    /// </summary>
    internal sealed partial class _IHNAdapterEvents_EventProvider : _IHNAdapterEvents_Event, System.IDisposable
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
            System.Runtime.InteropServices.UCOMIConnectionPoint target_connPoint = null;
            // The bytes follow System.Guid's byte-array layout, where the first three fields are
            // little-endian, so reordering them asks the container for a different interface ID.
            System.Guid g = new System.Guid(new byte[] { 16, 168, 55, 70, 235, 60, 100, 74, 164, 238, 44, 70, 82, 0, 179, 49 });

            // A failure here throws before m_ConnectionPoint is set, so it stays null and the next
            // add of any of the four events retries Init.
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out target_connPoint);
            m_ConnectionPoint = target_connPoint;
            // One list holds the helpers for all four events, and each helper has exactly one
            // delegate field set.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// This method adds a new delegate to an array list that will maintain our event sinks.
        /// Sinks that are maintained will be multicast the events from the connection point.
        /// </summary>
        /// <param name="value">The delegate that represents the event sink.</param>
        public void add_OnPacketRecv(_IHNAdapterEvents_OnPacketRecvEventHandler value)
        {
            // Monitor.Exit sits in finally, so an exception from Init or Advise still releases the
            // lock.
            System.Threading.Monitor.Enter(this);
            try
            {
                // Lazy Initialization
                if (m_ConnectionPoint == null)
                    Init();

                // Use a helper that will hook into the connection interface to recieve
                // event notifications.
                _IHNAdapterEvents_SinkHelper eventSinkHelper = new _IHNAdapterEvents_SinkHelper();
                int eventCookie;
                // Advise comes first so that a failed Advise leaves nothing in the list. The
                // cookie must be kept because Unadvise can only identify this subscription by it.
                m_ConnectionPoint.Advise(eventSinkHelper, out eventCookie);
                eventSinkHelper.m_dwCookie = eventCookie;
                // Only this field is set, so the remove methods for the other three events skip
                // this helper through their null checks.
                eventSinkHelper.m_OnPacketRecvDelegate = value;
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
        public void remove_OnPacketRecv(_IHNAdapterEvents_OnPacketRecvEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // No handler was added, or the last one was removed: nothing to remove.
                if (m_aEventSinkHelpers == null)
                    return;
                // count covers helpers of every event, not just OnPacketRecv. It is read before
                // RemoveAt, so a value of 1 means this was the last helper of any kind.
                int count = m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _IHNAdapterEvents_SinkHelper eventSinkHelper = (_IHNAdapterEvents_SinkHelper)m_aEventSinkHelpers[index];
                    // Delegate.Equals compares target and method, so an equal delegate created
                    // separately from the one added still matches. If nothing matches, nothing is
                    // unadvised.
                    if ((eventSinkHelper.m_OnPacketRecvDelegate != null) && (eventSinkHelper.m_OnPacketRecvDelegate.Equals(value)))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                        // The connection point is released only once no handler of any event
                        // remains. It is released after Unadvise, which still needs it.
                        if (count <= 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            // Clearing both fields makes the next add run Init again and fetch a
                            // fresh connection point.
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        // break removes only one subscription per call. It is also required
                        // because RemoveAt shifts later items and count no longer matches the
                        // list.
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
        /// This method adds a new delegate to an array list that will maintain our event sinks.
        /// Sinks that are maintained will be multicast the events from the connection point.
        /// </summary>
        /// <param name="value">The delegate that represents the event sink.</param>
        public void add_OnStatistics(_IHNAdapterEvents_OnStatisticsEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Lazy Initialization
                if (m_ConnectionPoint == null)
                    Init();

                // Use a helper that will hook into the connection interface to recieve
                // event notifications.
                _IHNAdapterEvents_SinkHelper eventSinkHelper = new _IHNAdapterEvents_SinkHelper();
                int eventCookie;
                m_ConnectionPoint.Advise(eventSinkHelper, out eventCookie);
                eventSinkHelper.m_dwCookie = eventCookie;
                // A helper made here answers only to OnStatistics removal. Handlers for other
                // events keep the shared connection point alive.
                eventSinkHelper.m_OnStatisticsDelegate = value;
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
        public void remove_OnStatistics(_IHNAdapterEvents_OnStatisticsEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int count = m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _IHNAdapterEvents_SinkHelper eventSinkHelper = (_IHNAdapterEvents_SinkHelper)m_aEventSinkHelpers[index];
                    // The null check skips helpers that belong to the other three events in the
                    // shared list.
                    if ((eventSinkHelper.m_OnStatisticsDelegate != null) && (eventSinkHelper.m_OnStatisticsDelegate.Equals(value)))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                        // This case is reached only when the list held just this helper, so
                        // statistics handlers alone never tear down the connection point while
                        // other events are subscribed.
                        if (count <= 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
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
        /// This method adds a new delegate to an array list that will maintain our event sinks.
        /// Sinks that are maintained will be multicast the events from the connection point.
        /// </summary>
        /// <param name="value">The delegate that represents the event sink.</param>
        public void add_OnAsyncSend(_IHNAdapterEvents_OnAsyncSendEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Lazy Initialization
                if (m_ConnectionPoint == null)
                    Init();

                // Use a helper that will hook into the connection interface to recieve
                // event notifications.
                _IHNAdapterEvents_SinkHelper eventSinkHelper = new _IHNAdapterEvents_SinkHelper();
                int eventCookie;
                // An exception from Advise propagates to the caller and no helper is kept for this
                // delegate.
                m_ConnectionPoint.Advise(eventSinkHelper, out eventCookie);
                eventSinkHelper.m_dwCookie = eventCookie;
                // One delegate per helper: a multicast delegate is stored whole and must be
                // removed with an equal delegate.
                eventSinkHelper.m_OnAsyncSendDelegate = value;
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
        public void remove_OnAsyncSend(_IHNAdapterEvents_OnAsyncSendEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int count = m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _IHNAdapterEvents_SinkHelper eventSinkHelper = (_IHNAdapterEvents_SinkHelper)m_aEventSinkHelpers[index];
                    // Matching uses only OnAsyncSend delegates, so an equal delegate added under
                    // another event is not touched.
                    if ((eventSinkHelper.m_OnAsyncSendDelegate != null) && (eventSinkHelper.m_OnAsyncSendDelegate.Equals(value)))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                        // Teardown depends on the total count of all event helpers.
                        if (count <= 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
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
        /// This method adds a new delegate to an array list that will maintain our event sinks.
        /// Sinks that are maintained will be multicast the events from the connection point.
        /// </summary>
        /// <param name="value">The delegate that represents the event sink.</param>
        public void add_OnStateChange(_IHNAdapterEvents_OnStateChangeEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Lazy Initialization
                if (m_ConnectionPoint == null)
                    Init();

                // Use a helper that will hook into the connection interface to recieve
                // event notifications.
                _IHNAdapterEvents_SinkHelper eventSinkHelper = new _IHNAdapterEvents_SinkHelper();
                int eventCookie;
                // Adding the same handler twice produces two cookies, and each needs its own
                // remove.
                m_ConnectionPoint.Advise(eventSinkHelper, out eventCookie);
                eventSinkHelper.m_dwCookie = eventCookie;
                eventSinkHelper.m_OnStateChangeDelegate = value;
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
        public void remove_OnStateChange(_IHNAdapterEvents_OnStateChangeEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int count = m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _IHNAdapterEvents_SinkHelper eventSinkHelper = (_IHNAdapterEvents_SinkHelper)m_aEventSinkHelpers[index];
                    // The helpers are searched from the front, so the earliest matching
                    // subscription is removed first.
                    if ((eventSinkHelper.m_OnStateChangeDelegate != null) && (eventSinkHelper.m_OnStateChangeDelegate.Equals(value)))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                        // The connection point is released after its last subscription is
                        // unadvised. Any later add begins again with Init.
                        if (count <= 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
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
        public _IHNAdapterEvents_EventProvider(object conn_point_container)
        {
            // The cast fails here if the object has no connection point container. The connection
            // point lookup waits for the first subscription.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.UCOMIConnectionPointContainer)conn_point_container;
        }

        #region IDisposable Members
        /// <summary>
        /// Shortcut to Finalize method
        /// </summary>
        public void Dispose()
        {
            // SuppressFinalize stops the finalizer from repeating this cleanup after Dispose.
            Finalize();
            System.GC.SuppressFinalize(this);
        }
        #endregion

    }
}
