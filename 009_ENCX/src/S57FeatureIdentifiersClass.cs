/*
 * Wraps a creatable COM list of feature identifiers that .NET code fills with Add and walks with
 * foreach. S57FeatureQueryClass takes such a list in SetFeatureFilter and returns one from
 * Results, so the same type carries both query input and output.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F605-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57FeatureIdentifiersClass : IS57FeatureIdentifiers, S57FeatureIdentifiers, System.Collections.IEnumerable {
        
        /// <summary>
        /// Dispatch ID -4 is the COM new-enumerator slot, and the custom marshaler turns the
        /// returned IEnumVARIANT into an IEnumerator.
        /// </summary>
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3" +
            "a")]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        
        [DispId(2)]
        public virtual extern void Add([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifier FeatureID);
        
        /// <summary>
        /// Remove takes a position in the list, not an identifier.
        /// </summary>
        [DispId(3)]
        public virtual extern void Remove([In()] int nIndex);
        
        [DispId(4)]
        public virtual extern void Clear();
        
        /// <summary>
        /// It is restricted and hidden from scripting clients, and it returns a raw value typed
        /// ULONG_PTR in the type library.
        /// </summary>
        [DispId(5)]
        [TypeLibFunc((System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
    }
}
