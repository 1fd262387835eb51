/*
 * Dual COM interface, also implemented by CellsForUpdateClass, whose one method adds a cell name
 * to the set that IManager.InstallCells and DeleteCells receive.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ManageENC
{
	[TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual), Guid("B4CB8E0E-7A57-4FBA-AB6A-5C2B83186EF2")]
    [ComImport]
	public interface ICellsForUpdate
	{
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Add([In, MarshalAs(UnmanagedType.BStr)] string sCellName);
	}


}
