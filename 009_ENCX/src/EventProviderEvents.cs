/*
 * Each provider implements its event interface's events explicitly, so handlers attach only
 * through the interface type. Every add and remove passes the delegate, unaltered, to the matching
 * add_ or remove_ method, and no delegate field is kept in these bodies. Three providers each
 * expose an event named OnChanged, kept apart by their interfaces.
 */
namespace ENCX
{
    /// <summary>
    /// The events of each event interface, handed on to the provider's add_ and remove_ methods.
    /// </summary>
    partial class _IDongleObserverEvents_EventProvider
    {
        /// <summary>
        /// Because the implementation is explicit, code holding the provider class must cast to
        /// _IDongleObserverEvents_Event before using += or -=.
        /// </summary>
        event _IDongleObserverEvents_OnDongleChangeEvtEventHandler _IDongleObserverEvents_Event.OnDongleChangeEvt
        {
            add { add_OnDongleChangeEvt(value); }
            // Unsubscribing hands the same delegate instance to remove_OnDongleChangeEvt, which
            // decides which attached handler matches it.
            remove { remove_OnDongleChangeEvt(value); }
        }
    }

    partial class _IRasCatalogueObserverEvents_EventProvider
    {
        event _IRasCatalogueObserverEvents_OnChangedEventHandler _IRasCatalogueObserverEvents_Event.OnChanged
        {
            add { add_OnChanged(value); }
            remove { remove_OnChanged(value); }
        }
    }

    partial class _IRouteCheckEvents_EventProvider
    {
        event _IRouteCheckEvents_OnCheckCompleteEventHandler _IRouteCheckEvents_Event.OnCheckComplete
        {
            add { add_OnCheckComplete(value); }
            remove { remove_OnCheckComplete(value); }
        }

        /// <summary>
        /// OnCheckFailed has its own add_/remove_ pair, so subscribing to OnCheckComplete does not
        /// also receive failures.
        /// </summary>
        event _IRouteCheckEvents_OnCheckFailedEventHandler _IRouteCheckEvents_Event.OnCheckFailed
        {
            add { add_OnCheckFailed(value); }
            remove { remove_OnCheckFailed(value); }
        }
    }

    partial class _IS57CatalogueObserverEvents_EventProvider
    {
        event _IS57CatalogueObserverEvents_OnChangedEventHandler _IS57CatalogueObserverEvents_Event.OnChanged
        {
            add { add_OnChanged(value); }
            remove { remove_OnChanged(value); }
        }
    }

    partial class _IS57DrawEvents_EventProvider
    {
        event _IS57DrawEvents_OnDrawLayerEventHandler _IS57DrawEvents_Event.OnDrawLayer
        {
            add { add_OnDrawLayer(value); }
            remove { remove_OnDrawLayer(value); }
        }
    }

    partial class _IVPFCatalogueObserverEvents_EventProvider
    {
        event _IVPFCatalogueObserverEvents_OnChangedEventHandler _IVPFCatalogueObserverEvents_Event.OnChanged
        {
            add { add_OnChanged(value); }
            remove { remove_OnChanged(value); }
        }
    }
}
