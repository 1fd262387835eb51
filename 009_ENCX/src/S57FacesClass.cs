/*
 * Exposes a COM collection of faces to .NET as an IEnumerable, and the runtime forwards every call
 * to the COM object behind it.
 */
namespace ENCX {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [Guid("CB25F672-7CB6-11E1-8889-0024E84637BE")]
    [ComImport()]
    public class S57FacesClass : IS57Faces, S57Faces, System.Collections.IEnumerable {
        
        /// <summary>
        /// Dispatch ID -4 is the COM new-enumerator slot, and the marshaler adapts the returned
        /// IEnumVARIANT into an IEnumerator for foreach.
        /// </summary>
        [DispId(-4)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3" +
            "a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
}
