/*
 * Declares the managed views of the ENCX type library's COM objects. Each CoClass-tagged interface
 * names the class that `new` creates and returns that object through its default I-interface. The
 * ones that also inherit an `_I..._Event` interface expose the native object's outgoing calls as
 * .NET events, connected through the provider class named on that event interface. Interfaces
 * without CoClass cannot be created with `new`; they only appear as values returned by members
 * such as `IRasChartInfo.InstallationCD`, or by casting. The dual interfaces are bound both by
 * vtable order and by DispId, so both must stay in step with the type library.
 */
namespace ENCX
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interfaces: each names its default interface and, for classes that raise
    /// events, the event interface. CoClass lets callers write new Library() for new LibraryClass().
    /// </summary>
    [ComImport]
    [Guid("CB25F614-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(DisplayPaletteClass))]
    public interface DisplayPalette : IDisplayPalette
    {
    }

    /// <summary>
    /// Because it also inherits `_IDongleObserverEvents_Event`, a `DongleObserver` made with `new`
    /// exposes `OnDongleChangeEvt` directly. Nothing reaches managed code until a handler is
    /// attached, since attaching is what connects to the native event source.
    /// </summary>
    [ComImport]
    [Guid("CB25F612-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(DongleObserverClass))]
    public interface DongleObserver : IDongleObserver, _IDongleObserverEvents_Event
    {
    }

    /// <summary>
    /// `new Library()` creates `LibraryClass` and returns its `ILibrary` view. This is also the
    /// type that `VPFManagerClass.OpenVenc` takes as its library argument.
    /// </summary>
    [ComImport]
    [Guid("CB25F613-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(LibraryClass))]
    public interface Library : ILibrary
    {
    }

    /// <summary>
    /// `PixelPoint`, `PixelPoints`, `PixelRect` and `PixelSize` add no members of their own.
    /// Everything they expose comes from their I-interfaces, so a member change there shows up here
    /// unchanged.
    /// </summary>
    [ComImport]
    [Guid("CB25F61B-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(PixelPointClass))]
    public interface PixelPoint : IPixelPoint
    {
    }

    [ComImport]
    [Guid("CB25F61E-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(PixelPointsClass))]
    public interface PixelPoints : IPixelPoints
    {
    }

    [ComImport]
    [Guid("CB25F61D-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(PixelRectClass))]
    public interface PixelRect : IPixelRect
    {
    }

    [ComImport]
    [Guid("CB25F61C-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(PixelSizeClass))]
    public interface PixelSize : IPixelSize
    {
    }

    /// <summary>
    /// The raster, S57 and VPF observers each declare their own `OnChanged` with a separate
    /// delegate type. A delegate instance built for one cannot be assigned to another, although any
    /// parameterless method fits all three.
    /// </summary>
    [ComImport]
    [Guid("CB25F630-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RasCatalogueObserverClass))]
    public interface RasCatalogueObserver : IRasCatalogueObserver, _IRasCatalogueObserverEvents_Event
    {
    }

    [ComImport]
    [Guid("CB25F62B-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RasChartPanelIdentifierClass))]
    public interface RasChartPanelIdentifier : IRasChartPanelIdentifier
    {
    }

    [ComImport]
    [Guid("CB25F633-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RasDrawClass))]
    public interface RasDraw : IRasDraw
    {
    }

    [ComImport]
    [Guid("CB25F62F-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RasManagerClass))]
    public interface RasManager : IRasManager
    {
    }

    [ComImport]
    [Guid("CB25F626-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RasNoticeToMarinersNumberClass))]
    public interface RasNoticeToMarinersNumber : IRasNoticeToMarinersNumber
    {
    }

    [ComImport]
    [Guid("CB25F629-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RasPanelIdentifierClass))]
    public interface RasPanelIdentifier : IRasPanelIdentifier
    {
    }

    [ComImport]
    [Guid("CB25F62A-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RasPanelIdentifiersClass))]
    public interface RasPanelIdentifiers : IRasPanelIdentifiers
    {
    }

    [ComImport]
    [Guid("CB25F62D-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RasPanelInfoClass))]
    public interface RasPanelInfo : IRasPanelInfo
    {
    }

    /// <summary>
    /// `RouteCheck` carries two events. A caller that wants to know how a check ends needs handlers
    /// on both `OnCheckComplete` and `OnCheckFailed`.
    /// </summary>
    [ComImport]
    [Guid("CB25F690-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(RouteCheckClass))]
    public interface RouteCheck : IRouteCheck, _IRouteCheckEvents_Event
    {
    }

    [ComImport]
    [Guid("CB25F634-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57AttributeClass))]
    public interface S57Attribute : IS57Attribute
    {
    }

    [ComImport]
    [Guid("CB25F636-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57AttributeValuesClass))]
    public interface S57AttributeValues : IS57AttributeValues
    {
    }

    [ComImport]
    [Guid("CB25F652-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57CatalogueObserverClass))]
    public interface S57CatalogueObserver : IS57CatalogueObserver, _IS57CatalogueObserverEvents_Event
    {
    }

    [ComImport]
    [Guid("CB25F637-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57CellIdentifierClass))]
    public interface S57CellIdentifier : IS57CellIdentifier
    {
    }

    [ComImport]
    [Guid("CB25F638-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57CellIdentifiersClass))]
    public interface S57CellIdentifiers : IS57CellIdentifiers
    {
    }

    [ComImport]
    [Guid("CB25F639-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ColourClass))]
    public interface S57Colour : IS57Colour
    {
    }

    [ComImport]
    [Guid("CB25F63A-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ColourValueClass))]
    public interface S57ColourValue : IS57ColourValue
    {
    }

    [ComImport]
    [Guid("CB25F63B-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ColourValuesClass))]
    public interface S57ColourValues : IS57ColourValues
    {
    }

    [ComImport]
    [Guid("CB25F640-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57DepthPointsClass))]
    public interface S57DepthPoints : IS57DepthPoints
    {
    }

    [ComImport]
    [Guid("CB25F64E-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57DisplaySettingsClass))]
    public interface S57DisplaySettings : IS57DisplaySettings
    {
    }

    /// <summary>
    /// `S57Draw` joins drawing with the `OnDrawLayer` callback. Its handler receives a raw
    /// device-context handle as an int rather than a managed `Graphics` object.
    /// </summary>
    [ComImport]
    [Guid("CB25F653-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57DrawClass))]
    public interface S57Draw : IS57Draw, _IS57DrawEvents_Event
    {
    }

    /// <summary>
    /// `new VPFCatalogueObserver()` creates `VPFCatalogueObserverClass`. Its `ComSourceInterfaces`
    /// entry names `_IVPFCatalogueObserverEvents`, the source interface that `OnChanged`'s provider
    /// connects to.
    /// </summary>
    [ComImport]
    [Guid("CB25F6A2-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(VPFCatalogueObserverClass))]
    public interface VPFCatalogueObserver : IVPFCatalogueObserver, _IVPFCatalogueObserverEvents_Event
    {
    }

    /// <summary>
    /// The class behind this interface also implements `IEnumerable`. The object returned by `new`
    /// can therefore be cast to `IEnumerable` and walked with `foreach` through its DispId -4
    /// enumerator.
    /// </summary>
    [ComImport]
    [Guid("CB25F69E-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(VPFIteratorGuide_LibraryUseClass))]
    public interface VPFIteratorGuide_LibraryUse : IVPFIteratorGuide_LibraryUse
    {
    }

    /// <summary>
    /// `VPFManagerClass` pairs `OpenVenc` with `CloseVenc`. Its read-only `IteratorGuide` property
    /// returns the `VPFIteratorGuide` declared next.
    /// </summary>
    [ComImport]
    [Guid("CB25F692-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(VPFManagerClass))]
    public interface VPFManager : IVPFManager
    {
    }

    /// <summary>
    /// Like the other guide types, its class implements `IEnumerable` through a DispId -4
    /// `GetEnumerator`, so a cast to `IEnumerable` gives `foreach` access.
    /// </summary>
    [ComImport]
    [Guid("CB25F696-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(VPFIteratorGuideClass))]
    public interface VPFIteratorGuide : IVPFIteratorGuide
    {
    }

    [ComImport]
    [Guid("CB25F69A-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(VPFFeatureSetClass))]
    public interface VPFFeatureSet : IVPFFeatureSet
    {
    }

    /// <summary>
    /// On `WVSDisplaySettingsClass`, colours are `uint` properties and line widths are `float`
    /// ones. Each get or set is a separate COM call to the native object.
    /// </summary>
    [ComImport]
    [Guid("CB25F684-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(WVSDisplaySettingsClass))]
    public interface WVSDisplaySettings : IWVSDisplaySettings
    {
    }

    /// <summary>
    /// `FeatureSet` has only a getter. Which `VPFFeatureType` values are included is therefore
    /// changed by calling `Add` or `Remove` on the returned set, not by assigning a new set.
    /// </summary>
    [ComImport]
    [Guid("CB25F694-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(VPFDisplaySettingsClass))]
    public interface VPFDisplaySettings : IVPFDisplaySettings
    {
    }

    [ComImport]
    [Guid("CB25F69C-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(VPFIteratorGuide_DatabaseUseClass))]
    public interface VPFIteratorGuide_DatabaseUse : IVPFIteratorGuide_DatabaseUse
    {
    }

    [ComImport]
    [Guid("CB25F615-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GeoPointClass))]
    public interface GeoPoint : IGeoPoint
    {
    }

    [ComImport]
    [Guid("CB25F617-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GeoAreaClass))]
    public interface GeoArea : IGeoArea
    {
    }

    /// <summary>
    /// `IS57CellInfo.Extent` further down returns this `GeoRect` type.
    /// </summary>
    [ComImport]
    [Guid("CB25F619-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GeoRectClass))]
    public interface GeoRect : IGeoRect
    {
    }

    [ComImport]
    [Guid("CB25F61A-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GeoLineClass))]
    public interface GeoLine : IGeoLine
    {
    }

    [ComImport]
    [Guid("CB25F621-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GeoPixClass))]
    public interface GeoPix : IGeoPix
    {
    }

    [ComImport]
    [Guid("CB25F623-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(HorizontalDatumClass))]
    public interface HorizontalDatum : IHorizontalDatum
    {
    }

    [ComImport]
    [Guid("CB25F686-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GridDisplaySettingsClass))]
    public interface GridDisplaySettings : IGridDisplaySettings
    {
    }

    [ComImport]
    [Guid("CB25F688-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GridPenClass))]
    public interface GridPen : IGridPen
    {
    }

    [ComImport]
    [Guid("CB25F622-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GeoPixCollectionClass))]
    public interface GeoPixCollection : IGeoPixCollection
    {
    }

    [ComImport]
    [Guid("CB25F67F-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(HTMLGeneratorClass))]
    public interface HTMLGenerator : IHTMLGenerator
    {
    }

    [ComImport]
    [Guid("CB25F616-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(GeoPointsClass))]
    public interface GeoPoints : IGeoPoints
    {
    }

    [ComImport]
    [Guid("CB25F64D-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57DrawnFeaturesClass))]
    public interface S57DrawnFeatures : IS57DrawnFeatures
    {
    }

    [ComImport]
    [Guid("CB25F642-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57FacesClass))]
    public interface S57Faces : IS57Faces
    {
    }

    [ComImport]
    [Guid("CB25F645-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57FeatureIdentifierClass))]
    public interface S57FeatureIdentifier : IS57FeatureIdentifier
    {
    }

    [ComImport]
    [Guid("CB25F646-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57FeatureIdentifiersClass))]
    public interface S57FeatureIdentifiers : IS57FeatureIdentifiers
    {
    }

    [ComImport]
    [Guid("CB25F651-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57FeatureQueryClass))]
    public interface S57FeatureQuery : IS57FeatureQuery
    {
    }

    [ComImport]
    [Guid("CB25F650-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ManagerClass))]
    public interface S57Manager : IS57Manager
    {
    }

    [ComImport]
    [Guid("CB25F64F-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ManagerInitialisationDataClass))]
    public interface S57ManagerInitialisationData : IS57ManagerInitialisationData
    {
    }

    [ComImport]
    [Guid("CB25F643-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ObjectClassClass))]
    public interface S57ObjectClass : IS57ObjectClass
    {
    }

    [ComImport]
    [Guid("CB25F644-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ObjectClassCollectionClass))]
    public interface S57ObjectClassCollection : IS57ObjectClassCollection
    {
    }

    /// <summary>
    /// This is the type passed as the third argument of `OnDrawLayer`, marshalled there as an
    /// interface pointer.
    /// </summary>
    [ComImport]
    [Guid("CB25F63C-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ProductAndUsageClass))]
    public interface S57ProductAndUsage : IS57ProductAndUsage
    {
    }

    [ComImport]
    [Guid("CB25F63D-7CB6-11E1-8889-0024E84637BE")]
    [CoClass(typeof(S57ProductAndUsagesClass))]
    public interface S57ProductAndUsages : IS57ProductAndUsages
    {
    }

    /// <summary>
    /// `ComVisible(false)` keeps this event interface out of anything exported back to COM.
    /// `ComEventInterface` names the dispatch source interface and the provider class that adds or
    /// removes a sink on the object's connection point as handlers are attached or removed.
    /// </summary>
    [ComEventInterface(typeof(_IDongleObserverEvents), typeof(_IDongleObserverEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IDongleObserverEvents_Event
    {
        /// <summary>
        /// The handler takes no arguments. It runs when the native object calls DispId 1 of
        /// `_IDongleObserverEvents`.
        /// </summary>
        event _IDongleObserverEvents_OnDongleChangeEvtEventHandler OnDongleChangeEvt;
    }

    [ComEventInterface(typeof(_IRasCatalogueObserverEvents), typeof(_IRasCatalogueObserverEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IRasCatalogueObserverEvents_Event
    {
        /// <summary>
        /// Raised through DispId 1 of `_IRasCatalogueObserverEvents`, with no arguments describing
        /// what changed.
        /// </summary>
        event _IRasCatalogueObserverEvents_OnChangedEventHandler OnChanged;
    }

    [ComEventInterface(typeof(_IRouteCheckEvents), typeof(_IRouteCheckEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IRouteCheckEvents_Event
    {
        /// <summary>
        /// Receives the check result as the XML string passed with DispId 1 of
        /// `_IRouteCheckEvents`.
        /// </summary>
        event _IRouteCheckEvents_OnCheckCompleteEventHandler OnCheckComplete;
        /// <summary>
        /// Receives the failure text passed with DispId 2. Without a handler here, a failed check
        /// produces no managed notification.
        /// </summary>
        event _IRouteCheckEvents_OnCheckFailedEventHandler OnCheckFailed;
    }

    [ComEventInterface(typeof(_IS57CatalogueObserverEvents), typeof(_IS57CatalogueObserverEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IS57CatalogueObserverEvents_Event
    {
        /// <summary>
        /// The S57 counterpart of the raster `OnChanged`, raised through DispId 1 of
        /// `_IS57CatalogueObserverEvents`.
        /// </summary>
        event _IS57CatalogueObserverEvents_OnChangedEventHandler OnChanged;
    }

    [ComEventInterface(typeof(_IS57DrawEvents), typeof(_IS57DrawEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IS57DrawEvents_Event
    {
        /// <summary>
        /// Handlers get `hDC` as an int `OLE_HANDLE`, the `S57CallBackDrawAction`, the product and
        /// usage, and a layer number that fits in a byte (0 to 255).
        /// </summary>
        event _IS57DrawEvents_OnDrawLayerEventHandler OnDrawLayer;
    }

    [ComEventInterface(typeof(_IVPFCatalogueObserverEvents), typeof(_IVPFCatalogueObserverEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IVPFCatalogueObserverEvents_Event
    {
        /// <summary>
        /// Raised through DispId 1 of `_IVPFCatalogueObserverEvents` once this observer's class has
        /// been registered with a manager.
        /// </summary>
        event _IVPFCatalogueObserverEvents_OnChangedEventHandler OnChanged;
    }
    /// <summary>
    /// `PolyLines`, `PolyAreas`, `RasPanelNotes` and `RasChartPanelIdentifiers` have no CoClass
    /// attribute, so C# rejects `new` on them. Instances arrive only as returned values or as casts
    /// of existing COM objects.
    /// </summary>
    [ComImport]
    [Guid("CB25F61F-7CB6-11E1-8889-0024E84637BE")]
    public interface PolyLines : IPolyLines
    {
    }

    [ComImport]
    [Guid("CB25F620-7CB6-11E1-8889-0024E84637BE")]
    public interface PolyAreas : IPolyAreas
    {
    }

    [ComImport]
    [Guid("CB25F632-7CB6-11E1-8889-0024E84637BE")]
    public interface RasPanelNotes : IRasPanelNotes
    {
    }

    [ComImport]
    [Guid("CB25F62C-7CB6-11E1-8889-0024E84637BE")]
    public interface RasChartPanelIdentifiers : IRasChartPanelIdentifiers
    {
    }

    /// <summary>
    /// The licence dongle, reached through Library.Dongle. Its State is read again after each
    /// dongle change event.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C0-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IDongle
    {
        /// <summary>
        /// Every read of `State` is a fresh COM call. A value saved in a variable does not follow
        /// later dongle changes.
        /// </summary>
        [DispId(1)]
        DongleState State { get; }

        /// <summary>
        /// The only property in this file with an explicit `BStr` return. The other string
        /// properties rely on the default, which for COM interfaces is also BSTR.
        /// </summary>
        [DispId(2)]
        string DeviceName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        int SerialNumber { get; }

        /// <summary>
        /// Returns nothing. A failing HRESULT surfaces as a `COMException`, and any other result
        /// must be read back through the properties above.
        /// </summary>
        [DispId(4)]
        void CheckDevices();
    }

    /// <summary>
    /// Shares `IDongle`'s GUID and has no CoClass, so this name serves only as a declared type and
    /// a cast target.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C0-7CB6-11E1-8889-0024E84637BE")]
    public interface Dongle : IDongle
    {
    }

    /// <summary>
    /// As a dual interface, early-bound calls use vtable slots in declaration order and late-bound
    /// calls use DispIds 100 to 120. Members must keep both their order and their numbers.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C1-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IRasChartInfo
    {

        [DispId(100)]
        string Number { get; }

        [DispId(101)]
        string CountryOfOrigin { get; }

        [DispId(102)]
        string Description { get; }

        /// <summary>
        /// `EditionDate` and the other `DateTime` properties arrive as OLE DATE values converted by
        /// the interop marshaler.
        /// </summary>
        [DispId(103)]
        System.DateTime EditionDate { get; }

        /// <summary>
        /// `InstallationCD`, `MissingReInstallationCD` and `MissingUpdateCD` all return the `RasCD`
        /// type declared further down, which has a `Description` and an `IssueDate`.
        /// </summary>
        [DispId(104)]
        RasCD InstallationCD { get; }

        [DispId(105)]
        string InternationalNumber { get; }

        /// <summary>
        /// `bool` properties on a COM interface marshal as VARIANT_BOOL by default, so the native
        /// `true` value still arrives here as `true`.
        /// </summary>
        [DispId(106)]
        bool IsComplete { get; }

        [DispId(107)]
        bool IsWithdrawn { get; }

        [DispId(108)]
        System.DateTime LastChanged { get; }

        [DispId(109)]
        System.DateTime LatestCorrectionDate { get; }

        [DispId(110)]
        RasNoticeToMarinersNumber LatestNoticeToMarinersNumber { get; }

        [DispId(111)]
        RasCD MissingReInstallationCD { get; }

        [DispId(112)]
        RasCD MissingUpdateCD { get; }

        [DispId(113)]
        string NativeFormatLongDescription { get; }

        [DispId(114)]
        string NativeFormatShortDescription { get; }

        /// <summary>
        /// `RasNoticesToMariners` has no CoClass, so this property is one way to obtain such a
        /// collection.
        /// </summary>
        [DispId(115)]
        RasNoticesToMariners NoticesToMariners { get; }

        [DispId(116)]
        RasPanelIdentifiers PanelIdentifiers { get; }

        [DispId(117)]
        string Producer1 { get; }

        [DispId(118)]
        string Producer2 { get; }

        [DispId(119)]
        System.DateTime RasterChartIssueDate { get; }

        [DispId(120)]
        bool RequiresLicence { get; }
    }

    /// <summary>
    /// Reuses `IRasChartInfo`'s GUID. Casting a COM object to this name queries for the same
    /// interface.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C1-7CB6-11E1-8889-0024E84637BE")]
    public interface RasChartInfo : IRasChartInfo
    {
    }

    /// <summary>
    /// Vtable order and DispIds 100 to 117 must both match the type library, as for the other dual
    /// interfaces here.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C2-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IS57CellInfo
    {

        [DispId(100)]
        S57CellIdentifier CellIdentifier { get; }

        /// <summary>
        /// A byte, so the native value is limited to 0 to 255.
        /// </summary>
        [DispId(101)]
        byte IntendedUsage { get; }

        [DispId(102)]
        int CompilationScale { get; }

        /// <summary>
        /// Declared as `short`, so it holds values from -32768 to 32767.
        /// </summary>
        [DispId(103)]
        short Agency { get; }

        [DispId(104)]
        string Country { get; }

        [DispId(105)]
        string VerticalDatum { get; }

        [DispId(106)]
        string SoundingDatum { get; }

        [DispId(107)]
        GeoRect Extent { get; }

        [DispId(108)]
        System.DateTime IssueDate { get; }

        [DispId(109)]
        System.DateTime LastChanged { get; }

        [DispId(110)]
        int Edition { get; }

        [DispId(111)]
        int LatestUpdate { get; }

        /// <summary>
        /// Read together with `PermitIsSubscription`, which is the next DispId.
        /// </summary>
        [DispId(112)]
        System.DateTime PermitExpiryDate { get; }

        [DispId(113)]
        bool PermitIsSubscription { get; }

        /// <summary>
        /// The three scale properties are plain ints with consecutive DispIds 114 to 116. Their
        /// order in this declaration is their vtable order.
        /// </summary>
        [DispId(114)]
        int LeastDetailedDisplayScaleToShow_All { get; }

        [DispId(115)]
        int LeastDetailedDisplayScaleToShow_GroupOne { get; }

        [DispId(116)]
        int LeastDetailedDisplayScaleToShow_Coverage { get; }

        [DispId(117)]
        string LongFileName { get; }
    }

    [ComImport]
    [Guid("CB25F6C2-7CB6-11E1-8889-0024E84637BE")]
    public interface S57CellInfo : IS57CellInfo
    {
    }

    [ComImport]
    [Guid("CB25F6C3-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IS57FeatureInfo
    {

        /// <summary>
        /// `FeatureID` and `ObjectClass` return single objects, while `Slaves` and `Attributes`
        /// return the collection types declared with CoClass above.
        /// </summary>
        [DispId(100)]
        S57FeatureIdentifier FeatureID { get; }

        [DispId(101)]
        S57ObjectClass ObjectClass { get; }

        [DispId(102)]
        S57FeatureIdentifiers Slaves { get; }

        [DispId(103)]
        S57AttributeValues Attributes { get; }
    }

    [ComImport]
    [Guid("CB25F6C3-7CB6-11E1-8889-0024E84637BE")]
    public interface S57FeatureInfo : IS57FeatureInfo
    {
    }

    /// <summary>
    /// Declares no members. In managed code it is useful only as a type for casts and `is` checks,
    /// which query the COM object for this GUID.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C4-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IS57FeaturePoint
    {
    }

    [ComImport]
    [Guid("CB25F6C4-7CB6-11E1-8889-0024E84637BE")]
    public interface S57FeaturePoint : IS57FeaturePoint
    {
    }

    [ComImport]
    [Guid("CB25F6C5-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IS57FeatureLine
    {
    }

    [ComImport]
    [Guid("CB25F6C5-7CB6-11E1-8889-0024E84637BE")]
    public interface S57FeatureLine : IS57FeatureLine
    {
    }

    [ComImport]
    [Guid("CB25F6C6-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IS57FeatureArea
    {
    }

    [ComImport]
    [Guid("CB25F6C6-7CB6-11E1-8889-0024E84637BE")]
    public interface S57FeatureArea : IS57FeatureArea
    {
    }

    /// <summary>
    /// Empty like the point, line and area interfaces before it. It stays declared so a feature
    /// object can be tested for this GUID.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C7-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IS57FeatureSounding
    {
    }

    [ComImport]
    [Guid("CB25F6C7-7CB6-11E1-8889-0024E84637BE")]
    public interface S57FeatureSounding : IS57FeatureSounding
    {
    }
    [ComImport]
    [Guid("CB25F6C8-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IS57AttributeValue
    {

        [DispId(100)]
        S57Attribute Attribute { get; }

        /// <summary>
        /// `Value` comes back as a string, so converting it into any other type is left to the
        /// caller. `Attribute` gives the `S57Attribute` it belongs to.
        /// </summary>
        [DispId(101)]
        string Value { get; }
    }

    [ComImport]
    [Guid("CB25F6C8-7CB6-11E1-8889-0024E84637BE")]
    public interface S57AttributeValue : IS57AttributeValue
    {
    }

    /// <summary>
    /// A chart CD of the raster service: the one a chart was installed from, or one it still needs.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C9-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IRasCD
    {

        [DispId(100)]
        string Description { get; }

        [DispId(101)]
        System.DateTime IssueDate { get; }
    }

    /// <summary>
    /// Shares `IRasCD`'s GUID and has no CoClass. It is reached through the three CD properties of
    /// `IRasChartInfo`.
    /// </summary>
    [ComImport]
    [Guid("CB25F6C9-7CB6-11E1-8889-0024E84637BE")]
    public interface RasCD : IRasCD
    {
    }

    [ComImport]
    [Guid("CB25F624-7CB6-11E1-8889-0024E84637BE")]
    public interface RasCharts : IRasCharts
    {
    }

    [ComImport]
    [Guid("CB25F628-7CB6-11E1-8889-0024E84637BE")]
    public interface RasNoticesToMariners : IRasNoticesToMariners
    {
    }

    /// <summary>
    /// Unlike the other interfaces in this group, its flags omit `FHidden`, and no class-named
    /// interface is declared for it.
    /// </summary>
    [ComImport]
    [Guid("CB25F6CA-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IVPFIteratorGuide_CoverageUse
    {

        [DispId(100)]
        string Description { get; }

        /// <summary>
        /// The only settable property among these info interfaces. Setting it is a COM call that
        /// writes straight to the native object.
        /// </summary>
        [DispId(101)]
        bool Use { get; set; }
    }
}
