namespace ENCX {
    
    
    /// <summary>
    /// This interface is a callback mechanism for the event (i.e. line type) where the application will
    /// do its own custom drawing.
    /// </summary>
    public enum S57CallBackDrawAction {
        
        /// <summary>
        /// Issue no callback and draw no S-57 layers
        /// </summary>
        CB_NoS57Layer,
        
        /// <summary>
        /// Issue a callback before each S-57 layer is about to be drawn
        /// </summary>
        CB_BeforeS57Layer,
        
        /// <summary>
        /// Issue a callback after each S-57 layer has been drawn
        /// </summary>
        CB_AfterS57Layer,
        
        /// <summary>
        /// Issue a callback both before and after each S-57 layer is drawn
        /// </summary>
        CB_BeforeAndAfterS57Layer,
    }
    
    /// <summary>
    /// Identifies Date mode for a \cref{S57ObjectClass}.
    /// </summary>
    public enum S57DateMode {
        
        /// <summary>
        /// Use system date.
        /// </summary>
        S57DateMode_UseSystemDate,
        
        /// <summary>
        /// Use a specfic date.
        /// </summary>
        S57DateMode_UseSetDate,
        
        /// <summary>
        /// Ignore S-52 date rules.
        /// </summary>
        S57DateMode_IgnoreDates,
    }
    
    /// <summary>
    /// Identifies if sounding data should be displayed in metres, feet or ECDIS
    /// </summary>
    public enum S57DepthDisplayUnits {
        
        /// <summary>
        /// Metres
        /// </summary>
        DDU_Metres,
        
        /// <summary>
        /// Feet
        /// </summary>
        DDU_Feet,
        
        /// <summary>
        /// Metres with two decimal places
        /// </summary>
        DDU_MetresECDIS,
    }
    
    /// <summary>
    /// Members take their default numbers in declaration order: Nothing is 0, Max is 1 and Level1
    /// is 2. The numeric order therefore does not rank how much is improved, so compare these
    /// values by name and not with greater-than or less-than. The summary on Max names both
    /// changes, while Level1 names only the shoal-sounding one. Inserting a new member above the
    /// end would renumber the ones after it and change the integers passed across the COM boundary.
    /// </summary>
    public enum S57DisplayImprovements {
        
        /// <summary>
        /// No improvements to the display
        /// </summary>
        S57DisplayImprovements_Nothing,
        
        /// <summary>
        /// No assume shoal soundings and no allow more than two point symbols.
        /// </summary>
        S57DisplayImprovements_Max,
        
        /// <summary>
        /// No assume shoal soundings
        /// </summary>
        S57DisplayImprovements_Level1,
    }
}
namespace ENCX {
    /// <summary>
    /// Checks a route against the safety contour and safety distance.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("ENCX._IRouteCheckEvents\0\0")]
    [System.Runtime.InteropServices.GuidAttribute("CB25F691-7CB6-11E1-8889-0024E84637BE")]
    public class RouteCheckClass : IRouteCheck, RouteCheck, _IRouteCheckEvents_Event {
        public virtual extern event _IRouteCheckEvents_OnCheckCompleteEventHandler OnCheckComplete;

        public virtual extern event _IRouteCheckEvents_OnCheckFailedEventHandler OnCheckFailed;

        
        /// <summary>
        /// Synchronous form of the route check: the result comes back as a BSTR marshalled to a
        /// managed string. It takes the same five parameters, in the same order, as BeginCheck.
        /// SafetyContourMetres and safetyDistanceMetres are both doubles placed next to each other,
        /// so swapping them still compiles but passes the wrong values. The body is an InternalCall
        /// extern, so the runtime forwards the call to the COM object under DispId 1.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string Check([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] GeoPoints GeoPoints, [System.Runtime.InteropServices.In()] GeoLineType LineType, [System.Runtime.InteropServices.In()] double SafetyContourMetres, [System.Runtime.InteropServices.In()] double safetyDistanceMetres, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57Manager manager);
        
        /// <summary>
        /// Return the memory location of the underlying C++ object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
        
