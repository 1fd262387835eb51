/*
 * Declares the dongle states and a parameterless dongle-change delegate, both bound by
 * TypeIdentifier to one type library GUID for COM type equivalence.
 */
using System.Runtime.InteropServices;

namespace ENCX
{
    [TypeIdentifier("CB25F5F4-7CB6-11E1-8889-0024E84637BE", "ENCX.DongleState")]
    public enum DongleState
    {
        DS_NotFound,
        DS_Exists,
        /// <summary>
        /// Program exits successfully only once the dongle reaches this state.
        /// </summary>
        DS_Active
    }

    [TypeIdentifier("CB25F5F4-7CB6-11E1-8889-0024E84637BE", "ENCX._IDongleObserverEvents_OnDongleChangeEvtEventHandler")]
    public delegate void _IDongleObserverEvents_OnDongleChangeEvtEventHandler();
}
