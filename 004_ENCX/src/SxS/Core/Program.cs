/*
 * Exits early unless an ENCX module is loaded in the process. Otherwise it creates a Library,
 * subscribes to its dongle-change event and checks the dongle state once, printing the device name
 * when the dongle is active.
 */
using ENCX;
using System;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;

namespace SxS.Core
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            ApplicationConfiguration.Initialize();

            var encxModule = Process.GetCurrentProcess()
                .Modules
                .Cast<ProcessModule>()
                .FirstOrDefault(m =>
                    m.ModuleName.Equals("EncXCOM.dll", StringComparison.OrdinalIgnoreCase) ||
                    m.ModuleName.Equals("ENCX64.dll", StringComparison.OrdinalIgnoreCase));

            // Without a matching module, no Library is created.
            if (encxModule == null) return;

            var library = new Library();

            // Any change event is reported as no active dongle, whatever the new state.
            library.OnDongleChange += () =>
            {
                Console.WriteLine("No active dongle found");
                Application.ExitThread();
            };

            Action checkDongle = () =>
            {
                Console.WriteLine("Dongle state {0}", library.Dongle.State);
                if (library.Dongle.State == DongleState.DS_Active)
                {
                    Console.WriteLine("Dongle {0}", library.Dongle.DeviceName);
                    Application.ExitThread();
                }
            };

            checkDongle();
        }
    }
}
