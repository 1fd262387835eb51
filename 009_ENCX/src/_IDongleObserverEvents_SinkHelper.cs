/*
 * Receives the dongle-change callback from the COM side and passes it to the one delegate the
 * event provider stored in this sink.
 */
using System.Runtime.InteropServices;
using System.Security.Permissions;

namespace ENCX
{
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IDongleObserverEvents_SinkHelper : _IDongleObserverEvents
    {
        public _IDongleObserverEvents_OnDongleChangeEvtEventHandler m_OnDongleChangeEvtDelegate;
        /// <summary>
        /// Cookie from Advise, which the provider later hands to Unadvise.
        /// </summary>
        public int m_dwCookie;

        public void OnDongleChangeEvt()
        {
            checked
            {
                // Add sets the delegate only after Advise returns, so a callback arriving in that
                // gap finds null and is dropped.
                if (this.m_OnDongleChangeEvtDelegate != null)
                {
                    this.m_OnDongleChangeEvtDelegate();
                }
            }
        }

        internal _IDongleObserverEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnDongleChangeEvtDelegate = null;
        }
    }
}
