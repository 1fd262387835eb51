/*
 * Wraps a creatable COM object that bundles the settings S57ManagerClass.OpenSenc2 takes: a SENC
 * path, a read-only flag and colour values. Each setting is a read-write property, so the object
 * is filled in before it is passed.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F60F-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57ManagerInitialisationDataClass : IS57ManagerInitialisationData, S57ManagerInitialisationData {
        
        /// <summary>
        /// It is restricted and hidden from scripting clients, and it returns a raw ULONG_PTR-typed
        /// value.
        /// </summary>
        [DispId(6)]
        [TypeLibFunc((System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern string SencPath { get; set; }

        [DispId(101)]
        public virtual extern bool ReadOnly { get; set; }

        [DispId(102)]
        public virtual extern S57ColourValues ColourValues { get; set; }
    }
}
