/*
 * Wraps a creatable COM object that identifies one feature by agency, FIDN, FIDS and a cell
 * identifier. Construct and ConstructEx take these parts directly, and FromString takes them as
 * text. The read-only properties expose the same parts, and ToString and ToStringEx give text
 * back.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F604-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57FeatureIdentifierClass : IS57FeatureIdentifier, S57FeatureIdentifier {
        
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ToString();
        
        [DispId(6)]
        public virtual extern void Construct([In()] short Agency, [In()] int FIDN, [In()] short FIDS, [In()][MarshalAs(UnmanagedType.Interface)] S57CellIdentifier piCellID);
        
        [DispId(7)]
        public virtual extern void FromString([In()][MarshalAs(UnmanagedType.BStr)] string val);
        
        /// <summary>
        /// It is restricted and hidden, so scripting clients do not see it, and it returns a raw
        /// value that the type library types as ULONG_PTR.
        /// </summary>
        [DispId(9)]
        [TypeLibFunc((System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();
        
        /// <summary>
        /// Takes the same parts as Construct, plus an extra index argument.
        /// </summary>
        [DispId(10)]
        public virtual extern void ConstructEx([In()] short Agency, [In()] int FIDN, [In()] short FIDS, [In()][MarshalAs(UnmanagedType.Interface)] S57CellIdentifier piCellID, [In()] int index);
        
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ToStringEx();

        /// <summary>
        /// Agency, FIDN and FIDS are get-only here, so through this wrapper an identifier changes
        /// only by calling Construct, ConstructEx or FromString.
        /// </summary>
        [DispId(100)]
        public virtual extern short Agency { get; }

        [DispId(101)]
        public virtual extern int FIDN { get; }

        [DispId(102)]
        public virtual extern short FIDS { get; }

        [DispId(103)]
        public virtual extern S57CellIdentifier CellIdentifier { get; }
    }
}
