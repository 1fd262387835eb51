/*
 * Read-only COM collection of ICell objects, as returned by IManager.EnumCells, that callers can
 * use by index, by Count or with foreach.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ManageENC
{
	[TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual), Guid("8BD32AFB-83F5-49AD-A88C-28C0A7F0A615")]
    [ComImport]
	public interface ICells : IEnumerable
	{
		/// <summary>
		/// The index is marshaled as a VARIANT, so any value the COM side understands can be
		/// passed, and DispId 0 makes this the default member for late-bound callers.
		/// </summary>
		[DispId(0)]
		ICell this[[In, MarshalAs(UnmanagedType.Struct)] object vtIndex]
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0)]
			[return: MarshalAs(UnmanagedType.Interface)]
			get;
		}

		[DispId(1)]
		int Count
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			get;
		}

        /// <summary>
        /// DispId -4 is the standard enumerator slot, and the custom marshaler wraps the returned
        /// IEnumVARIANT as an IEnumerator, which lets foreach walk the cells; FRestricted hides it
        /// from scripting callers.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(-4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
	}


}