        /// <summary>
        /// Takes the same arguments as Check but returns nothing, so no result is available from
        /// the call itself. This class declares _IRouteCheckEvents as its COM event source, which
        /// is where a caller can subscribe for notifications. Keep the parameter order identical to
        /// Check's, because both map positionally onto the COM signature.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern void BeginCheck([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] GeoPoints GeoPoints, [System.Runtime.InteropServices.In()] GeoLineType LineType, [System.Runtime.InteropServices.In()] double SafetyContourMetres, [System.Runtime.InteropServices.In()] double safetyDistanceMetres, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57Manager manager);
        
        /// <summary>
        /// Takes no arguments, so it cannot name which check to stop; it applies to this RouteCheck
        /// instance. It is dispatched under DispId 6.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern void CancelCheck();
    }
    
    /// <summary>
    /// This interface enables the user to determine whether an S-57 object falls within
    /// a particular Product.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F66B-7CB6-11E1-8889-0024E84637BE")]
    public class S57AttributeClass : IS57Attribute, S57Attribute {
        
        /// <summary>
        /// Checks whether an S-57 attribute is part of a specific Product
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern bool IsInProduct([System.Runtime.InteropServices.In()] S57Product Product);

        [System.Runtime.InteropServices.DispIdAttribute(100)]
        public virtual extern string Acronym { get; }

        [System.Runtime.InteropServices.DispIdAttribute(101)]
        public virtual extern string Name { get; }
    }
    
    /// <summary>
    /// The S57AttributeValues Collection allows queries to be made about specfic S-57 Attribute values.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F66D-7CB6-11E1-8889-0024E84637BE")]
    public class S57AttributeValuesClass : IS57AttributeValues, S57AttributeValues, System.Collections.IEnumerable {
        
        /// <summary>
        /// Returns the enumerator for the collection
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalCookie="", MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d" +
            "50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// This interface is used as an argument to the Register method of the
    /// S57CatalogueObserver class, to connect the observer
    /// to a specific map of the world.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F5FD-7CB6-11E1-8889-0024E84637BE")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("ENCX._IS57CatalogueObserverEvents\0\0")]
    public class S57CatalogueObserverClass : IS57CatalogueObserver, S57CatalogueObserver, _IS57CatalogueObserverEvents_Event {
        public virtual extern event _IS57CatalogueObserverEvents_OnChangedEventHandler OnChanged;

        
        /// <summary>
        /// Indicates which S57Manager to connect to, in order to interrogate the
        /// cell locations.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Register([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57Manager s57Mgr);
        
        /// <summary>
        /// Disconnects the observer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Unregister();
    }
    
    /// <summary>
    /// This collection allows extension of cells to be queried.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F5FE-7CB6-11E1-8889-0024E84637BE")]
    public class S57CellIdentifierClass : IS57CellIdentifier, S57CellIdentifier {
        
        /// <summary>
        /// Constructs the cell identifier.<P>Requires <I>Product</I>
        /// and <I>CellName</I> to be valid otherwise it will raise an exception
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Construct([System.Runtime.InteropServices.In()] S57Product Product, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CellName);
        
        /// <summary>
        /// Return the memory location of the underlying C++ object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [System.Runtime.InteropServices.DispIdAttribute(100)]
        public virtual extern string CellName { get; }

        [System.Runtime.InteropServices.DispIdAttribute(101)]
        public virtual extern S57Product Product { get; }
    }
    
    /// <summary>
    /// This interface allows extensions of cells to be queried.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F5FF-7CB6-11E1-8889-0024E84637BE")]
    public class S57CellIdentifiersClass : IS57CellIdentifiers, S57CellIdentifiers, System.Collections.IEnumerable {
        
        /// <summary>
        /// Allows <i>S57CellIdentifier</i> objects to be enumerated in code using
        /// For Each ... Next.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalCookie="", MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d" +
            "50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Adds a cell identifer to the collection.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57CellIdentifier cellId);
        
        /// <summary>
        /// Removes a <I>S57CellIdentifier</I> from the
        /// collection based on its numerical position in the collection.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Remove([System.Runtime.InteropServices.In()] int nIndex);
        
        /// <summary>
        /// Clears the list of any cells previously added to this collection.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Return the memory location of the underlying C++ object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
    }
    
