// Stand-in for the chart library's Library, Dongle and DongleObserver objects. The dongle is the
// licence key: no device can be found here, so it always reports DS_NotFound with no device name,
// and nothing can set it otherwise. Its state never changes, so no dongle event is raised.
using System;
using System.IO;
using ENCX;

namespace EncXCOM
{
    public class Library
    {
        string dfsFileName = "";
        public readonly Event OnDongleChange = new Event();

        public Dongle Dongle { get; } = new Dongle();
        public bool ValidDFSFile => dfsFileName.Length > 0 && File.Exists(dfsFileName);

        public void Construct(string oemKey, string dfsFileName)
        {
            this.dfsFileName = dfsFileName ?? "";
        }

        /// <summary>Starts watching the dongle; it never changes here, so no change is reported.</summary>
        public void EnableObserver()
        {
        }

        public void add_OnDongleChange(Delegate handler) => OnDongleChange.Add(handler);
        public void remove_OnDongleChange(Delegate handler) => OnDongleChange.Remove(handler);
    }

    public class Dongle
    {
        public DongleState State => DongleState.DS_NotFound;
        public string DeviceName => "";
        public int SerialNumber => 0;

        /// <summary>Looks for key devices; there are none on this machine.</summary>
        public void CheckDevices()
        {
        }
    }

    public class DongleObserver
    {
        public readonly Event OnDongleChangeEvt = new Event();

        /// <summary>Watches the dongle; its state never changes here, so no change is reported.</summary>
        public void Register(Dongle dongle)
        {
        }

        public void add_OnDongleChangeEvt(Delegate handler) => OnDongleChangeEvt.Add(handler);
        public void remove_OnDongleChangeEvt(Delegate handler) => OnDongleChangeEvt.Remove(handler);
    }
}
