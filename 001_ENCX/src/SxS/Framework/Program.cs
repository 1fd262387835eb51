using ENCX;
using System;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;

namespace SxS.Framework {
    internal static class Program {
        [STAThread]
        private static void Main() {
            // The in-process library is loaded when the first ENCX object is created; exit when
            // neither the 32-bit nor the 64-bit support library is then loaded in this process.
            var library = new Library();
            if (!Process.GetCurrentProcess().Modules.Cast<ProcessModule>().Any(m => m.ModuleName.Equals("EncXCOM.dll", StringComparison.OrdinalIgnoreCase) || m.ModuleName.Equals("ENCX64.dll", StringComparison.OrdinalIgnoreCase))) {
                Console.WriteLine("ENCX module is missing");
                return;
            }

            library.OnDongleChange += () => {
                Console.WriteLine("Dongle state {0}", library.Dongle.State);
                if (library.Dongle.State == DongleState.DS_Active) {
                    Console.WriteLine("Dongle {0}", library.Dongle.DeviceName);
                    // Ends Application.Run on the first change that reports an active key.
                    Application.ExitThread();
                }
            };
            // Poll the devices once before enabling the observer, so the check below sees the
            // current state.
            library.Dongle.CheckDevices();
            library.EnableObserver();
            if (library.Dongle.State != DongleState.DS_Active) {
                // Fires at the first idle of the message loop, so it ends the run as soon as
                // queued messages are processed.
                Application.Idle += (sender, e) => {
                    Console.WriteLine("No active dongle found");
                    Application.ExitThread();
                };
            }
            Application.Run();
        }
    }
}
