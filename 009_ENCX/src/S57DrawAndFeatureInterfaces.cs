namespace ENCX
{
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;
    
    /// <summary>
    /// MIDAS IS57Colour Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F639-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57Colour
    {
        
        /// <summary>
        /// MIDAS Colour interface - Construct - Constructs thte colour from the ENC colour string
        /// </summary>
        [DispId(2)]
        void Construct([In, MarshalAs(UnmanagedType.BStr)] string Name);
        

        /// <summary>
        /// returns address of real interface
        /// </summary>
        [DispId(3)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();
    }
    
    /// <summary>
    /// MIDAS IS57ColourValue Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F63A-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57ColourValue
    {
        
        /// <summary>
        /// MIDAS ColourValue interface - Construct 
        /// </summary>
        [DispId(1)]
        void Construct([In, MarshalAs(UnmanagedType.Interface)] S57Colour pColour, uint rgbDay, uint rgbTwilight, uint rgbNight);
        

        /// <summary>
        /// returns address of real interface
        /// </summary>
        [DispId(6)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();
    }
    
    /// <summary>
    /// MIDAS IS57ColourValues Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F63B-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57ColourValues : IEnumerable
    {
        
        /// <summary>
        /// MIDAS ColourValues interface - Iterator
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted))]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        new IEnumerator GetEnumerator();
        

        /// <summary>
        /// MIDAS ColourValues interface - Add
        /// </summary>
        [DispId(2)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] S57ColourValue colourValue);
        

        /// <summary>
        /// MIDAS ColourValues interface - Remove
        /// </summary>
        [DispId(3)]
        void Remove([In] int nIndex);
        

        /// <summary>
        /// MIDAS ColourValues interface - Clear
        /// </summary>
        [DispId(4)]
        void Clear();
        

        /// <summary>
        /// returns address of real interface
        /// </summary>
        [DispId(5)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();
    }
    
    /// <summary>
    /// MIDAS IS57DepthPoints Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F640-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57DepthPoints : IEnumerable
    {
        
        /// <summary>
        /// MIDAS DepthPoints interface - Iterator
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted))]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        new IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// MIDAS IS57DisplaySettings Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F64E-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57DisplaySettings
    {
        
        /// <summary>
        /// MIDAS DisplaySettings interface - text group indexed get
        /// </summary>
        [DispId(14)]
        bool get_TextGroup([In] int ID);
        
        /// <summary>
        /// MIDAS DisplaySettings interface - text group indexed put
        /// </summary>
        [DispId(14)]
        void set_TextGroup([In] int ID, [In] bool pVal);
        

        /// <summary>
        /// MIDAS DisplaySettings interface - SetViewingGroupRange
        /// </summary>
        [DispId(16)]
        void SetViewingGroupRange([In] int start, [In] int End, [In] bool bShow);
        

        /// <summary>
        /// MIDAS DisplaySettings interface - SetScaminForObjectClass
        /// </summary>
        [DispId(28)]
        void SetScaminForObjectClass([In, MarshalAs(UnmanagedType.Interface)] S57ObjectClass cr, [In] int scamin);
        

        /// <summary>
        /// MIDAS DisplaySettings interface - ScaminForObjectClass
        /// </summary>
        [DispId(29)]
        int ScaminForObjectClass([In, MarshalAs(UnmanagedType.Interface)] S57ObjectClass cr);
        

        /// <summary>
        /// MIDAS DisplaySettings interface - Copy
        /// </summary>
        [DispId(31)]
        [return: MarshalAs(UnmanagedType.Interface)]
        S57DisplaySettings Copy();
        

        /// <summary>
        /// MIDAS DisplaySettings interface - MergeXML
        /// </summary>
        [DispId(35)]
        void MergeXML([In, MarshalAs(UnmanagedType.BStr)] string XML);
        

        /// <summary>
        /// returns address of real interface
        /// </summary>
        [DispId(41)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();

        [DispId(100)]
        bool get_ViewingGroup(int ID);

        [DispId(101)]
        void set_ViewingGroup(int ID, bool pVal);

        [DispId(102)]
        int NumDepthZones { get; set; }

        [DispId(103)]
        double VeryShallowContourMetres { get; set; }

        [DispId(104)]
        double ShallowContourMetres { get; set; }

        [DispId(105)]
        double SlightlyShallowContourMetres { get; set; }

        [DispId(106)]
        double SafetyContourMetres { get; set; }

        [DispId(107)]
        double SlightlyDeepContourMetres { get; set; }

        [DispId(108)]
        double DeepContourMetres { get; set; }

        [DispId(109)]
        double VeryDeepContourMetres { get; set; }

        [DispId(110)]
        double SafetyDepthMetres { get; set; }

        [DispId(111)]
        double CompilationScaleZoomFactor { get; set; }

        [DispId(112)]
        S57DisplayImprovements ImprovementsLevel { get; set; }

        [DispId(113)]
        S57DepthDisplayUnits DepthDisplayUnits { get; set; }

        [DispId(114)]
        bool DeclutterText { get; set; }

        [DispId(115)]
        bool DeclutterSoundings { get; set; }

        [DispId(116)]
        bool TwoColourShadingForDepthZones { get; set; }

        [DispId(117)]
        bool OverscaleIndicator { get; set; }

        /// <summary>
        /// Whether the display class is shown.
        /// </summary>
        [DispId(118)]
        bool this[S52Classes displayClass] { get; set; }
    }
    
    /// <summary>
    /// MIDAS IS57Draw Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F653-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57Draw
    {
        
        /// <summary>
        /// MIDAS Draw interface - SetManager
        /// </summary>
        [DispId(1)]
        void SetManager([In, MarshalAs(UnmanagedType.Interface)] S57Manager pMgr);
        

        /// <summary>
        /// MIDAS Draw interface - Draw
        /// </summary>
        [DispId(2)]
        void Draw([In, ComAliasName("stdole.OLE_HANDLE")] int lHDC);
        
        /// <summary>
        /// MIDAS Draw interface - SetDisplayScale
        /// </summary>
        [DispId(4)]
        void SetDisplayScale([In] int nDisplayScale, [In, MarshalAs(UnmanagedType.Interface)] PixelPoint ipPixelPt);
        
        /// <summary>
        /// MIDAS Draw interface -  CalculateNewDisplayScale
        /// </summary>
        [DispId(7)]
        void CalculateNewDisplayScale(out bool pbAllowed, out int pnScaleOut, [In] int nScaleOld, [In] int nChange, [In] int nSmallestChangeAllowed);
        
        /// <summary>
        /// MIDAS Draw interface - callback to draw a single area layer
        /// </summary>
        [DispId(9)]
        void SetDrawLayerCallback([In] S57CallBackDrawAction callBackDrawAction, [In, MarshalAs(UnmanagedType.Interface)] S57ProductAndUsage iproductAndUsage, [In] byte Layer);
        

        /// <summary>
        /// MIDAS Draw interface - SetPosition
        /// </summary>
        [DispId(11)]
        bool SetPosition([In, MarshalAs(UnmanagedType.Interface)] GeoPoint geoPt, [In, MarshalAs(UnmanagedType.Interface)] PixelPoint pixelPt);
        

        /// <summary>
        /// MIDAS Draw interface - SetPositionAndScale
        /// </summary>
        [DispId(12)]
        bool SetPositionAndScale([In, MarshalAs(UnmanagedType.Interface)] GeoRect GeoRect);
        

        /// <summary>
        /// MIDAS Draw interface - SetDirectionOfUp
        /// </summary>
        [DispId(16)]
        bool SetDirectionOfUp([In] double Degrees, [In, MarshalAs(UnmanagedType.Interface)] PixelPoint ipPixelPt);
        

        /// <summary>
        /// MIDAS Draw interface - FeaturesAtPoint
        /// </summary>
        [DispId(18)]
        [return: MarshalAs(UnmanagedType.Interface)]
        S57DrawnFeatures FeaturesAtPoint([In, MarshalAs(UnmanagedType.Interface)] PixelPoint pixelPt);
        

        /// <summary>
        /// MIDAS Draw interface - AdjustAreaSymbolOffsets
        /// </summary>
        [DispId(22)]
        void AdjustAreaSymbolOffsets([In] int cx, [In] int cy);
        

        /// <summary>
        /// MIDAS Draw interface - SetPositionAndScaleExact
        /// </summary>
        [DispId(23)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted))]
        bool SetPositionAndScaleExact([In, MarshalAs(UnmanagedType.Interface)] GeoRect GeoRect);
        

        /// <summary>
        /// MIDAS Draw interface - GetSize
        /// </summary>
        [DispId(24)]
        [return: MarshalAs(UnmanagedType.Interface)]
        PixelSize GetSize();
        

        /// <summary>
        /// MIDAS Draw interface - SetSize
        /// </summary>
        [DispId(25)]
        void SetSize([In, MarshalAs(UnmanagedType.Interface)] PixelSize sz);
        

        /// <summary>
        /// MIDAS Draw interface - DepthAtPoint
        /// </summary>
        [DispId(26)]
        bool DepthAtPoint([In, MarshalAs(UnmanagedType.Interface)] PixelPoint pixelPt, out double depthInMetres);
        

        /// <summary>
        /// MIDAS Draw interface - HighlightFeature
        /// </summary>
        [DispId(33)]
        void HighlightFeature([In, MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier FeatureID, [In] bool bClear);
        

        /// <summary>
        /// MIDAS Draw interface - HighlightSounding
        /// </summary>
        [DispId(34)]
        void HighlightSounding([In, MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier FeatureID, [In] double depthMetres, [In] bool bClear);
        

        /// <summary>
        /// returns address of real interface
        /// </summary>
        [DispId(35)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();

        /// <summary>
        /// MIDAS Draw interface - SetVPFManager
        /// </summary>
        [DispId(37)]
        void SetVPFManager([In, MarshalAs(UnmanagedType.Interface)] VPFManager pMgr);
        

        /// <summary>
        /// MIDAS Draw interface - VPFFeaturesAtPoint
        /// </summary>
        [DispId(38)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string VPFFeaturesAtPoint([In, MarshalAs(UnmanagedType.Interface)] PixelPoint pixelPt);
        

        /// <summary>
        /// MIDAS Draw interface - VPFCoveragesAtPoint
        /// </summary>
        [DispId(39)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string VPFCoveragesAtPoint([In, MarshalAs(UnmanagedType.Interface)] PixelPoint pixelPt);

        [DispId(100)]
        S57DisplaySettings DisplaySettings { get; }

        [DispId(101)]
        GridDisplaySettings GridDisplaySettings { get; }

        [DispId(102)]
        WVSDisplaySettings WVSDisplaySettings { get; }

        [DispId(103)]
        DisplayPalette DisplayPalette { get; }

        [DispId(104)]
        uint BackgroundColour { get; set; }

        [DispId(105)]
        double PixelSizeMetres { get; set; }

        [DispId(106)]
        int DisplayScale { get; }

        [DispId(107)]
        GeoPix GeoPix { get; }

        [DispId(108)]
        GeoPoint PositionOfCentre { get; }

        [DispId(109)]
        S57Projection ProjectionType { get; set; }

        [DispId(110)]
        VPFDisplaySettings VPFDisplaySettings { get; }
    }
    
    /// <summary>
    /// MIDAS IS57DrawnFeatures Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F64D-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57DrawnFeatures : IEnumerable
    {
        
        /// <summary>
        /// MIDAS DrawnFeatures interface - Iterator
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted))]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        new IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// MIDAS IS57Faces Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F642-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57Faces : IEnumerable
    {
        
        /// <summary>
        /// MIDAS Faces interface - Iterator
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted))]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        new IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// MIDAS IS57FeatureIdentifier Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F645-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57FeatureIdentifier
    {
        
        /// <summary>
        /// MIDAS FeatureIdentifier interface - ToString
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        new string ToString();
        

        /// <summary>
        /// MIDAS FeatureIdentifier interface - Construct
        /// </summary>
        [DispId(6)]
        void Construct([In] short Agency, [In] int FIDN, [In] short FIDS, [In, MarshalAs(UnmanagedType.Interface)] S57CellIdentifier piCellID);
        

        /// <summary>
        /// MIDAS FeatureIdentifier interface - FromString
        /// </summary>
        [DispId(7)]
        void FromString([In, MarshalAs(UnmanagedType.BStr)] string val);
        

        /// <summary>
        /// returns address of real interface
        /// </summary>
        [DispId(9)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();
        

        /// <summary>
        /// MIDAS FeatureIdentifier interface - ConstructEx
        /// </summary>
        [DispId(10)]
        void ConstructEx([In] short Agency, [In] int FIDN, [In] short FIDS, [In, MarshalAs(UnmanagedType.Interface)] S57CellIdentifier piCellID, [In] int index);
        

        /// <summary>
        /// MIDAS FeatureIdentifier interface - ToStringEx
        /// </summary>
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ToStringEx();

        [DispId(100)]
        short Agency { get; }

        [DispId(101)]
        int FIDN { get; }

        [DispId(102)]
        short FIDS { get; }

        [DispId(103)]
        S57CellIdentifier CellIdentifier { get; }
    }
    
    /// <summary>
    /// MIDAS IS57FeatureIdentifiers Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F646-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57FeatureIdentifiers : IEnumerable
    {
        
        /// <summary>
        /// MIDAS FeatureIdentifiers interface - Iterator
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted))]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        new IEnumerator GetEnumerator();
        

        /// <summary>
        /// MIDAS FeatureIdentifiers interface - Add
        /// </summary>
        [DispId(2)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier FeatureID);
        

        /// <summary>
        /// MIDAS FeatureIdentifiers interface - Remove
        /// </summary>
        [DispId(3)]
        void Remove([In] int nIndex);
        

        /// <summary>
        /// MIDAS FeatureIdentifiers interface - Clear
        /// </summary>
        [DispId(4)]
        void Clear();
        

        /// <summary>
        /// returns address of real interface
        /// </summary>
        [DispId(5)]
        [TypeLibFunc((TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        uint Address();
    }
    
    /// <summary>
    /// MIDAS IS57FeatureQuery Interface
    /// </summary>
    [ComImport]
    [Guid("CB25F651-7CB6-11E1-8889-0024E84637BE")]
    [TypeLibType((TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IS57FeatureQuery
    {
        
        /// <summary>
        /// MIDAS S57FeatureQuery interface - Construct
        /// </summary>
        [DispId(1)]
        void Construct([In, MarshalAs(UnmanagedType.Interface)] S57Manager manager, [In, MarshalAs(UnmanagedType.Interface)] S57CellIdentifier cellId);
        

        /// <summary>
        /// MIDAS S57FeatureQuery interface - SetAreaFilter
        /// </summary>
        [DispId(2)]
        void SetAreaFilter([In, MarshalAs(UnmanagedType.Interface)] GeoRect rect);
        

        /// <summary>
        /// MIDAS S57FeatureQuery interface - SetFeatureFilter
        /// </summary>
        [DispId(3)]
        void SetFeatureFilter([In, MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifiers featureIds, [In] bool bInclude);
        

        /// <summary>
        /// MIDAS S57FeatureQuery interface - SetObjectFilter
        /// </summary>
        [DispId(4)]
        void SetObjectFilter([In, MarshalAs(UnmanagedType.Interface)] S57ObjectClassCollection ObjectClassCollection, [In] bool bInclude);

        [DispId(100)]
        S57FeatureIdentifiers Results { get; }
    }
}