    /// <summary>
    /// This interface can be used to create your own set of colours, based on the '
    /// <I> S-52 Colours and Symbols Specification<I>', and can then be used as arguments to
    /// selections of S57 Produts.  For example, the default colour codes are:<P> DAY, DSK,
    /// DUSK, NIT, NODATA.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F60D-7CB6-11E1-8889-0024E84637BE")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class S57ColourClass : IS57Colour, S57Colour {
        
        /// <summary>
        /// Constructs a colour based on the Name provided. Will throw an error if Name is
        /// not valid.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Construct([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Return the memory location of the underlying C++ object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
    }
    
    /// <summary>
    /// The S57ColourValue object is used for storing a colour type and a collection of
    /// colours for each of the different colour types. In particular the different colour
    /// types are DAY, DUSK, NIGHT or NODATA.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F610-7CB6-11E1-8889-0024E84637BE")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class S57ColourValueClass : IS57ColourValue, S57ColourValue {
        
        /// <summary>
        /// Construct a colour value
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Construct([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57Colour pColour, uint rgbDay, uint rgbTwilight, uint rgbNight);
        
        /// <summary>
        /// Return the memory location of the underlying C++ object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
    }
    
    /// <summary>
    /// This interface is a generic collection of S57Colour Value objects, one for each
    /// colour type.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F60E-7CB6-11E1-8889-0024E84637BE")]
    public class S57ColourValuesClass : IS57ColourValues, S57ColourValues, System.Collections.IEnumerable {
        
        /// <summary>
        /// Returns the enumerator for the collection
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalCookie="", MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d" +
            "50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Adds a new S-57 colour and RGB value to this collection
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57ColourValue colourValue);
        
        /// <summary>
        /// Removes a colour from the collection based on
        /// its index numerical position in the collection.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Remove([System.Runtime.InteropServices.In()] int nIndex);
        
