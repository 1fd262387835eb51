using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ManageENC
{
	/// <summary>
	/// Pure dispatch interface: the COM side raises events by DispId through IDispatch, so ids 1 to
	/// 3 must not change.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("758C5A31-6A01-48CA-8C93-055A8BFEADBC"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport]
	public interface _IManagerEvents
	{
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void OnMessage([MarshalAs(UnmanagedType.BStr)] string sInfo);
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void OnProgress(int nProgress, int nOverall, [MarshalAs(UnmanagedType.BStr)] string sDescription);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
		void OnFinished();
	}
	
	/// <summary>
	/// These delegates mirror the event signatures and are hidden from COM. Embedded interop
	/// types bind by the library GUID and name, so both must match the COM type library exactly.
	/// String arguments arrive as COM BSTRs.
	/// </summary>
	[ComVisible(false)]
	public delegate void _IManagerEvents_OnFinishedEventHandler();
	
	[ComVisible(false)]
	public delegate void _IManagerEvents_OnMessageEventHandler([MarshalAs(UnmanagedType.BStr)] string sInfo);
	
	[ComVisible(false)]
	public delegate void _IManagerEvents_OnProgressEventHandler(int nProgress, int nOverall, [MarshalAs(UnmanagedType.BStr)] string sDescription);
}
