/*
 * Declares COM interop interfaces through which .NET code calls a native ENCX component. That
 * component manages S-57 SENC data, VPF data and WVS display settings. IS57Manager is the entry
 * point: it opens a SENC from a Library and a folder, or from an IS57ManagerInitialisationData
 * object. It answers cell and feature queries keyed by identifier objects and reports installed
 * products as an IS57ProductAndUsages collection. IVPFManager follows the same open, close and
 * install pattern for VENC folders and hands out an iterator guide. The remaining interfaces are
 * settings, sets and enumerable collections passed between these calls.
 */
namespace ENCX
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// Because of ComImport with no InterfaceType attribute, the runtime treats this as a dual
	/// interface, so the order of members here must match the native vtable slot order. Moving,
	/// inserting or deleting a member would make early-bound calls land on the wrong native method,
	/// even though the DispId values stay correct for late-bound callers.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F650-7CB6-11E1-8889-0024E84637BE")]
	public interface IS57Manager
	{
		/// <summary>
		/// The Library argument is passed as a COM interface pointer and the folder path as a BSTR,
		/// so both cross to native code unchanged in form rather than as managed objects.
		/// </summary>
		[DispId(1)]
		void OpenSenc([MarshalAs(UnmanagedType.Interface), In] Library EncXLibrary, [MarshalAs(UnmanagedType.BStr), In] string sSencFolder);

		[DispId(3)]
		void CloseSenc();

		/// <summary>
		/// Takes a product-and-usage filter, which can be the InstalledProducts collection or one
		/// built with Add, plus a GeoRect area. Returns identifiers that can each be passed to
		/// CellInfo.
		/// </summary>
		[DispId(7)]
		[return: MarshalAs(UnmanagedType.Interface)]

		S57CellIdentifiers Cells([MarshalAs(UnmanagedType.Interface), In] S57ProductAndUsages ProductAndUsages, [MarshalAs(UnmanagedType.Interface), In] GeoRect cr);

		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]

		S57CellInfo CellInfo([MarshalAs(UnmanagedType.Interface), In] S57CellIdentifier piCellID);

		/// <summary>
		/// ObjectClass, Geometry, FeatureInfo and the four typed FeatureInfo methods all take the
		/// same S57FeatureIdentifier type, so one identifier can be queried through any of them.
		/// </summary>
		[DispId(9)]
		[return: MarshalAs(UnmanagedType.Interface)]

		S57ObjectClass ObjectClass([MarshalAs(UnmanagedType.Interface), In] S57FeatureIdentifier fid);

		/// <summary>
		/// Unlike its neighbours this return has no MarshalAs attribute; an interface-typed return
		/// already marshals as UnmanagedType.Interface by default, so the behaviour matches.
		/// </summary>
		[DispId(10)]
		S57FeatureGeometry Geometry([MarshalAs(UnmanagedType.Interface), In] S57FeatureIdentifier pifid);

		[DispId(11)]
		[return: MarshalAs(UnmanagedType.Interface)]

		S57FeatureInfo FeatureInfo([MarshalAs(UnmanagedType.Interface), In] S57FeatureIdentifier pifid);

		[DispId(12)]
		[return: MarshalAs(UnmanagedType.Interface)]

		S57FeaturePoint FeatureInfoPoint([MarshalAs(UnmanagedType.Interface), In] S57FeatureIdentifier pifid);

		[DispId(13)]
		[return: MarshalAs(UnmanagedType.Interface)]

		S57FeatureLine FeatureInfoLine([MarshalAs(UnmanagedType.Interface), In] S57FeatureIdentifier pifid);

		[DispId(14)]
		[return: MarshalAs(UnmanagedType.Interface)]

		S57FeatureArea FeatureInfoArea([MarshalAs(UnmanagedType.Interface), In] S57FeatureIdentifier pifid);

		[DispId(15)]
		[return: MarshalAs(UnmanagedType.Interface)]

		S57FeatureSounding FeatureInfoSounding([MarshalAs(UnmanagedType.Interface), In] S57FeatureIdentifier pifid);

		[DispId(16)]
		void RunInstallApplication([MarshalAs(UnmanagedType.BStr), In] string pathToApplication);

		/// <summary>
		/// An alternative to OpenSenc that takes the path, the read-only flag and the colour values
		/// bundled in one IS57ManagerInitialisationData object instead of a bare folder string.
		/// </summary>
		[DispId(17)]
		void OpenSenc2([MarshalAs(UnmanagedType.Interface), In] Library EncXLibrary, [MarshalAs(UnmanagedType.Interface), In] S57ManagerInitialisationData p);

		/// <summary>
		/// Same Library and SENC folder arguments as OpenSenc, plus a second BSTR naming a WVS file
		/// or folder.
		/// </summary>
		[DispId(18)]
		void OpenSencAndWVS([MarshalAs(UnmanagedType.Interface), In] Library EncXLibrary, [MarshalAs(UnmanagedType.BStr), In] string sSencFolder, [MarshalAs(UnmanagedType.BStr), In] string sWVSFileOrFolder);

		/// <summary>
		/// FRestricted only hides the member from type-library browsers and macro languages;
		/// early-bound .NET calls through this interface still reach it.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[DispId(23)]
		[return: MarshalAs(UnmanagedType.BStr)]

		string UserPermit();

		[DispId(24)]
		bool IsValidSencFolder([MarshalAs(UnmanagedType.BStr), In] string sPath);

		[DispId(25)]
		void CreateSencFolder([MarshalAs(UnmanagedType.BStr), In] string sPath);

		/// <summary>
		/// ComAliasName records ULONG_PTR as the type-library type, while the managed signature
		/// receives it as a 32-bit uint.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(28)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();

		/// <summary>
		/// Has the same collection type that Cells accepts as its filter, so the installed set can
		/// be passed straight back into Cells.
		/// </summary>
		[DispId(100)]
		S57ProductAndUsages InstalledProducts { get; }
	}

	/// <summary>
	/// No member has an explicit value, so they take 0 through 5 in declaration order; inserting or
	/// reordering a member shifts every later numeric value.
	/// </summary>
	public enum LatLonFormat
	{
		D_MM_SS_S,
		D_MM_SS_SS,
		D_MM_MMM,
		D_MM_MMMM,
		D_DDDDD,
		D_DDDDDD
	}

	/// <summary>
	/// Carries the settings consumed by OpenSenc2. Strings in COM interface properties marshal as
	/// BSTR by default, which is why SencPath needs no MarshalAs attribute.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F64F-7CB6-11E1-8889-0024E84637BE")]
	public interface IS57ManagerInitialisationData
	{
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(6)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();

		[DispId(100)]
		string SencPath { get; set; }

		[DispId(101)]
		bool ReadOnly { get; set; }

		[DispId(102)]
		S57ColourValues ColourValues { get; set; }
	}

	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F643-7CB6-11E1-8889-0024E84637BE")]
	public interface IS57ObjectClass
	{
		[DispId(4)]
		void Construct([MarshalAs(UnmanagedType.BStr), In] string Acronym);

		[DispId(5)]
		bool IsInProduct([In] S57Product Product);

		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(6)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();

		[DispId(100)]
		string Acronym { get; }

		[DispId(101)]
		string Description { get; }
	}

	/// <summary>
	/// Redeclares GetEnumerator with new so the COM enumerator at DispId -4 replaces the inherited
	/// IEnumerable method. This lets foreach walk the native collection, yielding items as object
	/// that need a cast to S57ObjectClass.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F644-7CB6-11E1-8889-0024E84637BE")]
	public interface IS57ObjectClassCollection : System.Collections.IEnumerable
	{
		/// <summary>
		/// DispId -4 is the standard new-enum dispatch ID; the custom marshaler wraps the returned
		/// native enumerator as a managed IEnumerator.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[DispId(-4)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]

		new System.Collections.IEnumerator GetEnumerator();

		[DispId(2)]
		void Add([MarshalAs(UnmanagedType.Interface), In] S57ObjectClass ObjectClass);

		[DispId(3)]
		void Remove([In] int nIndex);

		[DispId(4)]
		void Clear();

		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(5)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();
	}

	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F63C-7CB6-11E1-8889-0024E84637BE")]
	public interface IS57ProductAndUsage
	{
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(3)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();

		[DispId(100)]
		S57Product Product { get; set; }

		/// <summary>
		/// A single byte is all that crosses the boundary for the usage value, so any value given
		/// must fit in 0 to 255.
		/// </summary>
		[DispId(101)]
		byte IntendedUsage { get; set; }
	}

	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F63D-7CB6-11E1-8889-0024E84637BE")]
	public interface IS57ProductAndUsages : System.Collections.IEnumerable
	{
		/// <summary>
		/// Enumerated the same way as IS57ObjectClassCollection; items come back as object and must
		/// be cast to S57ProductAndUsage.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[DispId(-4)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]

		new System.Collections.IEnumerator GetEnumerator();

		[DispId(2)]
		void Add([MarshalAs(UnmanagedType.Interface), In] S57ProductAndUsage ProductAndUsage);

		[DispId(3)]
		void Remove([In] int nIndex);

		[DispId(4)]
		void Clear();

		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(5)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();

		[DispId(6)]
		void RestoreDefault();
	}

	/// <summary>
	/// Register receives a VPFManager, while Unregister takes no argument.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F6A2-7CB6-11E1-8889-0024E84637BE")]
	public interface IVPFCatalogueObserver
	{
		[DispId(1)]
		void Register([MarshalAs(UnmanagedType.Interface), In] VPFManager vpfMgr);

		[DispId(2)]
		void Unregister();
	}

	/// <summary>
	/// Unlike the S57 interfaces, this one and the other VPF interfaces below lack FHidden, so
	/// type-library browsers show them.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F694-7CB6-11E1-8889-0024E84637BE")]
	public interface IVPFDisplaySettings
	{
		[DispId(31)]
		[return: MarshalAs(UnmanagedType.Interface)]

		VPFDisplaySettings Copy();

		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(41)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();

		/// <summary>
		/// Read-only property: callers change which feature types are included by calling Add or
		/// Remove on the returned IVPFFeatureSet rather than by assigning a new set.
		/// </summary>
		[DispId(100)]
		VPFFeatureSet FeatureSet { get; }

		[DispId(101)]
		bool ShallowPattern { get; set; }

		[DispId(102)]
		bool SimplifiedSymbols { get; set; }

		[DispId(103)]
		bool TwoColourShadingForDepthZones { get; set; }

		[DispId(104)]
		double CompilationScaleZoomFactor { get; set; }
	}

	/// <summary>
	/// A membership set keyed by VPFFeatureType, with Contains reporting whether a type was added
	/// and not since removed.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F69A-7CB6-11E1-8889-0024E84637BE")]
	public interface IVPFFeatureSet
	{
		[DispId(1)]
		void Add([In] VPFFeatureType t);

		[DispId(2)]
		void Remove([In] VPFFeatureType t);

		[DispId(3)]
		bool Contains([In] VPFFeatureType t);

		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(4)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();
	}

	/// <summary>
	/// Three enumerable guide interfaces follow; only this one also exposes Address, while the
	/// DatabaseUse and LibraryUse variants offer enumeration alone.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F696-7CB6-11E1-8889-0024E84637BE")]
	public interface IVPFIteratorGuide : System.Collections.IEnumerable
	{
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[DispId(-4)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]

		new System.Collections.IEnumerator GetEnumerator();

		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(2)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();
	}

	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F69C-7CB6-11E1-8889-0024E84637BE")]
	public interface IVPFIteratorGuide_DatabaseUse : System.Collections.IEnumerable
	{
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[DispId(-4)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]

		new System.Collections.IEnumerator GetEnumerator();
	}

	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F69E-7CB6-11E1-8889-0024E84637BE")]
	public interface IVPFIteratorGuide_LibraryUse : System.Collections.IEnumerable
	{
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[DispId(-4)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]

		new System.Collections.IEnumerator GetEnumerator();
	}

	/// <summary>
	/// Mirrors the S57 manager pattern: OpenVenc takes the Library and a chart folder, CloseVenc
	/// takes nothing, and RunInstallApplication has the same signature as its S57 counterpart.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F692-7CB6-11E1-8889-0024E84637BE")]
	public interface IVPFManager
	{
		[DispId(1)]
		void OpenVenc([MarshalAs(UnmanagedType.Interface), In] Library EncXLibrary, [MarshalAs(UnmanagedType.BStr), In] string chartFolder);

		[DispId(2)]
		void CloseVenc();

		[DispId(3)]
		void RunInstallApplication([MarshalAs(UnmanagedType.BStr), In] string pathToApplication);

		[DispId(141)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();

		/// <summary>
		/// The returned guide is enumerable through the DispId -4 enumerator declared on
		/// IVPFIteratorGuide.
		/// </summary>
		[DispId(142)]
		VPFIteratorGuide IteratorGuide { get; }
	}

	/// <summary>
	/// Copy returns a WVSDisplaySettings object. The colour properties are unsigned 32-bit values
	/// and the width properties are single-precision floats, each read and written as a separate
	/// COM property call.
	/// </summary>
	[ComImport]
	[TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible))]
	[Guid("CB25F684-7CB6-11E1-8889-0024E84637BE")]
	public interface IWVSDisplaySettings
	{
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.Interface)]

		WVSDisplaySettings Copy();

		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[DispId(15)]
		[return: ComAliasName("ENCX.ULONG_PTR")]

		uint Address();

		[DispId(100)]
		uint LandColour { get; set; }

		[DispId(101)]
		uint LandOutlineColour { get; set; }

		[DispId(102)]
		uint AntarcticaColour { get; set; }

		[DispId(103)]
		uint AntarcticaOutlineColour { get; set; }

		[DispId(104)]
		uint RiverColour { get; set; }

		[DispId(105)]
		uint BorderColour { get; set; }

		[DispId(106)]
		uint LakeColour { get; set; }

		[DispId(107)]
		uint LakeOutlineColour { get; set; }

		/// <summary>
		/// The four width properties are floats, whereas the eight colour properties above them are
		/// uint, so width and colour values are not interchangeable.
		/// </summary>
		[DispId(108)]
		float LandOutlineWidth { get; set; }

		[DispId(109)]
		float RiverWidth { get; set; }

		[DispId(110)]
		float BorderWidth { get; set; }

		[DispId(111)]
		float LakeOutlineWidth { get; set; }
	}
}
