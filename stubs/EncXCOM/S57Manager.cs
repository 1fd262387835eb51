// Stand-in for the chart library's S57Manager: the SENC (the installed S-57 cells) opened from a
// folder. The user permit is computed from the dongle, so it fails without an active one.
using System;
using System.Runtime.InteropServices;
using ENCX;

namespace EncXCOM
{
    public class S57Manager
    {
        public Library Library { get; private set; }
        public string SencFolder { get; private set; }

        public void OpenSenc(Library library, string sencFolder)
        {
            Library = library;
            SencFolder = sencFolder;
        }

        public string UserPermit()
        {
            if (Library == null || Library.Dongle.State != DongleState.DS_Active)
                throw new COMException("The user permit needs an active dongle");
            throw new NotSupportedException("No dongle can be active here");
        }
    }
}
