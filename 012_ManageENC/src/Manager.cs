using System.Runtime.InteropServices;

namespace ManageENC
{
	/// <summary>
	/// The coclass interfaces: CoClass lets callers write new Manager() for new ManagerClass().
	/// </summary>
	[ComImport, Guid("86FDD526-11DB-4C8E-A1F6-78B9159BFEE9"), CoClass(typeof(ManagerClass))]
	public interface Manager : IManager, _IManagerEvents_Event
	{
	}

	[ComImport, Guid("B4CB8E0E-7A57-4FBA-AB6A-5C2B83186EF2"), CoClass(typeof(CellsForUpdateClass))]
	public interface CellsForUpdate : ICellsForUpdate
	{
	}

	[ComEventInterface(typeof(_IManagerEvents), typeof(_IManagerEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
	public interface _IManagerEvents_Event
	{
		event _IManagerEvents_OnMessageEventHandler OnMessage;
		event _IManagerEvents_OnProgressEventHandler OnProgress;
		event _IManagerEvents_OnFinishedEventHandler OnFinished;
	}

	/// <summary>
	/// The events of _IManagerEvents_Event, handed on to the provider's add_ and remove_ methods.
	/// </summary>
	partial class _IManagerEvents_EventProvider
	{
		event _IManagerEvents_OnMessageEventHandler _IManagerEvents_Event.OnMessage
		{
			add { add_OnMessage(value); }
			remove { remove_OnMessage(value); }
		}

		event _IManagerEvents_OnProgressEventHandler _IManagerEvents_Event.OnProgress
		{
			add { add_OnProgress(value); }
			remove { remove_OnProgress(value); }
		}

		event _IManagerEvents_OnFinishedEventHandler _IManagerEvents_Event.OnFinished
		{
			add { add_OnFinished(value); }
			remove { remove_OnFinished(value); }
		}
	}
}
