/*
 * Wraps a creatable COM pair of an S57Product code and an intended-usage byte. Such pairs go into
 * an S57ProductAndUsages list, which S57ManagerClass.Cells takes.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F600-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57ProductAndUsageClass : IS57ProductAndUsage, S57ProductAndUsage {
        
        [DispId(3)]
        [TypeLibFunc((System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden))]
        [return: ComAliasName("ENCX.ULONG_PTR")]
        public virtual extern uint Address();

        [DispId(100)]
        public virtual extern S57Product Product { get; set; }

        /// <summary>
        /// IntendedUsage is a byte, so it holds values 0 to 255.
        /// </summary>
        [DispId(101)]
        public virtual extern byte IntendedUsage { get; set; }
    }
}
