namespace ENCX
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// DongleState
    /// </summary>
    [TypeIdentifier("CB25F5F4-7CB6-11E1-8889-0024E84637BE", "ENCX.DongleState")]
    public enum DongleState
    {

        /// <summary>
        /// DS_NotFound = 0
        /// </summary>
        DS_NotFound = 0,

        /// <summary>
        /// DS_Exists = 1
        /// </summary>
        DS_Exists = 1,

        /// <summary>
        /// DS_Active = 2
        /// </summary>
        DS_Active = 2,
    }

    /// <summary>
    /// _IDongleObserverEvents_OnDongleChangeEvtEventHandler
    /// </summary>
    [TypeIdentifier("CB25F5F4-7CB6-11E1-8889-0024E84637BE", "ENCX._IDongleObserverEvents_OnDongleChangeEvtEventHandler")]
    public delegate void _IDongleObserverEvents_OnDongleChangeEvtEventHandler();
}
