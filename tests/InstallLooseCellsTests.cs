/*
 * Runs the InstallLooseCells program on loose cell files copied into a fresh temporary folder and
 * checks the SENC it builds. Install starts the program in an application domain of its own, with
 * a configuration whose SencPath points into that folder; it registers the chart library's classes
 * there first and routes the program's console output into the shared writer. Setup makes a new
 * folder for each test, and teardown deletes it with everything inside.
 */
using System;
using System.IO;
using System.Linq;
using NUnit.Framework;

namespace Tests
{
    /// <summary>002: loose cell files installed into a SENC through the installer.</summary>
    public class InstallLooseCellsTests
    {
        /// <summary>
        /// Temporary root for one test; the SENC, the loose copies and the config all go under it.
        /// </summary>
        string temp;

        [SetUp]
        public void MakeTemp() => Directory.CreateDirectory(temp = Path.Combine(Path.GetTempPath(), "loose-" + Guid.NewGuid()));

        [TearDown]
        public void RemoveTemp() => Directory.Delete(temp, true);

        string Senc => Path.Combine(temp, "senc");
        /// <summary>
        /// NUnit makes one instance per test by default, so this writer collects only one test's
        /// installer output, across the domain boundary.
        /// </summary>
        readonly StringWriter output = new StringWriter();

        /// <summary>Runs the program as the launcher does, with SencPath at a SENC of its own; its output goes to output.</summary>
        string Install(string folder)
        {
            string senc = Senc, config = Path.Combine(temp, "installer.config");
            File.WriteAllText(config, "<configuration><appSettings><add key=\"SencPath\" value=\"" + senc + "\" /></appSettings></configuration>");
            string bin = Path.GetDirectoryName(typeof(InstallLooseCellsTests).Assembly.Location);
            // ApplicationBase is the test binaries' folder, where InstallLooseCells.exe is run
            // from.
            var domain = AppDomain.CreateDomain("installer", null, new AppDomainSetup { ApplicationBase = bin, ConfigurationFile = config });
            try
            {
                // Registration runs inside the new domain, before the program creates any
                // chart-library object there.
                domain.DoCallBack(EncXCOM.Activation.Register);
                // StringWriter derives from TextWriter, a MarshalByRefObject, so the new domain
                // gets a proxy and its writes land in this domain's writer.
                domain.SetData("output", output);
                domain.DoCallBack(() => Console.SetOut((TextWriter)AppDomain.CurrentDomain.GetData("output")));
                // ExecuteAssembly returns when the program's Main ends, and the finally unloads
                // the domain even if it throws.
                domain.ExecuteAssembly(Path.Combine(bin, "InstallLooseCells.exe"), new[] { folder });
            }
            finally { AppDomain.Unload(domain); }
            return senc;
        }

        static void Copy(string from, string to)
        {
            // Directories are made first so that each file's folder exists; every path is mapped
            // by replacing the source root with the destination.
            foreach (var dir in Directory.GetDirectories(from, "*", SearchOption.AllDirectories))
                Directory.CreateDirectory(dir.Replace(from, to));
            foreach (var file in Directory.GetFiles(from, "*", SearchOption.AllDirectories))
                File.Copy(file, file.Replace(from, to));
        }

        [Test]
        public void InstallsTheBaseCellThenItsUpdateIntoTheSenc()
        {
            string loose = Path.Combine(temp, "loose");
            Copy(Path.GetFullPath("stubs/data/loose_cells"), loose);
            string senc = Install(loose);

            // The base cell and its update together leave one file: the base cell, now at update 1
            // with features 4001 and 4003.
            Assert.That(Directory.GetFiles(senc).Select(Path.GetFileName), Is.EquivalentTo(new[] { "GB5HUMB2.000" }));
            var cell = EncXCOM.Cell.Read(Path.Combine(senc, "GB5HUMB2.000"));
            Assert.That(cell.Update, Is.EqualTo(1));
            Assert.That(cell.Features.Select(f => f.Fidn), Is.EquivalentTo(new[] { 4001, 4003 }));
            ENCX.S57Manager manager = new ENCX.S57ManagerClass();
            manager.OpenSenc(new ENCX.LibraryClass(), senc);
            ENCX.GeoRect world = new ENCX.GeoRectClass();
            world.LatN = 90; world.LatS = -90; world.LonE = 180; world.LonW = -180;
            // A whole-world rectangle lists every installed cell, which must be only GB5HUMB2.
            ENCX.S57CellIdentifiers cells = manager.Cells(manager.InstalledProducts, world);
            Assert.That(cells.Cast<ENCX.S57CellIdentifier>().Select(c => c.CellName), Is.EqualTo(new[] { "GB5HUMB2" }));
        }

        [Test]
        public void ACorruptInstalledBaseCellIsReportedAndTheRestInstalled()
        {
            string loose = Path.Combine(temp, "loose");
            Copy(Path.GetFullPath("stubs/data/loose_cells"), loose);
            // The update is renamed to another cell, whose installed base file below is not a
            // cell.
            string update = File.ReadAllText("stubs/data/loose_cells/ENC_ROOT/GB5HUMB2/GB5HUMB2.001").Replace("GB5HUMB2", "GB6TEST1");
            File.WriteAllText(Path.Combine(loose, "GB6TEST1.001"), update); // before GB5HUMB2.001, which is in a subfolder
            Directory.CreateDirectory(Senc);
            File.WriteAllText(Path.Combine(Senc, "GB6TEST1.000"), "not a cell");
            Install(loose);
            // The failure is reported with the base file's line error, and installation goes on to
            // bring GB5HUMB2 to update 1.
            StringAssert.Contains("GB6TEST1.001 could not be installed: GB6TEST1.000 line 1 is not a cell line", output.ToString());
            Assert.That(EncXCOM.Cell.Read(Path.Combine(Senc, "GB5HUMB2.000")).Update, Is.EqualTo(1));
        }

        [Test]
        public void AnUpdateWithoutItsBaseCellIsNotInstalled()
        {
            File.Copy("stubs/data/loose_cells/ENC_ROOT/GB5HUMB2/GB5HUMB2.001", Path.Combine(temp, "GB5HUMB2.001"));
            string senc = Install(temp);
            // The SENC folder may never be created, and that counts as empty.
            Assert.That(Directory.Exists(senc) ? Directory.GetFiles(senc) : new string[0], Is.Empty);
        }

        /// <summary>
        /// Only exactly three digits pass: 000 does, while a sign, letters or a fourth digit fail.
        /// </summary>
        [TestCase("GB5HUMB2.000", true)]
        [TestCase("GB5HUMB2.-12", false)]
        [TestCase("GB5HUMB2.abc", false)]
        [TestCase("GB5HUMB2.1000", false)]
        public void ACellFileHasAThreeDigitExtension(string name, bool isCell)
        {
            var type = Program.Type("InstallLooseCells.Program, InstallLooseCells");
            Assert.That(Program.Call(type, "LooksLikeACellFile", new FileInfo(name)), Is.EqualTo(isCell));
        }

        [Test]
        public void AMissingFolderIsReported()
        {
            var type = Program.Type("InstallLooseCells.Program, InstallLooseCells");
            // The cast keeps the string array as the single argument to Main instead of spreading
            // it; the message ends with a single newline.
            string output = Program.Output(() => Program.Call(type, "Main", (object)new[] { Path.Combine(temp, "nowhere") }));
            Assert.That(output, Is.EqualTo("Folder not found: " + Path.Combine(temp, "nowhere") + "\n"));
        }
    }
}
