/*
 * Runtime-callable wrapper class for the ENC manager COM object: creating it with new activates
 * the COM class registered under its Guid. Every extern member forwards through interop to that
 * object with the same signatures and DispIds as IManager. ClassInterface None means it exposes no
 * generated class interface of its own. ComSourceInterfaces names _IManagerEvents as its outgoing
 * interface, and the three events surface those callbacks so handlers can follow long operations
 * and their completion.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Reflection;

namespace ManageENC
{
	[DefaultMember("Busy"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("ManageENC._IManagerEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("D547F48B-7320-4457-B900-3DA5390D0B3F")]
	[ComImport]
    public class ManagerClass : IManager, Manager, _IManagerEvents_Event
	{
		/// <summary>
		/// Each event matches one _IManagerEvents callback by signature; the event provider in this
		/// assembly shows the connection-point registration done for each handler added.
		/// </summary>
		public virtual extern event _IManagerEvents_OnMessageEventHandler OnMessage;
		/// <summary>
		/// nProgress and nOverall arrive as the integers the COM side sends; this wrapper applies
		/// no scaling.
		/// </summary>
		public virtual extern event _IManagerEvents_OnProgressEventHandler OnProgress;
		public virtual extern event _IManagerEvents_OnFinishedEventHandler OnFinished;
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
		public virtual extern void InstallPermit([In, MarshalAs(UnmanagedType.BStr)] string sPermitPath);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
		public virtual extern void InstallTransmittal([In, MarshalAs(UnmanagedType.BStr)] string sPath);
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void InstallCellFile([In, MarshalAs(UnmanagedType.BStr)] string sCellFilePath, [In] bool bCommercial);
		/// <summary>
		/// The returned ICells is an interop wrapper; the COM collection stays alive until that
		/// wrapper is collected or released.
		/// </summary>
		[return: MarshalAs(UnmanagedType.Interface)]
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern ICells EnumCells([In, MarshalAs(UnmanagedType.BStr)] string sTransmittalPath);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
		public virtual extern void InstallCells([In, MarshalAs(UnmanagedType.BStr)] string sTransmittalPath, [In, MarshalAs(UnmanagedType.Interface)] CellsForUpdate pCells);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
		public virtual extern void Stop();
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern bool IsValidSencFolder([In, MarshalAs(UnmanagedType.BStr)] string sPath);
		[DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void CreateSencFolder([In, MarshalAs(UnmanagedType.BStr)] string sPath);
		[DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void MetaDataToStore([In, MarshalAs(UnmanagedType.BStr)] string tag, [In, MarshalAs(UnmanagedType.BStr)] string metadata);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string ReadMetaData([In, MarshalAs(UnmanagedType.BStr)] string tag);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
		public virtual extern void Poke();
		[DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void RefreshDirectory();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
		public virtual extern void DownloadAndInstall([In] ManageENC.ENCProvider provider);
		[DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void DeleteCells([In, MarshalAs(UnmanagedType.Interface)] CellsForUpdate pCells);
		/// <summary>
		/// Busy has DispId 0, the default member named in DefaultMember, so late-bound reads of the
		/// object itself yield this value.
		/// </summary>
		public virtual extern bool Busy { [DispId(0)] get; }
	}


}
