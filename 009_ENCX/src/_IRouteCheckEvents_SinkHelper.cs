/*
 * Sink for the route check events. Each instance carries one non-null delegate, set by the
 * provider for the event it was added for. A callback for the other event is ignored.
 */
using System.Runtime.InteropServices;
using System.Security.Permissions;

namespace ENCX
{
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IRouteCheckEvents_SinkHelper : _IRouteCheckEvents
    {
        public _IRouteCheckEvents_OnCheckCompleteEventHandler m_OnCheckCompleteDelegate;
        public _IRouteCheckEvents_OnCheckFailedEventHandler m_OnCheckFailedDelegate;
        /// <summary>
        /// Advise cookie, used by the provider's remove to Unadvise this sink.
        /// </summary>
        public int m_dwCookie;

        public void OnCheckComplete(string msg)
        {
            checked
            {
                // Null when this sink was added for check-failed, or when the callback arrives
                // before the provider assigns the delegate after Advise.
                if (this.m_OnCheckCompleteDelegate != null)
                {
                    this.m_OnCheckCompleteDelegate(msg);
                }
            }
        }

        public void OnCheckFailed(string msg)
        {
            checked
            {
                // Null for sinks added through add_OnCheckComplete, so their check-failed
                // callbacks do nothing.
                if (this.m_OnCheckFailedDelegate != null)
                {
                    this.m_OnCheckFailedDelegate(msg);
                }
            }
        }

        internal _IRouteCheckEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnCheckCompleteDelegate = null;
            m_OnCheckFailedDelegate = null;
        }
    }
}
