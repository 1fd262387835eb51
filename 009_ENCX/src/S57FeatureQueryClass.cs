/*
 * Wraps a creatable COM query over the features of one cell. Construct receives an S57Manager and
 * the cell identifier. SetAreaFilter takes a GeoRect, while SetFeatureFilter and SetObjectFilter
 * take lists with a bool flag. Results hands back an S57FeatureIdentifiers list.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("CB25F606-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57FeatureQueryClass : IS57FeatureQuery, S57FeatureQuery {
        
        [DispId(1)]
        public virtual extern void Construct([In()][MarshalAs(UnmanagedType.Interface)] S57Manager manager, [In()][MarshalAs(UnmanagedType.Interface)] S57CellIdentifier cellId);
        
        [DispId(2)]
        public virtual extern void SetAreaFilter([In()][MarshalAs(UnmanagedType.Interface)] GeoRect rect);
        
        /// <summary>
        /// The list passed here is of the same type that Results returns.
        /// </summary>
        [DispId(3)]
        public virtual extern void SetFeatureFilter([In()][MarshalAs(UnmanagedType.Interface)] S57FeatureIdentifiers featureIds, [In()] bool bInclude);
        
        [DispId(4)]
        public virtual extern void SetObjectFilter([In()][MarshalAs(UnmanagedType.Interface)] S57ObjectClassCollection ObjectClassCollection, [In()] bool bInclude);

        [DispId(100)]
        public virtual extern S57FeatureIdentifiers Results { get; }
    }
}
