/*
 * Sink for the catalogue OnChanged callback: each call from the COM side is forwarded to the one
 * delegate set by the event provider.
 */
using System.Runtime.InteropServices;
using System.Security.Permissions;

namespace ENCX
{
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IVPFCatalogueObserverEvents_SinkHelper : _IVPFCatalogueObserverEvents
    {
        public _IVPFCatalogueObserverEvents_OnChangedEventHandler m_OnChangedDelegate;
        /// <summary>
        /// Cookie from Advise that remove passes to Unadvise.
        /// </summary>
        public int m_dwCookie;

        public void OnChanged()
        {
            checked
            {
                // The delegate is assigned only after Advise returns, so a callback in that window
                // is ignored.
                if (this.m_OnChangedDelegate != null)
                {
                    this.m_OnChangedDelegate();
                }
            }
        }

        internal _IVPFCatalogueObserverEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnChangedDelegate = null;
        }
    }
}
