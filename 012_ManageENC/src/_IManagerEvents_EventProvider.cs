/*
 * Bridges .NET event subscription to the COM connection point of the manager's event interface.
 * The constructor only keeps a weak reference to the COM object, and the first add runs Init to
 * fetch the connection point and start an empty sink list. Each add advises one
 * _IManagerEvents_SinkHelper that holds a single delegate and its cookie. Each remove unadvises
 * the first sink whose delegate equals the handler, and when the last sink of any event goes, both
 * fields reset so the next add runs Init again. Every add and remove locks the provider instance.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace ManageENC
{
    sealed partial class _IManagerEvents_EventProvider : _IManagerEvents_Event, IDisposable
    {
        /// <summary>
        /// This reference is weak so the provider does not keep the COM object alive; only Init
        /// reads it.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer = null;
        /// <summary>
        /// Holds one entry per added handler across all three events; it is null before the first
        /// add and after the last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers = null;
        private IConnectionPoint m_ConnectionPoint = null;

        private void Init()
        {
            IConnectionPoint aConnectionPoint = null;
            // The interface ID whose connection point is requested; FindConnectionPoint takes it
            // by ref.
            Guid aGuid = new Guid(new byte[] { 0x31, 0x5a, 0x8c, 0x75, 0x1, 0x6a, 0xca, 0x48, 0x8c, 0x93, 0x5, 0x5a, 0x8b, 0xfe, 0xad, 0xbc });
            ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref aGuid, out aConnectionPoint);
            m_ConnectionPoint = aConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public void add_OnMessage(_IManagerEvents_OnMessageEventHandler handler)
        {
            // Locking the instance stops concurrent add and remove calls from interleaving their
            // changes to the list and the connection point.
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                _IManagerEvents_SinkHelper aSink = new _IManagerEvents_SinkHelper();
                int nCookie = 0;
                // Advise runs before the delegate is stored, so a callback that arrives in between
                // reaches a sink with no delegate, and the sink ignores it.
                m_ConnectionPoint.Advise(aSink, out nCookie);
                aSink.m_dwCookie = nCookie;
                aSink.m_OnMessageDelegate = handler;
                m_aEventSinkHelpers.Add(aSink);
            }
        }

        public void remove_OnMessage(_IManagerEvents_OnMessageEventHandler handler)
        {
            lock (this)
            {
                // A null list means nothing is subscribed, so removing any handler is then a
                // no-op.
                if (m_aEventSinkHelpers != null)
                {
                    // cnt is the total across all three events, taken before RemoveAt; the loop
                    // breaks right after a removal, so the shortened list is never indexed with
                    // it.
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _IManagerEvents_SinkHelper aSink = (_IManagerEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Delegate equality compares target and method, and only the first match
                        // is removed, so a handler added twice needs two removes.
                        if ((aSink.m_OnMessageDelegate != null) && aSink.m_OnMessageDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // cnt 1 means the list has just become empty. With one OnMessage and
                            // one OnProgress handler, cnt is 2, so removing either one keeps the
                            // connection point.
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as add_OnMessage, with the delegate stored in the progress slot of a fresh
        /// sink.
        /// </summary>
        public void add_OnProgress(_IManagerEvents_OnProgressEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                _IManagerEvents_SinkHelper aSink = new _IManagerEvents_SinkHelper();
                int nCookie = 0;
                m_ConnectionPoint.Advise(aSink, out nCookie);
                aSink.m_dwCookie = nCookie;
                aSink.m_OnProgressDelegate = handler;
                m_aEventSinkHelpers.Add(aSink);
            }
        }

        public void remove_OnProgress(_IManagerEvents_OnProgressEventHandler handler)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _IManagerEvents_SinkHelper aSink = (_IManagerEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if ((aSink.m_OnProgressDelegate != null) && aSink.m_OnProgressDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as add_OnMessage, for the completion callback.
        /// </summary>
        public void add_OnFinished(_IManagerEvents_OnFinishedEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                _IManagerEvents_SinkHelper aSink = new _IManagerEvents_SinkHelper();
                int nCookie = 0;
                m_ConnectionPoint.Advise(aSink, out nCookie);
                aSink.m_dwCookie = nCookie;
                aSink.m_OnFinishedDelegate = handler;
                m_aEventSinkHelpers.Add(aSink);
            }
        }

        public void remove_OnFinished(_IManagerEvents_OnFinishedEventHandler handler)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _IManagerEvents_SinkHelper aSink = (_IManagerEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if ((aSink.m_OnFinishedDelegate != null) && aSink.m_OnFinishedDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }


        public _IManagerEvents_EventProvider(Object container)
        {
            // The cast runs here, so an object without IConnectionPointContainer fails at
            // construction with InvalidCastException rather than at the first add.
            m_wkConnectionPointContainer = new System.WeakReference((IConnectionPointContainer)container, false);
        }

        public void Dispose()
        {
            // Finalize is found by reflection and run directly; finalization is then suppressed so
            // the same cleanup does not run again on the finalizer thread.
            typeof(_IManagerEvents_EventProvider).GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }

}
