/*
 * Routes a COM object's check-complete and check-failed events to managed delegates through one
 * shared connection point and one shared sink list. Init runs on the first add of either event.
 * Every add advises a new sink helper that holds only the delegate for the event being added.
 * Every remove unadvises the first sink whose field for that event matches. Each accessor locks on
 * the provider instance, so the two event pairs never interleave.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security.Permissions;
using System.Threading;

namespace ENCX
{
    internal sealed partial class _IRouteCheckEvents_EventProvider : _IRouteCheckEvents_Event, IDisposable
    {
        /// <summary>
        /// Weak so the provider does not keep the container alive. A collected container leaves
        /// Target null and makes Init throw.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Shared by both events. It is null until the first add of either kind and again after the
        /// last sink of either kind is removed.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint connectionPoint_ = null;
            // Interface id given to FindConnectionPoint. Both events are reached through the
            // single connection point it selects.
            Guid riid_ = new Guid(new byte[]
            {
            0xa5,
            0xf6,
            0x25,
            0xcb,
            0xb6,
            0x7c,
            0xe1,
            0x11,
            0x88,
            0x89,
            0,
            0x24,
            0xe8,
            0x46,
            0x37,
            190
            });
            ((IConnectionPointContainer) m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid_,
                out connectionPoint_);
            m_ConnectionPoint = connectionPoint_;
            m_aEventSinkHelpers = new ArrayList();
        }

        public void add_OnCheckComplete(_IRouteCheckEvents_OnCheckCompleteEventHandler value)
        {
            object obj_ = this;
            bool lockTaken_ = false;
            try
            {
                Monitor.Enter(obj_, ref lockTaken_);
                checked
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    // The new sink holds only the check-complete delegate. When the COM object
                    // raises check-failed on it, that callback finds a null field and does
                    // nothing.
                    var sinkHelper_ = new _IRouteCheckEvents_SinkHelper();
                    var cookie_ = 0;
                    m_ConnectionPoint.Advise(sinkHelper_, out cookie_);
                    // Kept so remove can pass it to Unadvise for this sink alone.
                    sinkHelper_.m_dwCookie = cookie_;
                    sinkHelper_.m_OnCheckCompleteDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper_);
                }
            }
            finally
            {
                if (lockTaken_)
                {
                    Monitor.Exit(obj_);
                }
            }
        }

        public void remove_OnCheckComplete(_IRouteCheckEvents_OnCheckCompleteEventHandler value)
        {
            object obj_ = this;
            bool lockTaken_ = false;
            try
            {
                Monitor.Enter(obj_, ref lockTaken_);
                checked
                {
                    // Nothing is listed before the first add or after the last remove, and then
                    // this call returns without effect.
                    if (m_aEventSinkHelpers != null)
                    {
                        var count_ = m_aEventSinkHelpers.Count;
                        for (var i_ = 0; i_ < count_; i_++)
                        {
                            var sinkHelper_ =
                                (_IRouteCheckEvents_SinkHelper) m_aEventSinkHelpers[i_];
                            // Only sinks added through add_OnCheckComplete have this field set, so
                            // check-failed sinks are skipped. The first equal delegate wins.
                            if ((sinkHelper_.m_OnCheckCompleteDelegate != null) &&
                                sinkHelper_.m_OnCheckCompleteDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(i_);
                                m_ConnectionPoint.Unadvise(sinkHelper_.m_dwCookie);
                                // Teardown depends on the shared count. With one check-complete
                                // and one check-failed sink, count_ is 2, so removing the first
                                // keeps the connection point. Removing the second then sees 1 and
                                // releases it.
                                if (count_ == 1)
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
            finally
            {
                if (lockTaken_)
                {
                    Monitor.Exit(obj_);
                }
            }
        }

        public void add_OnCheckFailed(_IRouteCheckEvents_OnCheckFailedEventHandler value)
        {
            object obj_ = this;
            bool lockTaken_ = false;
            try
            {
                Monitor.Enter(obj_, ref lockTaken_);
                checked
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    var sinkHelper_ = new _IRouteCheckEvents_SinkHelper();
                    var cookie_ = 0;
                    m_ConnectionPoint.Advise(sinkHelper_, out cookie_);
                    sinkHelper_.m_dwCookie = cookie_;
                    // Mirror of the check-complete case: only the failed delegate is set, so this
                    // sink ignores check-complete callbacks.
                    sinkHelper_.m_OnCheckFailedDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper_);
                }
            }
            finally
            {
                if (lockTaken_)
                {
                    Monitor.Exit(obj_);
                }
            }
        }

        public void remove_OnCheckFailed(_IRouteCheckEvents_OnCheckFailedEventHandler value)
        {
            object obj_ = this;
            bool lockTaken_ = false;
            try
            {
                Monitor.Enter(obj_, ref lockTaken_);
                checked
                {
                    // Same null guard as the other remove: an empty or torn-down provider makes
                    // this a no-op.
                    if (m_aEventSinkHelpers != null)
                    {
                        var count_ = m_aEventSinkHelpers.Count;
                        for (var i_ = 0; i_ < count_; i_++)
                        {
                            var sinkHelper_ =
                                (_IRouteCheckEvents_SinkHelper) m_aEventSinkHelpers[i_];
                            // Searches by the check-failed field. Sinks created for the other
                            // event have it null and never match.
                            if ((sinkHelper_.m_OnCheckFailedDelegate != null) &&
                                sinkHelper_.m_OnCheckFailedDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(i_);
                                m_ConnectionPoint.Unadvise(sinkHelper_.m_dwCookie);
                                // count_ counts sinks of both events before RemoveAt. Only when
                                // this was the last one overall are the connection point and list
                                // dropped.
                                if (count_ == 1)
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
            finally
            {
                if (lockTaken_)
                {
                    Monitor.Exit(obj_);
                }
            }
        }

        public _IRouteCheckEvents_EventProvider(object container)
        {
            m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer) container);
        }

        public void Dispose()
        {
            // Calls the non-public Finalize through reflection, then suppresses finalization so
            // the garbage collector does not call it again.
            typeof(_IRouteCheckEvents_EventProvider).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            GC.SuppressFinalize(this);
        }
    }
}
