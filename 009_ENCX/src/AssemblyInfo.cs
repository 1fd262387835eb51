using System.Runtime.InteropServices;

// The type library this interop assembly was imported from; the [TypeIdentifier] copies of its
// types in other assemblies name the same library GUID.
[assembly: Guid("CB25F5F4-7CB6-11E1-8889-0024E84637BE")]
[assembly: ImportedFromTypeLib("ENCX")]
