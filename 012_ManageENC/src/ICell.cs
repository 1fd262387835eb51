/*
 * Read-only dual COM interface for one cell in an ICells collection, with its Name, an integer
 * NavPurpose and a string NavPurposeString; each getter is a call into the COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ManageENC
{
	[Guid("5BE0FE97-E42A-463A-80E0-FFEED75ACB88")]
    [TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    [ComImport]
	public interface ICell
	{
		[DispId(1)]
		string Name
		{
			// The BStr return marshaling turns the COM string into a .NET string and frees the
			// BSTR.
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}

		[DispId(2)]
		int NavPurpose
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			get;
		}

		[DispId(3)]
		string NavPurposeString
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
	}


}
