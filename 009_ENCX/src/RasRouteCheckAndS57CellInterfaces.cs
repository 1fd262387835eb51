/*
 * Declares the COM interfaces through which .NET code calls a native component for the Ras chart
 * and panel interfaces, route checking, and S57 cells and attributes. Each interface is imported
 * with a fixed Guid and dual dispatch, so calls go through the native vtable in declaration order
 * and also carry DispIds for late binding. Objects returned by one interface feed others. Manager
 * queries yield chart-panel identifiers that the manager and the draw interface accept. The draw
 * interface's panel lookup yields panel identifiers for its notes and geo lookups.
 */
namespace ENCX
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid must equal the native interface's IID, because the runtime uses it in
    /// QueryInterface and a mismatch makes every cast to this interface fail. FHidden hides the
    /// interface from type-library browsers, and FNonExtensible means no members are added at run
    /// time beyond those declared.
    /// </summary>
    [ComImport, Guid("CB25F62C-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasChartPanelIdentifiers : System.Collections.IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard new-enum slot. The custom marshaler wraps the native
        /// IEnumVARIANT in an IEnumerator, so foreach over the collection works. The method is
        /// declared again here rather than relying on the inherited IEnumerable member, so that it
        /// takes its own slot in this interface's vtable.
        /// </summary>
        [DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        IEnumerator GetEnumerator();
    }

    [ComImport, Guid("CB25F624-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasCharts : System.Collections.IEnumerable
    {
        [DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        IEnumerator GetEnumerator();
    }

    /// <summary>
    /// Members of a dual ComImport interface map to vtable slots in declaration order, not by
    /// DispId. Reordering, inserting or removing members therefore shifts later calls onto the
    /// wrong native functions.
    /// </summary>
    [ComImport, Guid("CB25F633-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasDraw
    {
        /// <summary>
        /// The chart is named by the same identifier string that RasManager.ChartInfo takes, and
        /// the manager passed in is the one the chart is resolved against.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void OpenChart([In, MarshalAs(UnmanagedType.Interface)] RasManager RasManager, [In, MarshalAs(UnmanagedType.BStr)] string ChartIdentifier);
        /// <summary>
        /// The returned panel identifier is the input type of PanelNotes and PanelGeoPix, so a
        /// pixel point can be turned into notes or geo data in two calls.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        RasPanelIdentifier PanelAtPoint([In, MarshalAs(UnmanagedType.Interface)] PixelPoint ipPixelPt);
        /// <summary>
        /// The method shares its name with its return type. Inside this interface, GeoPix as a type
        /// name resolves to the type, not the method.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        GeoPix GeoPix([In, MarshalAs(UnmanagedType.Interface)] PixelPoint ipPixelPt);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        HorizontalDatum HorizontalDatum([In, MarshalAs(UnmanagedType.Interface)] PixelPoint ipPixelPt);
        /// <summary>
        /// The handle crosses as a 32-bit int through the stdole OLE_HANDLE alias, not as an
        /// IntPtr.
        /// </summary>
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
        void Draw([In, ComAliasName("stdole.OLE_HANDLE")] int hDC);
        /// <summary>
        /// Takes the panel-only identifier from PanelAtPoint, not the combined chart-panel
        /// identifier used by the manager.
        /// </summary>
        [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        RasPanelNotes PanelNotes([In, MarshalAs(UnmanagedType.Interface)] RasPanelIdentifier panelid);
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        PixelRect GetRect();
        /// <summary>
        /// SetRect and GetRect exchange the same PixelRect type, so a rectangle read from GetRect
        /// can be adjusted and passed back.
        /// </summary>
        [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
        void SetRect([In, MarshalAs(UnmanagedType.Interface)] PixelRect rect);
        /// <summary>
        /// Unlike OpenChart, this method takes a combined chart-panel identifier, such as one
        /// returned by RasManager.PanelsAtPoint or PanelsInGeoRect, plus a geographic point.
        /// </summary>
        [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall)]
        void OpenAtPositionOnPanel([In, MarshalAs(UnmanagedType.Interface)] RasManager RasManager, [In, MarshalAs(UnmanagedType.Interface)] RasChartPanelIdentifier chartAndPanel, [In, MarshalAs(UnmanagedType.Interface)] GeoPoint geoPt);
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        GeoPix PanelGeoPix([In, MarshalAs(UnmanagedType.Interface)] RasPanelIdentifier panelid);

        /// <summary>
        /// DispIds 100 and up are used for properties here, keeping them apart from the lower
        /// method DispIds.
        /// </summary>
        [DispId(100)]
        PixelSize ChartSize { get; }

        /// <summary>
        /// The only read-write property on this interface, and it is unsigned, so negative values
        /// cannot be passed.
        /// </summary>
        [DispId(101)]
        uint Magnify { get; set; }

        [DispId(102)]
        GeoPixCollection VisibleGeoPix { get; }
    }

    /// <summary>
    /// The manager is passed into IRasDraw when a chart is opened, and its query results are the
    /// identifiers the draw interface consumes.
    /// </summary>
    [ComImport, Guid("CB25F62F-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasManager
    {
        /// <summary>
        /// The folder is opened against a Library object. IsValidRasFolder and CreateRasFolder take
        /// the same kind of path string.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void OpenRasFolder([In, MarshalAs(UnmanagedType.Interface)] Library piLibrary, [In, MarshalAs(UnmanagedType.BStr)] string sPath);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        RasChartInfo ChartInfo([In, MarshalAs(UnmanagedType.BStr)] string ChartIdentifier);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        RasPanelInfo PanelInfo([In, MarshalAs(UnmanagedType.Interface)] RasChartPanelIdentifier panelid);
        /// <summary>
        /// The two int bounds go through unchanged. The result collection enumerates combined
        /// chart-panel identifiers.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        RasChartPanelIdentifiers PanelsInGeoRect([In, MarshalAs(UnmanagedType.Interface)] GeoRect GeoRect, [In] int ScaleMin, [In] int ScaleMax);
        /// <summary>
        /// Latitude and longitude are passed as separate doubles in degrees, latitude first, rather
        /// than as a GeoPoint.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        RasChartPanelIdentifiers PanelsAtPoint([In] double dLatGeodeticDegrees, [In] double dLonDegrees, [In] int ScaleMin, [In] int ScaleMax);
        /// <summary>
        /// The isSet flag is passed by value without an In attribute and with default bool
        /// marshaling.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        void SetManualWGS84Shift([In, MarshalAs(UnmanagedType.Interface)] RasChartPanelIdentifier panelid, [In, MarshalAs(UnmanagedType.Interface)] GeoPoint GeoPoint, bool isSet);
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        bool DisplayPinDialog([In, MarshalAs(UnmanagedType.BStr)] string chartNumber);
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        void RunInstallApplicationARCS([In, MarshalAs(UnmanagedType.BStr)] string pathToInstallationApp);
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        bool IsValidRasFolder([In, MarshalAs(UnmanagedType.BStr)] string sPath);
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        void CreateRasFolder([In, MarshalAs(UnmanagedType.BStr)] string sPath);
        /// <summary>
        /// Restricted and hidden, so scripting clients cannot see it. The ULONG_PTR alias is
        /// received here as a 32-bit uint. The same pattern recurs on other interfaces below.
        /// </summary>
        [DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();

        /// <summary>
        /// A read-only chart collection whose type implements the enumerable IRasCharts pattern.
        /// </summary>
        [DispId(100)]
        RasCharts Charts { get; }
    }

    [ComImport, Guid("CB25F626-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasNoticeToMarinersNumber
    {
        /// <summary>
        /// Redeclares ToString as a COM method at DispId 3 that returns a BSTR produced on the
        /// native side.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ToString();

        [DispId(100)]
        int Year { get; }

        [DispId(101)]
        int Number { get; }
    }

    /// <summary>
    /// Unlike the chart collections, this collection also exposes Count at DispId 100.
    /// </summary>
    [ComImport, Guid("CB25F628-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasNoticesToMariners : System.Collections.IEnumerable
    {
        [DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        IEnumerator GetEnumerator();

        [DispId(100)]
        int Count { get; }
    }

    [ComImport, Guid("CB25F629-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasPanelIdentifier
    {
        [DispId(3), TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();
    }

    [ComImport, Guid("CB25F62A-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasPanelIdentifiers : System.Collections.IEnumerable
    {
        [DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        IEnumerator GetEnumerator();

        [DispId(100)]
        int Count { get; }
    }

    /// <summary>
    /// PointInPanel takes the same latitude-then-longitude degree pair as RasManager.PanelsAtPoint.
    /// </summary>
    [ComImport, Guid("CB25F62D-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasPanelInfo
    {
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        bool PointInPanel([In] double dLatGeodeticDegrees, [In] double dLonDegrees);
    }

    [ComImport, Guid("CB25F632-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRasPanelNotes : System.Collections.IEnumerable
    {
        [DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        IEnumerator GetEnumerator();
    }

    /// <summary>
    /// Check and BeginCheck take identical parameter lists, with depths and distances in metres as
    /// doubles and the S57Manager that provides the chart data. Only Check returns a result string.
    /// BeginCheck returns nothing, and CancelCheck takes no arguments.
    /// </summary>
    [ComImport, Guid("CB25F690-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IRouteCheck
    {
        /// <summary>
        /// The BSTR result is marshaled into a managed string. Its format is produced by the native
        /// side.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Check([In, MarshalAs(UnmanagedType.Interface)] GeoPoints GeoPoints, [In] GeoLineType LineType, [In] double SafetyContourMetres, [In] double safetyDistanceMetres, [In, MarshalAs(UnmanagedType.Interface)] S57Manager manager);
        [DispId(2), TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();
        /// <summary>
        /// Because this returns void, any outcome must be obtained through other means than the
        /// return value.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        void BeginCheck([In, MarshalAs(UnmanagedType.Interface)] GeoPoints GeoPoints, [In] GeoLineType LineType, [In] double SafetyContourMetres, [In] double safetyDistanceMetres, [In, MarshalAs(UnmanagedType.Interface)] S57Manager manager);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        void CancelCheck();
    }

    /// <summary>
    /// Acronym and Name are string properties without MarshalAs, so they use the default COM string
    /// marshaling, which is BSTR.
    /// </summary>
    [ComImport, Guid("CB25F634-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IS57Attribute
    {
        /// <summary>
        /// Membership is tested per S57Product value, so the same attribute can answer differently
        /// for different products.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        bool IsInProduct([In] S57Product Product);

        [DispId(100)]
        string Acronym { get; }

        [DispId(101)]
        string Name { get; }
    }

    [ComImport, Guid("CB25F636-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IS57AttributeValues : System.Collections.IEnumerable
    {
        [DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        IEnumerator GetEnumerator();
    }

    /// <summary>
    /// Register and Unregister form a pair. Unregister takes no manager, so it acts on whatever was
    /// registered last through this observer.
    /// </summary>
    [ComImport, Guid("CB25F652-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IS57CatalogueObserver
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Register([In, MarshalAs(UnmanagedType.Interface)] S57Manager s57Mgr);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void Unregister();
    }

    /// <summary>
    /// CellName and Product are read-only, so Construct is the only member of this interface that
    /// sets the values they return.
    /// </summary>
    [ComImport, Guid("CB25F637-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IS57CellIdentifier
    {
        /// <summary>
        /// Construct takes the product before the cell name, the reverse of the property order
        /// below.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Construct([In] S57Product Product, [In, MarshalAs(UnmanagedType.BStr)] string CellName);
        [DispId(4), TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();

        [DispId(100)]
        string CellName { get; }

        [DispId(101)]
        S57Product Product { get; }
    }

    /// <summary>
    /// Besides enumeration, this collection can be changed in place through Add, Remove and Clear.
    /// </summary>
    [ComImport, Guid("CB25F638-7CB6-11E1-8889-0024E84637BE"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IS57CellIdentifiers : System.Collections.IEnumerable
    {
        [DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        IEnumerator GetEnumerator();
        /// <summary>
        /// The added identifier is passed as an interface pointer, so the collection receives a COM
        /// reference to the object rather than a managed copy.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] S57CellIdentifier cellId);
        /// <summary>
        /// Removal is by integer position, not by identifier. Its index base is set by the native
        /// side.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int nIndex);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(5), TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();
    }
}
