/*
 * Checks what three sample programs report when no dongle is found: the console output of two
 * programs' Main, captured by Program.Output, and the monitoring form's label once the form is
 * shown. Each console line ends in a single newline.
 */
using System.Windows.Forms;
using NUnit.Framework;

namespace Tests
{
    /// <summary>001, 004 and 010: the dongle state through the stand-in, which never finds a key.</summary>
    public class DongleTests
    {
        [Test]
        public void FrameworkCheckReportsNoActiveDongle()
        {
            string output = Program.Output(() => Program.Call(Program.Type("SxS.Framework.Program, SxS.Framework"), "Main"));
            Assert.That(output, Is.EqualTo("No active dongle found\n"));
        }

        [Test]
        public void CoreCheckPrintsTheDongleState()
        {
            string output = Program.Output(() => Program.Call(Program.Type("SxS.Core.Program, SxS.Core"), "Main"));
            Assert.That(output, Is.EqualTo("Dongle state DS_NotFound\n"));
        }

        [Test]
        public void MonitoringWindowShowsNoDongleAfterLoad()
        {
            using (var form = (Form)System.Activator.CreateInstance(Program.Type("DotNetDongleMonitoring.Form1, DotNetDongleMonitoring"), true))
            {
                form.Show();
                // The label is read straight after Show, so it holds the text set while the form
                // loaded.
                Assert.That(Program.Field<Label>(form, "labDongleState").Text, Is.EqualTo("No Dongle found, please wait"));
            }
        }
    }
}
