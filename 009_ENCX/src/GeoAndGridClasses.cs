/*
 * Declares the .NET side of a COM type library for geographic points, lines, areas and rectangles,
 * pixel/geographic conversion, datum conversion, grid pen styling and HTML generation. Every class
 * member is extern and marked InternalCall, so the runtime forwards each call to the COM object
 * named by the class Guid and no logic runs in C#. Geometry objects are passed between the types:
 * GeoPoint objects become GeoLine endpoints, a GeoArea exposes its vertices as GeoPoints, and
 * GeoPix turns points, lines and areas into pixel points, polylines and areas. Dispatch ids, enum
 * values and interface member order must stay aligned with the type library.
 */
namespace ENCX
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security;
    
    
    /// <summary>
    /// Creatable wrapper for one latitude/longitude point; `new GeoPointClass()` asks COM for the
    /// object registered under this Guid, and FCanCreate marks it creatable in the type library.
    /// </summary>
    [GuidAttribute("CB25F5F7-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class GeoPointClass : IGeoPoint, GeoPoint, ICloneable
    {
        
        /// <summary>
        /// Sets this point from text passed as a BSTR; parsing happens in the COM server, and a
        /// failure HRESULT from it reaches .NET as an exception.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        public virtual extern void ParseLatLon([InAttribute()] [MarshalAs(UnmanagedType.BStr)] string newVal);

        /// <summary>
        /// Flagged hidden and restricted in the type library, so browsers and scripting clients do
        /// not list it; the value is aliased to ULONG_PTR and returned here as a 32-bit uint.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [DispIdAttribute(6)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        /// <summary>
        /// Returns a GeoPoint already typed as the interface, whereas Clone below returns object
        /// and needs a cast.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.GeoPoint Copy();

        /// <summary>
        /// Same shape as ParseLatLon for another text format; like it, this returns nothing, so the
        /// parsed result lands in this point's state.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(8)]
        public virtual extern void ParseUTM([InAttribute()] [MarshalAs(UnmanagedType.BStr)] string newVal);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(9)]
        public virtual extern void ParseMGRS([InAttribute()] [MarshalAs(UnmanagedType.BStr)] string newVal);

        /// <summary>
        /// Satisfies ICloneable; the result is marshaled from a VARIANT into object, so callers
        /// cast it back to GeoPoint.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Clone();

        /// <summary>
        /// Properties here use dispatch ids from 100 upward and methods use low ids; each id must
        /// match the type library for late-bound calls.
        /// </summary>
        [DispId(100)]
        public virtual extern double Lat { get; set; }

        [DispId(101)]
        public virtual extern double Lon { get; set; }

        /// <summary>
        /// Read-only, so text input goes through the Parse methods rather than through this
        /// property.
        /// </summary>
        [DispId(102)]
        public virtual extern string FormattedPosition { get; }
    }
    
    /// <summary>
    /// Creatable area with no setters of its own; its vertices are reached only through the Points
    /// property.
    /// </summary>
    [GuidAttribute("CB25F5F9-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class GeoAreaClass : IGeoArea, GeoArea
    {
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [DispIdAttribute(6)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        /// <summary>
        /// Get-only, so the collection object cannot be replaced here, only used through its own
        /// members such as Add, Remove and Clear.
        /// </summary>
        [DispId(100)]
        public virtual extern GeoPoints Points { get; }
    }
    
    /// <summary>
    /// Creatable rectangle held as four separate edges, two latitudes and two longitudes, rather
    /// than as two corner points.
    /// </summary>
    [GuidAttribute("CB25F5FA-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class GeoRectClass : IGeoRect, GeoRect
    {
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [DispIdAttribute(6)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        /// <summary>
        /// Each edge has its own setter, so nothing on the C# side keeps LatN above LatS or orders
        /// LonE against LonW.
        /// </summary>
        [DispId(100)]
        public virtual extern double LatN { get; set; }

        [DispId(101)]
        public virtual extern double LatS { get; set; }

        [DispId(102)]
        public virtual extern double LonE { get; set; }

        [DispId(103)]
        public virtual extern double LonW { get; set; }
    }
    
    /// <summary>
    /// Creatable line between two points, built either from two endpoints or from a start, bearing
    /// and length.
    /// </summary>
    [GuidAttribute("CB25F5FB-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class GeoLineClass : IGeoLine, GeoLine
    {
        
        /// <summary>
        /// Sets an endpoint straight from degrees instead of assigning a GeoPoint through Point1;
        /// SetPoint2 does the same for the other end.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(4)]
        public virtual extern void SetPoint1([InAttribute()] double LatGeodeticDegrees, [InAttribute()] double LonDegrees);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        public virtual extern void SetPoint2([InAttribute()] double LatGeodeticDegrees, [InAttribute()] double LonDegrees);

        /// <summary>
        /// Builds the line from a start GeoPoint, a bearing and a length in meters, using the given
        /// GeoLineType; the enum crosses COM as its int value.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        public virtual extern void CreateFromBearingAndLength([InAttribute()] ENCX.GeoLineType LineType, [InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.GeoPoint start, [InAttribute()] double bearing, [InAttribute()] double lengthInMeters);

        /// <summary>
        /// Dispatch id 10 here but 6 on the other classes, because ids are scoped to each
        /// interface, not to the library.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [DispIdAttribute(10)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern GeoLineType LineType { get; set; }

        /// <summary>
        /// Point1 and Point2 take and return GeoPoint interface objects, the same type SetPoint1
        /// and SetPoint2 fill from raw degrees.
        /// </summary>
        [DispId(101)]
        public virtual extern GeoPoint Point1 { get; set; }

        [DispId(102)]
        public virtual extern GeoPoint Point2 { get; set; }
    }
    
    /// <summary>
    /// Crosses COM as a 32-bit int, so these numbers must equal the type library's;
    /// CreateFromBearingAndLength and GeoLine.LineType both use it.
    /// </summary>
    public enum GeoLineType : int
    {
        GL_GreatCircle = 0,
        GL_Rhumb = 1,
        GL_Geo = 2,
    }
    
    /// <summary>
    /// Converts between geographic and pixel coordinates; unlike the geometry classes it lacks
    /// FCanCreate, so the type library does not mark it creatable.
    /// </summary>
    [GuidAttribute("CB25F65C-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComImport()]
    public class GeoPixClass : IGeoPix, GeoPix
    {
        
        /// <summary>
        /// Pixel to geographic; Point below goes the other way, geographic to pixel.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.GeoPoint GeoPointFromPixelPoint([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.PixelPoint pixelPt);

        /// <summary>
        /// Maps a pixel rectangle to a GeoRect with four geographic edges.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.GeoRect ExtentFromRect([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.PixelRect rect);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.PixelPoint Point([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.GeoPoint geoPt);

        /// <summary>
        /// Like Point but also takes a geographic bearing and hands back two extra values through
        /// out parameters, which need no value from the caller beforehand.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.PixelPoint PointEx([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.GeoPoint geoPt, [InAttribute()] double brgGeo, out double brgPixel, out double distOnePixel);

        /// <summary>
        /// Projects a GeoLine into pixel-space PolyLines; Area below does the same for a GeoArea
        /// into PolyAreas.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.PolyLines Line([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.GeoLine GeoLine);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.PolyAreas Area([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.GeoArea GeoArea);

        /// <summary>
        /// Handles cross as int through the OLE_HANDLE alias: a device-context handle goes in as
        /// lHDC and a handle comes back; ClipRegionLogicalPoints takes no device context.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(11)]
        [return: ComAliasName("stdole.OLE_HANDLE")]
        public virtual extern int ClipRegionDevicePoints([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.PixelRect rect, [InAttribute()] [ComAliasName("stdole.OLE_HANDLE")] int lHDC);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(12)]
        [return: ComAliasName("stdole.OLE_HANDLE")]
        public virtual extern int ClipRegionLogicalPoints([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.PixelRect rect);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [DispIdAttribute(14)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        /// <summary>
        /// Read-only flag held by the server; there is no setter here.
        /// </summary>
        [DispId(100)]
        public virtual extern bool PointInView { get; }
    }
    
    /// <summary>
    /// Converts positions between a local datum and WGS84 in both directions; it lacks FCanCreate
    /// in the type library.
    /// </summary>
    [GuidAttribute("CB25F65E-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComImport()]
    public class HorizontalDatumClass : IHorizontalDatum, HorizontalDatum
    {
        
        /// <summary>
        /// The out parameters come first and the inputs last, the reverse of common order, so check
        /// argument positions; the bool result is the server's report.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        public virtual extern bool LocalToWGS84(out double LatWGS84, out double LonWGS84, [InAttribute()] double LatLocal, [InAttribute()] double LonLocal);

        /// <summary>
        /// Mirror of LocalToWGS84 with the same out-first parameter layout.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        public virtual extern bool WGS84ToLocal(out double LatLocal, out double LonLocal, [InAttribute()] double LatWGS84, [InAttribute()] double LonWGS84);
    }
    
    /// <summary>
    /// Grid display options: show flags, a label colour and three GridPen objects, with Copy and
    /// Clone for duplication.
    /// </summary>
    [GuidAttribute("CB25F687-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComImport()]
    public class GridDisplaySettingsClass : IGridDisplaySettings, GridDisplaySettings, ICloneable
    {
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.GridDisplaySettings Copy();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [DispIdAttribute(8)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Clone();

        [DispId(100)]
        public virtual extern bool Show { get; set; }

        [DispId(101)]
        public virtual extern bool ShowLabels { get; set; }

        /// <summary>
        /// The three pens have no setters, so the pen objects cannot be replaced from here, only
        /// reached through this getter.
        /// </summary>
        [DispId(102)]
        public virtual extern GridPen GridPen1 { get; }

        [DispId(103)]
        public virtual extern GridPen GridPen2 { get; }

        [DispId(104)]
        public virtual extern GridPen GridPen3 { get; }

        /// <summary>
        /// Held as a uint, like GridPen.Colour.
        /// </summary>
        [DispId(105)]
        public virtual extern uint LabelColour { get; set; }
    }
    
    /// <summary>
    /// One grid line style made of colour, width and PenStyle, with Copy and Clone like the other
    /// cloneable classes.
    /// </summary>
    [GuidAttribute("CB25F689-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComImport()]
    public class GridPenClass : IGridPen, GridPen, ICloneable
    {
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.GridPen Copy();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [DispIdAttribute(6)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Clone();

        [DispId(100)]
        public virtual extern uint Colour { get; set; }

        [DispId(101)]
        public virtual extern float Width { get; set; }

        [DispId(102)]
        public virtual extern PenStyle Style { get; set; }
    }
    
    /// <summary>
    /// Dual, hidden, nonextensible interface; as a ComImport interface its vtable slots follow
    /// declaration order, so members must not be reordered or inserted.
    /// </summary>
    [GuidAttribute("CB25F612-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IDongleObserver
    {
        /// <summary>
        /// Receives a Dongle interface object; Unregister takes no argument.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(1)]
        void Register([MarshalAs(UnmanagedType.Interface)] ENCX.Dongle Dongle);
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(2)]
        void Unregister();
    }
    
    /// <summary>
    /// Dual interface with the same declaration-order rule; it carries the hidden Address member
    /// and a palette type property.
    /// </summary>
    [GuidAttribute("CB25F614-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IDisplayPalette
    {
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(4)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();

        [DispId(100)]
        PaletteType PalType { get; set; }
    }
    
    /// <summary>
    /// Enumerable collection exposing only Count and an enumerator, with no indexer and no add or
    /// remove members.
    /// </summary>
    [GuidAttribute("CB25F65D-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComImport()]
    public class GeoPixCollectionClass : IGeoPixCollection, GeoPixCollection, System.Collections.IEnumerable
    {
        /// <summary>
        /// Dispatch id -4 is the standard COM new-enum id; the custom marshaler wraps the server's
        /// IEnumVARIANT as an IEnumerator, which is what lets foreach walk it.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute(TypeLibFuncFlags.FRestricted)]
        [DispIdAttribute(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))]
        public virtual extern System.Collections.IEnumerator GetEnumerator();

        [DispId(100)]
        public virtual extern int Count { get; }
    }
    
    /// <summary>
    /// Its ids, Address at 6 and Points at 100, match those on GeoAreaClass, and its member order
    /// fixes the vtable layout.
    /// </summary>
    [GuidAttribute("CB25F617-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IGeoArea
    {
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();

        [DispId(100)]
        GeoPoints Points { get; }
    }
    
    /// <summary>
    /// Ids here (4, 5, 7, 10, 100 to 102) match GeoLineClass; id 6 is unused in both, and
    /// declaration order fixes the vtable layout.
    /// </summary>
    [GuidAttribute("CB25F61A-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IGeoLine
    {
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(4)]
        void SetPoint1([InAttribute()] double LatGeodeticDegrees, [InAttribute()] double LonDegrees);
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        void SetPoint2([InAttribute()] double LatGeodeticDegrees, [InAttribute()] double LonDegrees);
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        void CreateFromBearingAndLength([InAttribute()] ENCX.GeoLineType LineType, [InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.GeoPoint start, [InAttribute()] double bearing, [InAttribute()] double lengthInMeters);
        
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(10)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();

        [DispId(100)]
        GeoLineType LineType { get; set; }

        [DispId(101)]
        GeoPoint Point1 { get; set; }

        [DispId(102)]
        GeoPoint Point2 { get; set; }
    }
    
    /// <summary>
    /// Returned by HTMLGenerator.ProcessEvent as a 32-bit int, so these numbers must equal the type
    /// library's.
    /// </summary>
    public enum HTMLAction : int
    {
        SHA_DoNothing = 0,
        SHA_MightBeUrl = 1,
        SHA_GoHome = 2,
        SHA_GoBack = 3,
        SHA_GoForward = 4,
        SHA_UpdatePages = 5,
        SHA_UpdatePagesAndReloadCurrentPage = 6,
        SHA_UpdatePagesAndGoHome = 7,
    }
    
    /// <summary>
    /// Creatable generator with three calls: S57PropertiesAtPoint takes an S57Draw and a pixel
    /// point, HTML returns text for a URL, and ProcessEvent turns event text into an HTMLAction.
    /// </summary>
    [GuidAttribute("CB25F680-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class HTMLGeneratorClass : IHTMLGenerator, HTMLGenerator
    {
        
        /// <summary>
        /// Returns nothing, so anything it produces stays in the generator object.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(1)]
        public virtual extern void S57PropertiesAtPoint([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.S57Draw S57Draw, [InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.PixelPoint pixelPt);

        /// <summary>
        /// Strings cross as BSTRs in both directions; the server builds the returned text.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(3)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string HTML([InAttribute()] [MarshalAs(UnmanagedType.BStr)] string sUrl);

        /// <summary>
        /// Takes the event text as a BSTR and returns the server's choice as an HTMLAction, carried
        /// as its int value.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(2)]
        public virtual extern ENCX.HTMLAction ProcessEvent([InAttribute()] [MarshalAs(UnmanagedType.BStr)] string sEvent);
    }
    
    /// <summary>
    /// Creatable, enumerable and indexable list of GeoPoint objects, also used as an area's vertex
    /// list.
    /// </summary>
    [GuidAttribute("CB25F5F8-7CB6-11E1-8889-0024E84637BE")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class GeoPointsClass : IGeoPoints, GeoPoints, ICloneable, System.Collections.IEnumerable
    {
        /// <summary>
        /// Same new-enum id and marshaler as GeoPixCollectionClass, so foreach works over the
        /// points.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute(TypeLibFuncFlags.FRestricted)]
        [DispIdAttribute(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))]
        public virtual extern System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// Adds an existing GeoPoint; AddLatLon below adds from raw degrees without building one
        /// first.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(2)]
        public virtual extern void Add([InAttribute()] [MarshalAs(UnmanagedType.Interface)] ENCX.GeoPoint GeoPoint);

        /// <summary>
        /// Removes by integer index; the index base is set by the server.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(3)]
        public virtual extern void Remove([InAttribute()] int nIndex);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(4)]
        public virtual extern void Clear();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        public virtual extern void AddLatLon([InAttribute()] double Lat, [InAttribute()] double Lon);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ENCX.GeoPoints Copy();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [TypeLibFuncAttribute((TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FRestricted))]
        [DispIdAttribute(7)]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Clone();

        /// <summary>
        /// Count sits at id 100 and the indexer at 101, following the properties-from-100 layout of
        /// this library.
        /// </summary>
        [DispId(100)]
        public virtual extern int Count { get; }

        /// <summary>
        /// Get-only, so a point is replaced through Remove and Add rather than by assignment.
        /// </summary>
        [DispId(101)]
        public virtual extern GeoPoint this[int index] { get; }
    }
}
