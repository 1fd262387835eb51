/*
 * Wraps a creatable COM object for one object class. Construct builds it from an acronym, and the
 * get-only Acronym and Description properties read it back. S57ManagerClass.ObjectClass returns
 * one for a feature, and S57ObjectClassCollectionClass gathers them into lists.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F602-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57ObjectClassClass : IS57ObjectClass, S57ObjectClass {
        
        [DispId(4)]
        public virtual extern void Construct([In()][MarshalAs(UnmanagedType.BStr)] string Acronym);
        
        /// <summary>
        /// Takes an S57Product code and returns a bool.
        /// </summary>
        [DispId(5)]
        public virtual extern bool IsInProduct([In()] S57Product Product);
        
        [DispId(6)]
        [TypeLibFunc((System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern string Acronym { get; }

        [DispId(101)]
        public virtual extern string Description { get; }
    }
}
