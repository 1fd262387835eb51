/*
 * COM sink object that the event provider hands to Advise: it implements only _IManagerEvents and
 * passes each callback to its matching delegate when one is set.
 */
using System.Runtime.InteropServices;


namespace ManageENC
{
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IManagerEvents_SinkHelper
        : _IManagerEvents
    {
        /// <summary>
        /// Each add in the event provider sets one of these three delegates and leaves the others
        /// null, so this sink ignores the other callbacks.
        /// </summary>
        public _IManagerEvents_OnMessageEventHandler m_OnMessageDelegate;

        public _IManagerEvents_OnProgressEventHandler m_OnProgressDelegate;

        public _IManagerEvents_OnFinishedEventHandler m_OnFinishedDelegate;

        /// <summary>
        /// Cookie from Advise, kept for the Unadvise call in the provider's remove methods.
        /// </summary>
        public int m_dwCookie;

        public void OnMessage(string sInfo)
        {
            if (m_OnMessageDelegate != null)
                m_OnMessageDelegate(sInfo);
        }

        public void OnProgress(int nProgress, int nOverall, string sDescription)
        {
            if (m_OnProgressDelegate != null)
                m_OnProgressDelegate(nProgress, nOverall, sDescription);
        }

        public void OnFinished()
        {
            if (m_OnFinishedDelegate != null)
                m_OnFinishedDelegate();
        }

        internal _IManagerEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnMessageDelegate = null;
            m_OnProgressDelegate = null;
            m_OnFinishedDelegate = null;
        }
    }
}
