/*
 * Declares wrapper classes for COM objects of the ENCX library: a library object, pixel geometry
 * values, and raster chart objects that open chart folders, draw charts, identify panels and watch
 * a catalogue. Each class is marked ComImport with a GUID, which is the CLSID the runtime uses
 * when the class is instantiated with new. Every member is extern, and the runtime forwards each
 * call through the matching COM interface. Objects move between the classes as interface
 * references: a Library goes to RasManagerClass.OpenRasFolder, and a RasManager goes to
 * RasDrawClass.OpenChart and RasCatalogueObserverClass.Register. Two plain enums close the file.
 */
namespace ENCX
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None means no class interface is exposed, so COM clients reach these
    /// members only through the ILibrary and Library interfaces it implements.
    /// </summary>
    [ComImport]
    [Guid("CB25F5F5-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class LibraryClass : ILibrary, Library
    {
        /// <summary>
        /// COM activation takes no arguments, so the OEM key and DFS file name are supplied here
        /// after the object is created with new. Both strings are marshaled as BSTRs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1)]
        public virtual extern void Construct([In, MarshalAs(UnmanagedType.BStr)] string OEMKey, [In, MarshalAs(UnmanagedType.BStr)] string DFSFileName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(4)]
        public virtual extern bool DoIdle();
        /// <summary>
        /// The getter's return is marshaled as an interface pointer, so the caller receives a
        /// wrapper typed as Dongle rather than a copied value.
        /// </summary>
        [DispId(2)]
        public virtual extern Dongle Dongle { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(3)]
        public virtual extern bool ValidDFSFile { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(5)]
        public virtual extern void EnableObserver();
        public virtual extern event _IDongleObserverEvents_OnDongleChangeEvtEventHandler OnDongleChange;
        /// <summary>
        /// Hidden and restricted in the type library, so object browsers and scripting clients do
        /// not list it. The ULONG_PTR alias is carried here as a uint.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(11)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
    }

    /// <summary>
    /// Creatable float point passed to the RasDrawClass queries PanelAtPoint, GeoPix and
    /// HorizontalDatum.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("CB25F60A-7CB6-11E1-8889-0024E84637BE")]
    public class PixelPointClass : IPixelPoint, PixelPoint
    {
        [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        /// <summary>
        /// Properties use DispIds from 100 while methods use small numbers. Late-bound clients call
        /// by these numbers, so they must match the type library.
        /// </summary>
        [DispId(100)]
        public virtual extern float X { get; set; }

        [DispId(101)]
        public virtual extern float Y { get; set; }
    }

    /// <summary>
    /// Unlike PixelPointClass it carries no FCanCreate flag, so the type library does not present
    /// it as creatable. Implementing IEnumerable lets foreach walk its items.
    /// </summary>
    [ComImport]
    [Guid("CB25F65A-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterface(ClassInterfaceType.None)]
    public class PixelPointsClass : IPixelPoints, PixelPoints, IEnumerable
    {
        /// <summary>
        /// DispId -4 is DISPID_NEWENUM. The custom marshaler wraps the IEnumVARIANT the COM object
        /// returns in a .NET IEnumerator, which is what makes foreach work. Items arrive typed as
        /// object and need a cast.
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();

        /// <summary>
        /// No indexer is exposed, so items are reached only through GetEnumerator.
        /// </summary>
        [DispId(100)]
        public virtual extern int Count { get; }
    }

    /// <summary>
    /// Integer rectangle given as origin plus extent rather than two corners. With Left 10 and
    /// Width 100, Left + Width gives 110 for the right edge. RasDrawClass exchanges it through
    /// GetRect and SetRect.
    /// </summary>
    [ComImport]
    [Guid("CB25F60C-7CB6-11E1-8889-0024E84637BE"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class PixelRectClass : IPixelRect, PixelRect
    {
        [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern int Left { get; set; }

        [DispId(101)]
        public virtual extern int Top { get; set; }

        [DispId(102)]
        public virtual extern int Width { get; set; }

        [DispId(103)]
        public virtual extern int Height { get; set; }
    }

    /// <summary>
    /// Integer extent without a position; RasDrawClass.ChartSize returns one.
    /// </summary>
    [ComImport]
    [Guid("CB25F60B-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class PixelSizeClass : IPixelSize, PixelSize
    {
        [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern int Width { get; set; }

        [DispId(101)]
        public virtual extern int Height { get; set; }
    }

    /// <summary>
    /// ComSourceInterfaces names _IRasCatalogueObserverEvents as the outgoing interface, in the
    /// null-separated list format that attribute expects. This lets the runtime tie the OnChanged
    /// event to the COM object's connection point.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F659-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("ENCX._IRasCatalogueObserverEvents\0\0")]
    public class RasCatalogueObserverClass : IRasCatalogueObserver, RasCatalogueObserver, _IRasCatalogueObserverEvents_Event
    {
        /// <summary>
        /// Adding a handler makes the runtime advise the COM connection point, and removing it
        /// unadvises, so handlers should be removed when no longer wanted.
        /// </summary>
        public virtual extern event _IRasCatalogueObserverEvents_OnChangedEventHandler OnChanged;

        /// <summary>
        /// Pairs with Unregister, which takes no argument and so acts on whatever this object
        /// registered.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Register([In, MarshalAs(UnmanagedType.Interface)] RasManager RasManager);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Unregister();
    }

    /// <summary>
    /// Pairs a chart number with a panel identifier. It is created with new and then filled by
    /// Construct, because COM activation takes no arguments. RasManagerClass.PanelInfo,
    /// SetManualWGS84Shift and RasDrawClass.OpenAtPositionOnPanel take it.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("CB25F67A-7CB6-11E1-8889-0024E84637BE")]
    public class RasChartPanelIdentifierClass : IRasChartPanelIdentifier, RasChartPanelIdentifier
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(3)]
        public virtual extern void Construct([In, MarshalAs(UnmanagedType.BStr)] string chartNumber, [In, MarshalAs(UnmanagedType.Interface)] RasPanelIdentifier panelid);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
        [DispId(4)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        /// <summary>
        /// Read-only here; this wrapper offers no setter.
        /// </summary>
        [DispId(100)]
        public virtual extern string ChartIdentifier { get; }
    }

    /// <summary>
    /// OpenChart and OpenAtPositionOnPanel take a RasManager plus a chart or chart-and-panel
    /// identifier. The query methods take a PixelPoint or RasPanelIdentifier and return COM objects
    /// as interface references.
    /// </summary>
    [ComImport]
    [Guid("CB25F67B-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class RasDrawClass : IRasDraw, RasDraw
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1)]
        public virtual extern void OpenChart([In, MarshalAs(UnmanagedType.Interface)] RasManager RasManager, [In, MarshalAs(UnmanagedType.BStr)] string ChartIdentifier);
        [DispId(15)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern RasPanelIdentifier PanelAtPoint([In, MarshalAs(UnmanagedType.Interface)] PixelPoint ipPixelPt);
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern GeoPix GeoPix([In, MarshalAs(UnmanagedType.Interface)] PixelPoint ipPixelPt);
        [DispId(17)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern HorizontalDatum HorizontalDatum([In, MarshalAs(UnmanagedType.Interface)] PixelPoint ipPixelPt);
        /// <summary>
        /// The device context handle travels as a 32-bit OLE_HANDLE in an int, so a handle must be
        /// converted to int before the call.
        /// </summary>
        [DispId(18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Draw([In, ComAliasName("stdole.OLE_HANDLE")] int hDC);
        [DispId(19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern RasPanelNotes PanelNotes([In, MarshalAs(UnmanagedType.Interface)] RasPanelIdentifier panelid);
        /// <summary>
        /// The drawing area is exchanged as a PixelRect object in both directions, through this
        /// method and SetRect.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern PixelRect GetRect();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(21)]
        public virtual extern void SetRect([In, MarshalAs(UnmanagedType.Interface)] PixelRect rect);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(22)]
        public virtual extern void OpenAtPositionOnPanel([In, MarshalAs(UnmanagedType.Interface)] RasManager RasManager, [In, MarshalAs(UnmanagedType.Interface)] RasChartPanelIdentifier chartAndPanel, [In, MarshalAs(UnmanagedType.Interface)] GeoPoint geoPt);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(24)]
        public virtual extern GeoPix PanelGeoPix([In, MarshalAs(UnmanagedType.Interface)] RasPanelIdentifier panelid);

        [DispId(100)]
        public virtual extern PixelSize ChartSize { get; }

        /// <summary>
        /// Unsigned, so no negative magnification can be expressed.
        /// </summary>
        [DispId(101)]
        public virtual extern uint Magnify { get; set; }

        [DispId(102)]
        public virtual extern GeoPixCollection VisibleGeoPix { get; }
    }

    /// <summary>
    /// Other classes receive this object as a parameter. OpenRasFolder binds it to a Library and a
    /// folder path, while IsValidRasFolder and CreateRasFolder take only a path string.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F657-7CB6-11E1-8889-0024E84637BE")]
    public class RasManagerClass : IRasManager, RasManager
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OpenRasFolder([In, MarshalAs(UnmanagedType.Interface)] Library piLibrary, [In, MarshalAs(UnmanagedType.BStr)] string sPath);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern RasChartInfo ChartInfo([In, MarshalAs(UnmanagedType.BStr)] string ChartIdentifier);
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern RasPanelInfo PanelInfo([In, MarshalAs(UnmanagedType.Interface)] RasChartPanelIdentifier panelid);
        /// <summary>
        /// Both lookups return RasChartPanelIdentifiers limited by the integer ScaleMin and
        /// ScaleMax. PanelsAtPoint takes latitude first, then longitude, both in degrees.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern RasChartPanelIdentifiers PanelsInGeoRect([In, MarshalAs(UnmanagedType.Interface)] GeoRect GeoRect, [In] int ScaleMin, [In] int ScaleMax);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(10)]
        public virtual extern RasChartPanelIdentifiers PanelsAtPoint([In] double dLatGeodeticDegrees, [In] double dLonDegrees, [In] int ScaleMin, [In] int ScaleMax);
        /// <summary>
        /// isSet has no [In] attribute, but a bool passed by value is input only anyway.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(11)]
        public virtual extern void SetManualWGS84Shift([In, MarshalAs(UnmanagedType.Interface)] RasChartPanelIdentifier panelid, [In, MarshalAs(UnmanagedType.Interface)] GeoPoint GeoPoint, bool isSet);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(12)]
        public virtual extern bool DisplayPinDialog([In, MarshalAs(UnmanagedType.BStr)] string chartNumber);
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RunInstallApplicationARCS([In, MarshalAs(UnmanagedType.BStr)] string pathToInstallationApp);
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool IsValidRasFolder([In, MarshalAs(UnmanagedType.BStr)] string sPath);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(16)]
        public virtual extern void CreateRasFolder([In, MarshalAs(UnmanagedType.BStr)] string sPath);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        [DispId(17)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern RasCharts Charts { get; }
    }

    /// <summary>
    /// Not marked FCanCreate, and both properties are read-only, so clients only read objects of
    /// this class.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("CB25F661-7CB6-11E1-8889-0024E84637BE")]
    public class RasNoticeToMarinersNumberClass : IRasNoticeToMarinersNumber, RasNoticeToMarinersNumber
    {
        /// <summary>
        /// Declared without override, so it hides Object.ToString. The COM call runs when invoked
        /// through this class or its interface; a reference typed as object reaches Object.ToString
        /// instead.
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string ToString();

        [DispId(100)]
        public virtual extern int Year { get; }

        [DispId(101)]
        public virtual extern int Number { get; }
    }

    /// <summary>
    /// Apart from Address it exposes no members to .NET. It is handled as an opaque value from
    /// RasDrawClass.PanelAtPoint and is passed to PanelNotes, PanelGeoPix and
    /// RasChartPanelIdentifierClass.Construct.
    /// </summary>
    [ComImport]
    [Guid("CB25F664-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterface(ClassInterfaceType.None)]
    public class RasPanelIdentifierClass : IRasPanelIdentifier, RasPanelIdentifier
    {
        [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted)]
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
    }

    /// <summary>
    /// Same enumeration pattern as PixelPointsClass: foreach through the NEWENUM marshaler, with
    /// Count read-only.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("CB25F665-7CB6-11E1-8889-0024E84637BE")]
    public class RasPanelIdentifiersClass : IRasPanelIdentifiers, RasPanelIdentifiers, IEnumerable
    {
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();

        [DispId(100)]
        public virtual extern int Count { get; }
    }

    /// <summary>
    /// Returned by RasManagerClass.PanelInfo. PointInPanel takes latitude then longitude in
    /// degrees, the same order as PanelsAtPoint.
    /// </summary>
    [ComImport]
    [Guid("CB25F667-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterface(ClassInterfaceType.None)]
    public class RasPanelInfoClass : IRasPanelInfo, RasPanelInfo
    {
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PointInPanel([In] double dLatGeodeticDegrees, [In] double dLonDegrees);
    }

    /// <summary>
    /// Plain .NET enum, not a COM import. The explicit values fix each member's integer, so
    /// reordering members does not change what they mean as numbers.
    /// </summary>
    public enum PaletteType
    {
        PalDayBright = 0,
        PalDay = 1,
        PalDayBlack = 2,
        PalDusk = 3,
        PalNight = 4,
        PalNightUnfiltered = 5,
        /// <summary>
        /// Equals 6, the number of palettes listed above it, so values 0 through PalCount - 1 are
        /// the named palettes. PalUnknown lies past the count.
        /// </summary>
        PalCount = 6,
        PalUnknown = 7
    }

    /// <summary>
    /// Two pen styles with fixed integer values, 0 for solid and 1 for dashed.
    /// </summary>
    public enum PenStyle
    {
        PS_Solid = 0,
        PS_Dashed = 1
    }
}
