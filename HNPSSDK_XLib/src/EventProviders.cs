/*
 * Connects the SDK's event interfaces to COM connection points for the adapter and the manager.
 * Each explicit event implementation turns += and -= on the interface into calls to the provider's
 * add_ and remove_ methods for that event, so subscription bookkeeping happens in one place.
 * Finalize tears the connection down: under a monitor on the provider itself, it unadvises each
 * sink helper by its cookie, releases the connection point and clears both fields.
 */
namespace HNPSSDK_XLib
{
    /// <summary>
    ///     The interface's events, bound to the add_/remove_ methods, and the cleanup that
    ///     Dispose runs.
    /// </summary>
    internal sealed partial class _IHNAdapterEvents_EventProvider
    {
        event _IHNAdapterEvents_OnStateChangeEventHandler _IHNAdapterEvents_Event.OnStateChange
        {
            add { add_OnStateChange(value); }
            remove { remove_OnStateChange(value); }
        }

        event _IHNAdapterEvents_OnAsyncSendEventHandler _IHNAdapterEvents_Event.OnAsyncSend
        {
            add { add_OnAsyncSend(value); }
            remove { remove_OnAsyncSend(value); }
        }

        event _IHNAdapterEvents_OnStatisticsEventHandler _IHNAdapterEvents_Event.OnStatistics
        {
            add { add_OnStatistics(value); }
            remove { remove_OnStatistics(value); }
        }

        event _IHNAdapterEvents_OnPacketRecvEventHandler _IHNAdapterEvents_Event.OnPacketRecv
        {
            add { add_OnPacketRecv(value); }
            remove { remove_OnPacketRecv(value); }
        }

        /// <summary>
        /// Unadvises every sink still listed, then releases the connection point.
        /// </summary>
        public void Finalize()
        {
            // Monitor.Exit sits in finally so the lock is released even if Unadvise or
            // ReleaseComObject throws.
            System.Threading.Monitor.Enter(this);
            try
            {
                // Both fields are nulled at the end of this block, so a second call finds no
                // connection point and does nothing.
                if (m_ConnectionPoint != null)
                {
                    foreach (_IHNAdapterEvents_SinkHelper eventSinkHelper in m_aEventSinkHelpers)
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                    // After ReleaseComObject the runtime wrapper for the connection point must not
                    // be used again; nulling the field keeps later calls away from it.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class _IHNPSManagerEvents_EventProvider
    {
        event _IHNPSManagerEvents_OnConfigChangeEventHandler _IHNPSManagerEvents_Event.OnConfigChange
        {
            add { add_OnConfigChange(value); }
            remove { remove_OnConfigChange(value); }
        }

        /// <summary>
        /// Unadvises every sink still listed, then releases the connection point.
        /// </summary>
        public void Finalize()
        {
            // Same teardown as the adapter provider, with the manager's sink helpers.
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint != null)
                {
                    foreach (_IHNPSManagerEvents_SinkHelper eventSinkHelper in m_aEventSinkHelpers)
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
