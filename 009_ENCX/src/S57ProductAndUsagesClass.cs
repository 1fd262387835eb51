/*
 * Wraps a creatable COM list of S57ProductAndUsage entries. S57ManagerClass.Cells takes one, and
 * S57ManagerClass.InstalledProducts returns one. Besides Add, Remove and Clear it offers
 * RestoreDefault, whose contents the COM object sets.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F601-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57ProductAndUsagesClass : IS57ProductAndUsages, S57ProductAndUsages, System.Collections.IEnumerable {
        
        /// <summary>
        /// Dispatch ID -4 is the COM new-enumerator slot, and the custom marshaler adapts the
        /// returned IEnumVARIANT so foreach works.
        /// </summary>
        [DispId(-4)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3" +
            "a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        
        [DispId(2)]
        public virtual extern void Add([In()][MarshalAs(UnmanagedType.Interface)] S57ProductAndUsage ProductAndUsage);
        
        /// <summary>
        /// Remove takes a position in the list, not a product pair.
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
        
        [DispId(6)]
        public virtual extern void RestoreDefault();
    }
}
