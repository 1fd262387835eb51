/*
 * Dual COM interface of the ENC manager: it installs permits, transmittals, cell files or selected
 * cells, downloads from an ENCProvider, deletes cells, manages a SENC folder and stores tagged
 * metadata strings. The signatures chain for selected-cell work: EnumCells returns an ICells
 * collection for a transmittal path, the caller adds chosen names to a CellsForUpdateClass, and
 * that object goes to InstallCells or DeleteCells. Every string parameter is marshaled as a BSTR,
 * and the DispIds must match the COM type library because late-bound calls dispatch by them.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ManageENC
{
	/// <summary>
	/// DefaultMember together with DispId 0 on Busy makes Busy the value that late-bound callers
	/// read when they use the object itself as a value.
	/// </summary>
	[Guid("86FDD526-11DB-4C8E-A1F6-78B9159BFEE9"), TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual), DefaultMember("Busy")]
    [ComImport]
	public interface IManager
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
		void InstallPermit([In, MarshalAs(UnmanagedType.BStr)] string sPermitPath);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
		void InstallTransmittal([In, MarshalAs(UnmanagedType.BStr)] string sPath);
		/// <summary>
		/// bCommercial uses the default COM marshaling for bool, a VARIANT_BOOL.
		/// </summary>
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void InstallCellFile([In, MarshalAs(UnmanagedType.BStr)] string sCellFilePath, [In] bool bCommercial);
		[return: MarshalAs(UnmanagedType.Interface)]
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		ICells EnumCells([In, MarshalAs(UnmanagedType.BStr)] string sTransmittalPath);
		/// <summary>
		/// pCells is typed as the coclass interface CellsForUpdate, so a CellsForUpdateClass
		/// instance can be passed directly.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
		void InstallCells([In, MarshalAs(UnmanagedType.BStr)] string sTransmittalPath, [In, MarshalAs(UnmanagedType.Interface)] CellsForUpdate pCells);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
		void Stop();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
		bool IsValidSencFolder([In, MarshalAs(UnmanagedType.BStr)] string sPath);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
		void CreateSencFolder([In, MarshalAs(UnmanagedType.BStr)] string sPath);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
		void MetaDataToStore([In, MarshalAs(UnmanagedType.BStr)] string tag, [In, MarshalAs(UnmanagedType.BStr)] string metadata);
		[return: MarshalAs(UnmanagedType.BStr)]
		[DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		string ReadMetaData([In, MarshalAs(UnmanagedType.BStr)] string tag);
		[DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Poke();
		[DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void RefreshDirectory();
		/// <summary>
		/// The provider crosses as its integer value, so the numbers in ENCProvider must match the
		/// server's.
		/// </summary>
		[DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void DownloadAndInstall([In] ManageENC.ENCProvider provider);
		[DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void DeleteCells([In, MarshalAs(UnmanagedType.Interface)] CellsForUpdate pCells);
		/// <summary>
		/// True while an installation started by one of the methods above is still running.
		/// </summary>
		bool Busy { [DispId(0)] get; }
	}


}
