/*
 * Managed import of a creatable COM dongle observer class. Register and Unregister run inside the
 * COM object, and OnDongleChangeEvt is an event sourced from the events interface named in
 * ComSourceInterfaces.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ENCX
{
    [Guid("CB25F656-7CB6-11E1-8889-0024E84637BE")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("ENCX._IDongleObserverEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DongleObserverClass : IDongleObserver, DongleObserver, _IDongleObserverEvents_Event
    {
        public virtual extern event _IDongleObserverEvents_OnDongleChangeEvtEventHandler OnDongleChangeEvt;

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void Register([MarshalAs(UnmanagedType.Interface)] Dongle Dongle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void Unregister();
    }
}
