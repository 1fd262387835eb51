namespace ManageENC
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Embedded interop types bind by this library GUID and name, so both must match the COM type
    /// library exactly. String arguments arrive as COM BSTRs.
    /// </summary>
    [TypeIdentifier("149558F3-167A-4A68-8B7A-E53933BAA445", "ManageENC._IManagerEvents_OnFinishedEventHandler")]
    public delegate void _IManagerEvents_OnFinishedEventHandler();

    [TypeIdentifier("149558F3-167A-4A68-8B7A-E53933BAA445", "ManageENC._IManagerEvents_OnMessageEventHandler")]
    public delegate void _IManagerEvents_OnMessageEventHandler([MarshalAs(UnmanagedType.BStr)] string sInfo);

    [TypeIdentifier("149558F3-167A-4A68-8B7A-E53933BAA445", "ManageENC._IManagerEvents_OnProgressEventHandler")]
    public delegate void _IManagerEvents_OnProgressEventHandler(int nProgress, int nOverall, [MarshalAs(UnmanagedType.BStr)] string sDescription);
}
