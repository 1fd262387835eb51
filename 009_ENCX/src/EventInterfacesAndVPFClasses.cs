/*
 * Declares the managed interop surface over a COM chart-display library: enums, dispatch event
 * interfaces with matching delegates, and coclass wrappers whose extern members the runtime
 * forwards to the registered COM objects by GUID and DispId. Events travel from the COM object
 * into a source dispinterface such as _IVPFCatalogueObserverEvents, then out to managed handlers
 * subscribed through event members whose delegate types copy the dispinterface method signatures.
 * Collection-like classes expose GetEnumerator under the standard new-enum DispId, so foreach
 * works over them. Several classes also carry a hidden Address method returning a
 * ULONG_PTR-aliased value. Nothing here holds managed state; every call and property access
 * crosses into the COM object.
 */
namespace ENCX
{

	/// <summary>
	/// Values cross the interop boundary as their integer codes, so each must equal the number the
	/// COM side expects. No member has the value 1, so casting 1 to this type gives an unnamed
	/// value.
	/// </summary>
	public enum UniversalGridType
	{
		Grid_UTM = 0,
		Grid_MGRS = 2,

	}

	/// <summary>
	/// ComVisible(false) keeps this delegate out of anything exported to COM; it exists only for
	/// managed handlers. Its parameter list must stay identical to
	/// _IRouteCheckEvents.OnCheckComplete, with the string marshalled as a BSTR, or the handler
	/// cannot be bound to the event.
	/// </summary>
	[System.Runtime.InteropServices.ComVisibleAttribute(false)]
	public delegate void _IRouteCheckEvents_OnCheckCompleteEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string XML);

	/// <summary>
	/// Handler shape for the failure event: it receives one BSTR-marshalled error string and must
	/// keep the same signature as _IRouteCheckEvents.OnCheckFailed.
	/// </summary>
	[System.Runtime.InteropServices.ComVisibleAttribute(false)]
	public delegate void _IRouteCheckEvents_OnCheckFailedEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string error);

	/// <summary>
	/// An IDispatch-only interface, so the COM side calls these methods through Invoke using the
	/// DispIds below rather than vtable slots. FHidden keeps it out of normal type-library
	/// browsing, and the GUID must match the library's registration for the cast or query to
	/// succeed.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F6A5-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
	public interface _IRouteCheckEvents
	{
		/// <summary>
		/// DispId 1 is the key the COM source uses to raise completion; renumbering it would route
		/// the call to the wrong method or to none.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void OnCheckComplete([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string XML);

		/// <summary>
		/// DispId 2 picks out the failure notification; it and OnCheckComplete must keep distinct
		/// ids inside this interface.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void OnCheckFailed([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string error);
	}

	/// <summary>
	/// Dispatch event interface with one parameterless notification, identified by the GUID below;
	/// implementers receive the call through IDispatch.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F654-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
	public interface _IDongleObserverEvents
	{
		/// <summary>
		/// Raised under DispId 1 and carries no data, so a handler that needs the new state has to
		/// query for it separately.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void OnDongleChangeEvt();
	}

	/// <summary>
	/// Parameterless handler type matching _IDongleObserverEvents.OnDongleChangeEvt, hidden from
	/// COM by ComVisible(false).
	/// </summary>
	[System.Runtime.InteropServices.ComVisibleAttribute(false)]
	public delegate void _IDongleObserverEvents_OnDongleChangeEvtEventHandler();

	/// <summary>
	/// Element type taken by VPFFeatureSet's Add, Remove and Contains; the numeric values 0 to 3
	/// are what cross the boundary.
	/// </summary>
	public enum VPFFeatureType
	{
		FT_Node = 0,
		FT_Text = 1,
		FT_Edge = 2,
		FT_Face = 3,

	}

	/// <summary>
	/// Parameterless handler matching _IRasCatalogueObserverEvents.OnChanged; ComVisible(false)
	/// keeps it managed-only.
	/// </summary>
	[System.Runtime.InteropServices.ComVisibleAttribute(false)]
	public delegate void _IRasCatalogueObserverEvents_OnChangedEventHandler();

	/// <summary>
	/// Change-notification dispinterface. Its single method has the same name and DispId as the
	/// other catalogue observer interfaces, and only the interface GUID tells them apart.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F658-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
	[System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IRasCatalogueObserverEvents
	{
		/// <summary>
		/// DispId 1 is the only id the COM source raises on this interface.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void OnChanged();
	}

	/// <summary>
	/// Handler type for the OnChanged event exposed by VPFCatalogueObserverClass; its empty
	/// signature mirrors _IVPFCatalogueObserverEvents.OnChanged.
	/// </summary>
	[System.Runtime.InteropServices.ComVisibleAttribute(false)]
	public delegate void _IVPFCatalogueObserverEvents_OnChangedEventHandler();

	/// <summary>
	/// Source interface named in VPFCatalogueObserverClass's ComSourceInterfaces attribute, so its
	/// GUID and DispId must stay in step with that class's event.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F6A4-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
	[System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IVPFCatalogueObserverEvents
	{
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void OnChanged();
	}

	/// <summary>
	/// Same shape as the other catalogue observers but under its own GUID; a sink built for another
	/// catalogue's interface will not receive these calls.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F5FC-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
	[System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IS57CatalogueObserverEvents
	{
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void OnChanged();
	}

	/// <summary>
	/// Parameterless handler matching _IS57CatalogueObserverEvents.OnChanged.
	/// </summary>
	[System.Runtime.InteropServices.ComVisibleAttribute(false)]
	public delegate void _IS57CatalogueObserverEvents_OnChangedEventHandler();

	/// <summary>
	/// Drawing callback dispinterface: one method passes a device context, an action, a
	/// product-and-usage object and a layer number to the sink.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F655-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
	[System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IS57DrawEvents
	{
		/// <summary>
		/// hDC is marshalled as a 32-bit int aliased to OLE_HANDLE, and ProductAndUsage as a COM
		/// interface pointer. Layer is a byte, so it can only take values from 0 to 255.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void OnDrawLayer([System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_HANDLE")] int hDC, S57CallBackDrawAction action, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57ProductAndUsage ProductAndUsage, byte Layer);
	}

	/// <summary>
	/// Parameter types and marshalling attributes here must stay identical to
	/// _IS57DrawEvents.OnDrawLayer, or the handler will not bind to that callback.
	/// </summary>
	[System.Runtime.InteropServices.ComVisibleAttribute(false)]
	public delegate void _IS57DrawEvents_OnDrawLayerEventHandler([System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_HANDLE")] int hDC, S57CallBackDrawAction action, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57ProductAndUsage ProductAndUsage, byte Layer);

	/// <summary>
	/// FCanCreate together with ComImport lets managed code create the COM object with new, which
	/// uses the GUID as the class id. ComSourceInterfaces names _IVPFCatalogueObserverEvents as the
	/// event source, and the trailing null characters end that list. The event interface it
	/// implements is what exposes OnChanged to managed subscribers.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F6A3-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.ComSourceInterfacesAttribute("ENCX._IVPFCatalogueObserverEvents\0\0")]
	public class VPFCatalogueObserverClass : IVPFCatalogueObserver, VPFCatalogueObserver, _IVPFCatalogueObserverEvents_Event
	{
	    /// <summary>
	    /// Adding or removing a handler is done by the runtime against the COM source interface;
	    /// handlers run when the COM object raises DispId 1 on _IVPFCatalogueObserverEvents.
	    /// </summary>
	    public virtual extern event _IVPFCatalogueObserverEvents_OnChangedEventHandler OnChanged;

		/// <summary>
		/// Takes the manager as an interface pointer marked In; the argument is passed to the COM
		/// object and not returned.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Register([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] VPFManager vpfMgr);

		/// <summary>
		/// DispId 2, taking no arguments; it pairs with Register.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Unregister();
	}

	/// <summary>
	/// No FCanCreate flag, so instances are expected to come back from other COM calls rather than
	/// from new. Enumerating it goes through GetEnumerator below.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F69F-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class VPFIteratorGuide_LibraryUseClass : IVPFIteratorGuide_LibraryUse, VPFIteratorGuide_LibraryUse, System.Collections.IEnumerable
	{
		/// <summary>
		/// DispId -4 is the standard new-enum id. FRestricted hides it from scripting clients, and
		/// the custom marshaler wraps the returned IEnumVARIANT as an IEnumerator so foreach can
		/// walk it.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(-4)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern System.Collections.IEnumerator GetEnumerator();
	}

	/// <summary>
	/// Creatable manager coclass. Its IteratorGuide property yields the enumerable
	/// VPFIteratorGuide, and it is the type passed into VPFCatalogueObserverClass.Register.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F693-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class VPFManagerClass : IVPFManager, VPFManager
	{
		/// <summary>
		/// Receives a Library interface pointer and a folder path as a BSTR; both are In-only.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void OpenVenc([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Library EncXLibrary, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string chartFolder);

		/// <summary>
		/// Takes no arguments; it is the counterpart of OpenVenc.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void CloseVenc();

		/// <summary>
		/// The path crosses as a BSTR; what runs and how is decided on the COM side.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void RunInstallApplication([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string pathToApplication);

		/// <summary>
		/// Restricted and hidden under DispId 141. The COM return type is aliased to ULONG_PTR, but
		/// the managed signature receives it as a 32-bit uint.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(141)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
		public virtual extern uint Address();

		/// <summary>
		/// Read-only: no setter is declared, so the guide object can only be fetched through this
		/// property.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(142)]
		public virtual extern VPFIteratorGuide IteratorGuide { get; }
	}

	/// <summary>
	/// Enumerable iterator object that also has a hidden Address entry; like the other iterator
	/// guides, it is not marked creatable.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F697-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class VPFIteratorGuideClass : IVPFIteratorGuide, VPFIteratorGuide, System.Collections.IEnumerable
	{
		/// <summary>
		/// Same new-enum pattern as the other iterator guides: DispId -4 plus
		/// EnumeratorToEnumVariantMarshaler turns the COM enumerator into IEnumerator.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(-4)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern System.Collections.IEnumerator GetEnumerator();

		/// <summary>
		/// DispId 2 here, unlike 141 on VPFManagerClass; each class numbers its own dispatch
		/// members, so the ids only need to be unique within one class.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
		public virtual extern uint Address();
	}

	/// <summary>
	/// Creatable set of VPFFeatureType values. Its members take the enum by value, so only the
	/// integer code reaches the COM object.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F69B-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class VPFFeatureSetClass : IVPFFeatureSet, VPFFeatureSet
	{
		/// <summary>
		/// Add, Remove and Contains share one argument shape and differ only by DispId 1, 2 and 3.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Add([System.Runtime.InteropServices.InAttribute()] VPFFeatureType t);

		[System.Runtime.InteropServices.DispIdAttribute(2)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] VPFFeatureType t);

		/// <summary>
		/// The COM result is marshalled into a managed bool.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern bool Contains([System.Runtime.InteropServices.InAttribute()] VPFFeatureType t);

		/// <summary>
		/// Hidden and restricted; the ULONG_PTR-aliased result arrives as a 32-bit uint.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
		public virtual extern uint Address();
	}

	/// <summary>
	/// Settings object with two copy paths: the typed Copy with a DispId, and Clone from
	/// ICloneable, which has no DispId.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F685-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class WVSDisplaySettingsClass : IWVSDisplaySettings, WVSDisplaySettings, System.ICloneable
	{
		/// <summary>
		/// Returns the copy as a WVSDisplaySettings interface pointer, so callers get the typed
		/// interface and need no cast.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(10)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern WVSDisplaySettings Copy();

		/// <summary>
		/// DispId 15 is hidden and restricted, like Address on the other classes.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(15)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
		public virtual extern uint Address();

		/// <summary>
		/// UnmanagedType.Struct marshals the object result as a VARIANT; callers must cast it back
		/// to a settings type themselves.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
		public virtual extern object Clone();

		/// <summary>
		/// Colours are stored as raw uint values and passed to the COM object as they are; the
		/// property does no conversion.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(100)]
		public virtual extern uint LandColour { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(101)]
		public virtual extern uint LandOutlineColour { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(102)]
		public virtual extern uint AntarcticaColour { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(103)]
		public virtual extern uint AntarcticaOutlineColour { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(104)]
		public virtual extern uint RiverColour { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(105)]
		public virtual extern uint BorderColour { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(106)]
		public virtual extern uint LakeColour { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(107)]
		public virtual extern uint LakeOutlineColour { get; set; }

		/// <summary>
		/// The width properties use float, unlike the uint colour properties at DispIds 100 to 107.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(108)]
		public virtual extern float LandOutlineWidth { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(109)]
		public virtual extern float RiverWidth { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(110)]
		public virtual extern float BorderWidth { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(111)]
		public virtual extern float LakeOutlineWidth { get; set; }
	}

	/// <summary>
	/// VPF counterpart of WVSDisplaySettingsClass, with the same Copy, Clone and Address trio under
	/// different DispIds (31 and 41).
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F695-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class VPFDisplaySettingsClass : IVPFDisplaySettings, VPFDisplaySettings, System.ICloneable
	{
		/// <summary>
		/// The typed copy comes back as a VPFDisplaySettings interface pointer.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(31)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		public virtual extern VPFDisplaySettings Copy();

		[System.Runtime.InteropServices.DispIdAttribute(41)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
		public virtual extern uint Address();

		/// <summary>
		/// Marshalled as a VARIANT, so the caller receives object and must cast it.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
		public virtual extern object Clone();

		/// <summary>
		/// Get-only: callers reach the feature set through this property and change it with its Add
		/// and Remove methods, not by assigning a new one.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(100)]
		public virtual extern VPFFeatureSet FeatureSet { get; }

		[System.Runtime.InteropServices.DispIdAttribute(101)]
		public virtual extern bool ShallowPattern { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(102)]
		public virtual extern bool SimplifiedSymbols { get; set; }

		[System.Runtime.InteropServices.DispIdAttribute(103)]
		public virtual extern bool TwoColourShadingForDepthZones { get; set; }

		/// <summary>
		/// A double, unlike the bool flags at DispIds 101 to 103; the shown code sets no range on
		/// it.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(104)]
		public virtual extern double CompilationScaleZoomFactor { get; set; }
	}

	/// <summary>
	/// Another non-creatable enumerable guide, with the same shape as
	/// VPFIteratorGuide_LibraryUseClass but its own GUID.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("CB25F69D-7CB6-11E1-8889-0024E84637BE")]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class VPFIteratorGuide_DatabaseUseClass : IVPFIteratorGuide_DatabaseUse, VPFIteratorGuide_DatabaseUse, System.Collections.IEnumerable
	{
		/// <summary>
		/// The runtime converts the COM IEnumVARIANT into an IEnumerator through the custom
		/// marshaler; DispId -4 marks it as the new-enum member.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(-4)]
		[System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public virtual extern System.Collections.IEnumerator GetEnumerator();
	}
}
