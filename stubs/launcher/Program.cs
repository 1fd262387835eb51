// The launcher: registers the chart library's stand-in for every [ComImport] class of the two
// interop assemblies, as the Windows registry would, then runs the given program in a domain of its
// own, so that it reads its own PROGRAM.exe.config.
//   mono bin/launcher.exe bin/PROGRAM.exe [arguments]
using System;
using System.IO;
using System.Linq;

namespace Launcher
{
    static class Program
    {
        [STAThread]
        static int Main(string[] args)
        {
            if (args.Length == 0)
            {
                Console.Error.WriteLine("usage: launcher.exe PROGRAM.exe [arguments]");
                return 2;
            }
            string exe = Path.GetFullPath(args[0]);
            var setup = new AppDomainSetup { ApplicationBase = Path.GetDirectoryName(exe), ConfigurationFile = exe + ".config" };
            var domain = AppDomain.CreateDomain(Path.GetFileNameWithoutExtension(exe), null, setup);
            domain.DoCallBack(EncXCOM.Activation.Register);
            return domain.ExecuteAssembly(exe, args.Skip(1).ToArray());
        }
    }
}
