/*
 * Runtime-callable wrapper for the COM class that collects cell names; each Add sends one name to
 * the COM object as a BSTR.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ManageENC
{
	[Guid("39C01F96-CDE1-482D-BD82-2A44BD50BA7F")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class CellsForUpdateClass : ICellsForUpdate, CellsForUpdate
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
		public virtual extern void Add([In, MarshalAs(UnmanagedType.BStr)] string sCellName);
	}


}
