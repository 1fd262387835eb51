/*
 * Declares the COM interfaces through which managed code reaches the ENCX engine's geographic and
 * pixel coordinates, grid display settings, HTML generation, datum conversion, library setup and
 * raster chart identifiers. Each is a ComImport dual interface, so the runtime builds the proxies
 * and every call goes either through the native vtable, in declaration order, or through
 * IDispatch, by the DispId on each member. No managed code runs here: all behaviour lives in the
 * engine. IGeoPix is the bridge between the two coordinate worlds, taking and returning the
 * GeoPoint, PixelPoint, GeoRect and PixelRect types. The collection interfaces expose DispId -4 so
 * that foreach works over engine enumerators.
 */
using System;
using System.Runtime.InteropServices;

namespace ENCX
{
	/// <summary>
	/// Keep the member order as declared: for a ComImport dual interface the runtime binds each
	/// method to a vtable slot by its position, so inserting or reordering members calls the wrong
	/// native function even though the DispIds still match.
	/// </summary>
	[ComImport]
	[Guid("CB25F621-7CB6-11E1-8889-0024E84637BE")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface IGeoPix
	{
		[DispId(1)]
		[return: MarshalAs(UnmanagedType.Interface)]
		GeoPoint GeoPointFromPixelPoint([In][MarshalAs(UnmanagedType.Interface)] PixelPoint pixelPt);

		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		GeoRect ExtentFromRect([In][MarshalAs(UnmanagedType.Interface)] PixelRect rect);

		[DispId(7)]
		[return: MarshalAs(UnmanagedType.Interface)]
		PixelPoint Point([In][MarshalAs(UnmanagedType.Interface)] GeoPoint geoPt);

		/// <summary>
		/// brgGeo goes in by value, while brgPixel and distOnePixel are written by the engine and
		/// are not read on entry; callers get these extra results only through the out slots,
		/// alongside the returned point.
		/// </summary>
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		PixelPoint PointEx([In][MarshalAs(UnmanagedType.Interface)] GeoPoint geoPt, [In] double brgGeo, out double brgPixel, out double distOnePixel);

		[DispId(9)]
		[return: MarshalAs(UnmanagedType.Interface)]
		PolyLines Line([In][MarshalAs(UnmanagedType.Interface)] GeoLine GeoLine);

		[DispId(10)]
		[return: MarshalAs(UnmanagedType.Interface)]
		PolyAreas Area([In][MarshalAs(UnmanagedType.Interface)] GeoArea GeoArea);

		/// <summary>
		/// The returned handle and lHDC are both plain 32-bit ints under the OLE_HANDLE alias, so
		/// the runtime does no handle wrapping and releases nothing on the caller's behalf.
		/// </summary>
		[DispId(11)]
		[return: ComAliasName("stdole.OLE_HANDLE")]
		int ClipRegionDevicePoints([In][MarshalAs(UnmanagedType.Interface)] PixelRect rect, [In][ComAliasName("stdole.OLE_HANDLE")] int lHDC);

		/// <summary>
		/// Unlike ClipRegionDevicePoints this takes no device context, so only rect goes to the
		/// engine.
		/// </summary>
		[DispId(12)]
		[return: ComAliasName("stdole.OLE_HANDLE")]
		int ClipRegionLogicalPoints([In][MarshalAs(UnmanagedType.Interface)] PixelRect rect);

		/// <summary>
		/// Hidden and restricted in the type library, so it stays out of object browsers and
		/// macro-language clients; the ULONG_PTR alias comes back as uint.
		/// </summary>
		[DispId(14)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		/// <summary>
		/// Properties use DispIds from 100 up throughout this file, while methods use low numbers;
		/// as a dual member this getter still takes the vtable slot after the methods above.
		/// </summary>
		[DispId(100)]
		bool PointInView { get; }
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("CB25F622-7CB6-11E1-8889-0024E84637BE")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IGeoPixCollection : System.Collections.IEnumerable
	{
		/// <summary>
		/// DispId -4 marks the standard new-enumerator member. The custom marshaler turns the
		/// engine's IEnumVARIANT into an IEnumerator, and the new modifier hides the inherited
		/// IEnumerable.GetEnumerator, so foreach over this interface binds here.
		/// </summary>
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();

		[DispId(100)]
		int Count { get; }
	}

	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("CB25F615-7CB6-11E1-8889-0024E84637BE")]
	public interface IGeoPoint
	{
		/// <summary>
		/// The text crosses as a BSTR that the marshaler allocates for the call and frees
		/// afterwards; ParseUTM and ParseMGRS share this shape and differ only in which text format
		/// the engine is asked to read.
		/// </summary>
		[DispId(5)]
		void ParseLatLon([In][MarshalAs(UnmanagedType.BStr)] string newVal);

		[DispId(6)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		/// <summary>
		/// Returns an interface pointer that the runtime wraps in its own runtime callable wrapper,
		/// separate from the wrapper for the object it was called on.
		/// </summary>
		[DispId(7)]
		[return: MarshalAs(UnmanagedType.Interface)]
		GeoPoint Copy();

		[DispId(8)]
		void ParseUTM([In][MarshalAs(UnmanagedType.BStr)] string newVal);

		[DispId(9)]
		void ParseMGRS([In][MarshalAs(UnmanagedType.BStr)] string newVal);

		[DispId(100)]
		double Lat { get; set; }

		[DispId(101)]
		double Lon { get; set; }

		/// <summary>
		/// Read-only, so the position is changed through Lat, Lon or one of the Parse methods, not
		/// through this string.
		/// </summary>
		[DispId(102)]
		string FormattedPosition { get; }
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[Guid("CB25F616-7CB6-11E1-8889-0024E84637BE")]
	public interface IGeoPoints : System.Collections.IEnumerable
	{
		/// <summary>
		/// Same new-enumerator pattern as in IGeoPixCollection.
		/// </summary>
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();

		[DispId(2)]
		void Add([In][MarshalAs(UnmanagedType.Interface)] GeoPoint GeoPoint);

		[DispId(3)]
		void Remove([In] int nIndex);

		[DispId(4)]
		void Clear();

		/// <summary>
		/// Takes raw doubles, so a caller can append a position without first creating a GeoPoint.
		/// </summary>
		[DispId(5)]
		void AddLatLon([In] double Lat, [In] double Lon);

		[DispId(6)]
		[return: MarshalAs(UnmanagedType.Interface)]
		GeoPoints Copy();

		[DispId(7)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		[DispId(100)]
		int Count { get; }

		/// <summary>
		/// The indexer maps to a read-only property with DispId 101 and an int argument; what an
		/// out-of-range index does is decided by the engine.
		/// </summary>
		[DispId(101)]
		GeoPoint this[int index] { get; }
	}

	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[Guid("CB25F619-7CB6-11E1-8889-0024E84637BE")]
	[ComImport]
	public interface IGeoRect
	{
		[DispId(6)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		/// <summary>
		/// Each edge has its own setter, so a rectangle is built by four separate calls.
		/// </summary>
		[DispId(100)]
		double LatN { get; set; }

		[DispId(101)]
		double LatS { get; set; }

		[DispId(102)]
		double LonE { get; set; }

		[DispId(103)]
		double LonW { get; set; }
	}

	[ComImport]
	[Guid("CB25F686-7CB6-11E1-8889-0024E84637BE")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IGridDisplaySettings
	{
		[DispId(7)]
		[return: MarshalAs(UnmanagedType.Interface)]
		GridDisplaySettings Copy();

		[DispId(8)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		[DispId(100)]
		bool Show { get; set; }

		[DispId(101)]
		bool ShowLabels { get; set; }

		/// <summary>
		/// The three pens are get-only, so a caller changes a pen by setting Colour, Width or Style
		/// on the returned GridPen rather than by assigning a new one.
		/// </summary>
		[DispId(102)]
		GridPen GridPen1 { get; }

		[DispId(103)]
		GridPen GridPen2 { get; }

		[DispId(104)]
		GridPen GridPen3 { get; }

		/// <summary>
		/// Colours here and in IGridPen are carried as unsigned 32-bit integers.
		/// </summary>
		[DispId(105)]
		uint LabelColour { get; set; }
	}

	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	[Guid("CB25F688-7CB6-11E1-8889-0024E84637BE")]
	public interface IGridPen
	{
		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		GridPen Copy();

		[DispId(6)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		[DispId(100)]
		uint Colour { get; set; }

		[DispId(101)]
		float Width { get; set; }

		/// <summary>
		/// PenStyle is an enum, so it crosses the boundary as its underlying integer value.
		/// </summary>
		[DispId(102)]
		PenStyle Style { get; set; }
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[Guid("CB25F67F-7CB6-11E1-8889-0024E84637BE")]
	public interface IHTMLGenerator
	{
		[DispId(1)]
		void S57PropertiesAtPoint([In][MarshalAs(UnmanagedType.Interface)] S57Draw S57Draw, [In][MarshalAs(UnmanagedType.Interface)] PixelPoint pixelPt);

		/// <summary>
		/// The event string goes in as a BSTR, and the HTMLAction result comes back as an enum
		/// integer.
		/// </summary>
		[DispId(2)]
		HTMLAction ProcessEvent([In][MarshalAs(UnmanagedType.BStr)] string sEvent);

		[DispId(3)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string HTML([In][MarshalAs(UnmanagedType.BStr)] string sUrl);
	}

	[ComImport]
	[Guid("CB25F623-7CB6-11E1-8889-0024E84637BE")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IHorizontalDatum
	{
		/// <summary>
		/// Both conversions put the output pair first and the input pair last, so positional calls
		/// must follow that order; the bool comes back alongside the out values.
		/// </summary>
		[DispId(5)]
		bool LocalToWGS84(out double LatWGS84, out double LonWGS84, [In] double LatLocal, [In] double LonLocal);

		[DispId(6)]
		bool WGS84ToLocal(out double LatLocal, out double LonLocal, [In] double LatWGS84, [In] double LonWGS84);
	}

	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[Guid("CB25F613-7CB6-11E1-8889-0024E84637BE")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface ILibrary
	{
		/// <summary>
		/// Construct is an ordinary COM method, not a constructor, so the Library object already
		/// exists before it is called, and its two strings are passed as BSTRs.
		/// </summary>
		[DispId(1)]
		void Construct([In][MarshalAs(UnmanagedType.BStr)] string OEMKey, [In][MarshalAs(UnmanagedType.BStr)] string DFSFileName);

		[DispId(4)]
		bool DoIdle();

		/// <summary>
		/// The licence dongle the engine watches; its state changes are reported through
		/// OnDongleChange once EnableObserver has been called.
		/// </summary>
		[DispId(2)]
		Dongle Dongle { [return: MarshalAs(UnmanagedType.Interface)] get; }

		[DispId(3)]
		bool ValidDFSFile { get; }

		[DispId(5)]
		void EnableObserver();

		event _IDongleObserverEvents_OnDongleChangeEvtEventHandler OnDongleChange;

		[DispId(11)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[Guid("CB25F61B-7CB6-11E1-8889-0024E84637BE")]
	public interface IPixelPoint
	{
		[DispId(3)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		/// <summary>
		/// Point coordinates are floats, while IPixelRect and IPixelSize use ints, so fractional
		/// pixel positions exist only on points.
		/// </summary>
		[DispId(100)]
		float X { get; set; }

		[DispId(101)]
		float Y { get; set; }
	}

	[ComImport]
	[Guid("CB25F61E-7CB6-11E1-8889-0024E84637BE")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IPixelPoints : System.Collections.IEnumerable
	{
		/// <summary>
		/// Same new-enumerator pattern as the other collections; Count is the only other member.
		/// </summary>
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();

		[DispId(100)]
		int Count { get; }
	}

	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[ComImport]
	[Guid("CB25F61D-7CB6-11E1-8889-0024E84637BE")]
	public interface IPixelRect
	{
		[DispId(5)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		[DispId(100)]
		int Left { get; set; }

		[DispId(101)]
		int Top { get; set; }

		[DispId(102)]
		int Width { get; set; }

		[DispId(103)]
		int Height { get; set; }
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[Guid("CB25F61C-7CB6-11E1-8889-0024E84637BE")]
	public interface IPixelSize
	{
		[DispId(3)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		[DispId(100)]
		int Width { get; set; }

		[DispId(101)]
		int Height { get; set; }
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("CB25F620-7CB6-11E1-8889-0024E84637BE")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IPolyAreas : System.Collections.IEnumerable
	{
		/// <summary>
		/// Exposes only the enumerator, with no Count or indexer, so callers walk it with foreach
		/// to learn its length; IPolyLines below has the same shape.
		/// </summary>
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
	}

	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("CB25F61F-7CB6-11E1-8889-0024E84637BE")]
	public interface IPolyLines : System.Collections.IEnumerable
	{
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
	}

	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("CB25F630-7CB6-11E1-8889-0024E84637BE")]
	public interface IRasCatalogueObserver
	{
		/// <summary>
		/// Register passes the RasManager across as an interface pointer, and Unregister takes no
		/// argument, so it cannot name a manager to leave.
		/// </summary>
		[DispId(1)]
		void Register([In][MarshalAs(UnmanagedType.Interface)] RasManager RasManager);

		[DispId(2)]
		void Unregister();
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[Guid("CB25F62B-7CB6-11E1-8889-0024E84637BE")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IRasChartPanelIdentifier
	{
		/// <summary>
		/// As in ILibrary, Construct is an ordinary method called on an existing object; it takes a
		/// chart number as a BSTR and a RasPanelIdentifier as an interface pointer.
		/// </summary>
		[DispId(3)]
		void Construct([In][MarshalAs(UnmanagedType.BStr)] string chartNumber, [In][MarshalAs(UnmanagedType.Interface)] RasPanelIdentifier panelid);

		[DispId(4)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
		[return: ComAliasName("ENCX.ULONG_PTR")]
		uint Address();

		/// <summary>
		/// Read-only, so it can change only through another Construct call.
		/// </summary>
		[DispId(100)]
		string ChartIdentifier { get; }
	}
}