        /// <summary>
        /// Clears the collection ready for fresh values.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Return the memory location of the underlying C++ object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
    }
    
    /// <summary>
    /// This interface is used as a coolection of S57DepthPoint objects.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F670-7CB6-11E1-8889-0024E84637BE")]
    public class S57DepthPointsClass : IS57DepthPoints, S57DepthPoints, System.Collections.IEnumerable {
        
        /// <summary>
        /// Returns the default enumerator to use with "for each..." loops, and allows
        /// enumeration over the objects.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalCookie="", MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d" +
            "50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// This interface can be used to prepare a customised viewing display of S-57. A
    /// default setting is created for each new S57Manager.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F609-7CB6-11E1-8889-0024E84637BE")]
    public class S57DisplaySettingsClass : IS57DisplaySettings, S57DisplaySettings, System.ICloneable {
        
        /// <summary>
        /// Returns whether text category is currently displayed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        public virtual extern bool get_TextGroup([System.Runtime.InteropServices.In()] int ID);
        
        /// <summary>
        /// Sets whether text category is currently displayed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        public virtual extern void set_TextGroup([System.Runtime.InteropServices.In()] int ID, [System.Runtime.InteropServices.In()] bool pVal);
        
        /// <summary>
        /// Allows clients to set a range of viewing group on and off in a single operation
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void SetViewingGroupRange([System.Runtime.InteropServices.In()] int start, [System.Runtime.InteropServices.In()] int End, [System.Runtime.InteropServices.In()] bool bShow);
        
        /// <summary>
        /// Sets SCAMIN value for the given S57ObjectClass.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        public virtual extern void SetScaminForObjectClass([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57ObjectClass cr, [System.Runtime.InteropServices.In()] int scamin);
        
        /// <summary>
        /// Returns SCAMIN value for the given S57ObjectClass.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        public virtual extern int ScaminForObjectClass([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57ObjectClass cr);
        
        /// <summary>
        /// Makes an identical copy of this object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern S57DisplaySettings Copy();
        
        /// <summary>
        /// Merges the internal this display settings with XML provided.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(35)]
        public virtual extern void MergeXML([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string XML);
        
        /// <summary>
        /// Return the memory location of the underlying C++ object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(41)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
        
        /// <summary>
        /// Clone implements System.ICloneable and has no DispId of its own. Its result is
        /// marshalled as a VARIANT (UnmanagedType.Struct) and typed as object, so callers must cast
        /// it. Copy, under DispId 31, returns the typed S57DisplaySettings interface directly.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object Clone();

        [System.Runtime.InteropServices.DispIdAttribute(100)]
        public virtual extern bool get_ViewingGroup(int ID);

        [System.Runtime.InteropServices.DispIdAttribute(101)]
        public virtual extern void set_ViewingGroup(int ID, bool pVal);

        [System.Runtime.InteropServices.DispIdAttribute(102)]
        public virtual extern int NumDepthZones { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(103)]
        public virtual extern double VeryShallowContourMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(104)]
        public virtual extern double ShallowContourMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(105)]
        public virtual extern double SlightlyShallowContourMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(106)]
        public virtual extern double SafetyContourMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(107)]
        public virtual extern double SlightlyDeepContourMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(108)]
        public virtual extern double DeepContourMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(109)]
        public virtual extern double VeryDeepContourMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(110)]
        public virtual extern double SafetyDepthMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(111)]
        public virtual extern double CompilationScaleZoomFactor { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(112)]
        public virtual extern S57DisplayImprovements ImprovementsLevel { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(113)]
        public virtual extern S57DepthDisplayUnits DepthDisplayUnits { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(114)]
        public virtual extern bool DeclutterText { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(115)]
        public virtual extern bool DeclutterSoundings { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(116)]
        public virtual extern bool TwoColourShadingForDepthZones { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(117)]
        public virtual extern bool OverscaleIndicator { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(118)]
        public virtual extern bool this[S52Classes displayClass] { get; set; }
    }
    
    /// <summary>
    /// This interface is the main control within this toolkit for interpreting and displaying
    /// S-57 Cells and S-57 Products.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("ENCX._IS57DrawEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.GuidAttribute("CB25F608-7CB6-11E1-8889-0024E84637BE")]
    public class S57DrawClass : IS57Draw, S57Draw, _IS57DrawEvents_Event {
        public virtual extern event _IS57DrawEvents_OnDrawLayerEventHandler OnDrawLayer;

        
        /// <summary>
        /// Binds this draw object to an S57Manager passed as a COM interface. A VPFManager is bound
        /// through the separate SetVPFManager method under DispId 37, so the two managers use
        /// different entry points.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void SetManager([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57Manager pMgr);
        
        /// <summary>
        /// Draws the current setting to the device context provided.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Draw([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_HANDLE")] int lHDC);
        
        /// <summary>
        /// Allows the current display scale (1:100,000) and centre to be set.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void SetDisplayScale([System.Runtime.InteropServices.In()] int nDisplayScale, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] PixelPoint ipPixelPt);
        
        /// <summary>
        /// Returns a scale change that will make the display an integral number of
        /// pixels which is as close as possible to the original display.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern void CalculateNewDisplayScale(out bool pbAllowed, out int pnScaleOut, [System.Runtime.InteropServices.In()] int nScaleOld, [System.Runtime.InteropServices.In()] int nChange, [System.Runtime.InteropServices.In()] int nSmallestChangeAllowed);
        
        /// <summary>
        /// Allows the application to be called back before and/or after S-57 layers are drawn,
        /// so it can draw its own lines or fill areas between layers.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        public virtual extern void SetDrawLayerCallback([System.Runtime.InteropServices.In()] S57CallBackDrawAction callBackDrawAction, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57ProductAndUsage iproductAndUsage, [System.Runtime.InteropServices.In()] byte Layer);
        
        /// <summary>
        /// Allows an object to request that the display is centred around the geographic
        /// point provided, for example the current GPS position.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern bool SetPosition([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] GeoPoint geoPt, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] PixelPoint pixelPt);
        
        /// <summary>
        /// Positions the display at the centre of the Rect provided and attempts to draw
        /// the S-57 cell at the largest possible scale that will draw past the four edges of
        /// the Rect.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        public virtual extern bool SetPositionAndScale([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] GeoRect GeoRect);
        
        /// <summary>
        /// Rotates the display.  This functionality is experimental.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern bool SetDirectionOfUp([System.Runtime.InteropServices.In()] double Degrees, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] PixelPoint ipPixelPt);
        
        /// <summary>
        /// Returns all the features that are under the point specified by pixel
        /// coordinates provided.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern S57DrawnFeatures FeaturesAtPoint([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] PixelPoint pixelPt);
        
        /// <summary>
        /// Takes two integers, cx and cy, with no return value, so the call reports no success or
        /// failure through its result.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        public virtual extern void AdjustAreaSymbolOffsets([System.Runtime.InteropServices.In()] int cx, [System.Runtime.InteropServices.In()] int cy);
        
        /// <summary>
        /// Counterpart of SetPositionAndScale that takes the same GeoRect argument and returns a
        /// bool. It is marked FRestricted in the type library, so type library browsers and macro
        /// languages are meant to hide it even though it is public here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        public virtual extern bool SetPositionAndScaleExact([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] GeoRect GeoRect);
        
        /// <summary>
        /// Returns the size of the drawing area.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern PixelSize GetSize();
        
        /// <summary>
        /// Sets Size of the drawing area.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        public virtual extern void SetSize([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] PixelSize sz);
        
        /// <summary>
        /// The bool result and the depth are separate: the depth is returned through an out
        /// parameter, so C# callers must pass an out variable. Read the returned bool alongside
        /// depthInMetres rather than using the depth on its own. The point is given in pixel
        /// coordinates, like FeaturesAtPoint.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        public virtual extern bool DepthAtPoint([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] PixelPoint pixelPt, out double depthInMetres);
        
        /// <summary>
        /// Redraws the display, highlighting the feature specified.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        public virtual extern void HighlightFeature([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57FeatureIdentifier FeatureID, [System.Runtime.InteropServices.In()] bool bClear);
        
        /// <summary>
        /// Redraws the display, highlighting the sounding specified.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        public virtual extern void HighlightSounding([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] S57FeatureIdentifier FeatureID, [System.Runtime.InteropServices.In()] double depthMetres, [System.Runtime.InteropServices.In()] bool bClear);
        
        /// <summary>
        /// Return the memory location of the underlying C++ object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(35)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
        
        /// <summary>
        /// Assigns the cell data and object library to be used by this Draw class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(37)]
        public virtual extern void SetVPFManager([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] VPFManager pMgr);
        
        /// <summary>
        /// Returns all the features that are under the point
        /// specified by pixel coordinates provided in XML.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(38)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string VPFFeaturesAtPoint([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] PixelPoint pixelPt);
        
        /// <summary>
        /// Return all the coverages there are under the pixel point provided.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(39)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string VPFCoveragesAtPoint([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] PixelPoint pixelPt);

        [System.Runtime.InteropServices.DispIdAttribute(100)]
        public virtual extern S57DisplaySettings DisplaySettings { get; }

        [System.Runtime.InteropServices.DispIdAttribute(101)]
        public virtual extern GridDisplaySettings GridDisplaySettings { get; }

        [System.Runtime.InteropServices.DispIdAttribute(102)]
        public virtual extern WVSDisplaySettings WVSDisplaySettings { get; }

        [System.Runtime.InteropServices.DispIdAttribute(103)]
        public virtual extern DisplayPalette DisplayPalette { get; }

        [System.Runtime.InteropServices.DispIdAttribute(104)]
        public virtual extern uint BackgroundColour { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(105)]
        public virtual extern double PixelSizeMetres { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(106)]
        public virtual extern int DisplayScale { get; }

        [System.Runtime.InteropServices.DispIdAttribute(107)]
        public virtual extern GeoPix GeoPix { get; }

        [System.Runtime.InteropServices.DispIdAttribute(108)]
        public virtual extern GeoPoint PositionOfCentre { get; }

        [System.Runtime.InteropServices.DispIdAttribute(109)]
        public virtual extern S57Projection ProjectionType { get; set; }

        [System.Runtime.InteropServices.DispIdAttribute(110)]
        public virtual extern VPFDisplaySettings VPFDisplaySettings { get; }
    }
}
