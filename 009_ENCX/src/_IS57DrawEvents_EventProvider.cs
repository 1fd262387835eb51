/*
 * Delivers a COM object's layer-drawing callbacks to managed OnDrawLayer delegates via a
 * connection point. The container is held weakly from construction, and the first add runs Init to
 * locate the connection point and create the sink list. Each add advises a new sink helper with
 * its delegate. Each remove unadvises the first equal one. Both accessors serialize on a lock of
 * the provider instance.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security.Permissions;
using System.Threading;

namespace ENCX
{
    internal sealed partial class _IS57DrawEvents_EventProvider : _IS57DrawEvents_Event, IDisposable
    {
        /// <summary>
        /// Weak, so subscriptions do not keep the container alive. A collected container leaves
        /// Target null and Init then throws.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add and after the last remove. Add checks it to decide whether to
        /// call Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint connectionPoint_ = null;
            // Interface id passed to FindConnectionPoint to pick the connection point for these
            // drawing callbacks.
            Guid riid_ = new Guid(new byte[]
            {
            0x55,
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

        public void add_OnDrawLayer(_IS57DrawEvents_OnDrawLayerEventHandler value)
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
                    // Each add creates a separate sink and cookie. A delegate added twice is
                    // called twice per callback until removed twice.
                    var sinkHelper_ = new _IS57DrawEvents_SinkHelper();
                    var cookie_ = 0;
                    m_ConnectionPoint.Advise(sinkHelper_, out cookie_);
                    // Kept on the sink so remove can Unadvise exactly this one.
                    sinkHelper_.m_dwCookie = cookie_;
                    sinkHelper_.m_OnDrawLayerDelegate = value;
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

        public void remove_OnDrawLayer(_IS57DrawEvents_OnDrawLayerEventHandler value)
        {
            object obj_ = this;
            bool lockTaken_ = false;
            try
            {
                Monitor.Enter(obj_, ref lockTaken_);
                checked
                {
                    // A null list means there is nothing to remove, so the call returns without
                    // effect.
                    if (m_aEventSinkHelpers != null)
                    {
                        var count_ = m_aEventSinkHelpers.Count;
                        for (var i_ = 0; i_ < count_; i_++)
                        {
                            var sinkHelper_ =
                                (_IS57DrawEvents_SinkHelper) m_aEventSinkHelpers[i_];
                            // Compares delegates for equality and removes only the first match.
                            if ((sinkHelper_.m_OnDrawLayerDelegate != null) &&
                                sinkHelper_.m_OnDrawLayerDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(i_);
                                m_ConnectionPoint.Unadvise(sinkHelper_.m_dwCookie);
                                // count_ is the pre-removal size, so 1 means the list is empty
                                // now. The connection point is released and both fields are nulled
                                // until the next add calls Init.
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

        public _IS57DrawEvents_EventProvider(object container)
        {
            m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer) container);
        }

        public void Dispose()
        {
            // Reflects to call the non-public Finalize, then suppresses finalization so the
            // garbage collector does not repeat it.
            typeof(_IS57DrawEvents_EventProvider).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            GC.SuppressFinalize(this);
        }
    }
}
