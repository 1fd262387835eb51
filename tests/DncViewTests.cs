/*
 * Exercises the DNCView sample: its VPF coverage list, its coverage and zoom settings, and the
 * feature and coverage queries at a right-clicked point. Open shows the form, so its Load event
 * runs before a test reads anything. A right click records the point and opens a context menu;
 * RightClick closes that menu and calls the menu item's handler directly. The query results appear
 * as XML-like text in the text boxes of the form's feature and coverage windows.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using ENCX;
using NUnit.Framework;

namespace Tests
{
    /// <summary>016: VPF coverages and settings, and the queries at a right-clicked point.</summary>
    public class DncViewTests
    {
        static Form Open()
        {
            var form = (Form)Activator.CreateInstance(Program.Type("DNCView.FormEnc, DNCView"), true);
            form.Show();
            return form;
        }

        static string[] Coverages(Form form)
        {
            var list = Program.Field<CheckedListBox>(form, "chkLBCoverages");
            // Each entry is the item text and its check state, such as Hydrography=Checked.
            return Enumerable.Range(0, list.Items.Count).Select(i => list.Items[i] + "=" + list.GetItemCheckState(i)).ToArray();
        }

        static void RightClick(Form form, double lat, double lon)
        {
            // Program.MouseAt builds a right-click event at the pixel of the given latitude and
            // longitude.
            Program.Call(form, "S57Control1_MouseClick", null, Program.MouseAt(form, MouseButtons.Right, 1, lat, lon));
            // The context menu opened by the click is closed before its item's handler is called
            // directly.
            Program.Field<ContextMenuStrip>(form, "contextMenuStrip1").Close();
            Program.Call(form, "mnuFeaturesAtPoint_Click", null, EventArgs.Empty);
        }

        [Test]
        public void RightClickQueryShowsTheFeaturesThere()
        {
            using (var form = Open())
            {
                RightClick(form, 53.66, -0.20);
                var window = Program.Field<Form>(form, "m_frmFeatures");
                Assert.That(window.Text, Is.EqualTo("Features"));
                string text = Program.Field<TextBox>(window, "tbDetails").Text;
                // The first feature is the HYD depth area, the sounding node carries HDP 3.1, and
                // an outer SEABEDA name must not be listed at this point.
                StringAssert.StartsWith("<Features>\r\n  <Feature database=\"DNC17\" library=\"A1708830\" coverage=\"HYD\" type=\"FT_Face\" class=\"DEPTHA\">\r\n", text);
                StringAssert.Contains("coverage=\"HYD\" type=\"FT_Node\" class=\"SOUNDP\">\r\n    <Attribute name=\"HDP\">3.1</Attribute>", text);
                StringAssert.DoesNotContain("SEABEDA\">\r\n    <Attribute name=\"NAM\">Outer", text);

                // Unchecking the node box and querying again drops node features such as SOUNDP
                // from the same window.
                Program.Field<CheckBox>(form, "cbNode").Checked = false;
                Program.Call(form, "mnuFeaturesAtPoint_Click", null, EventArgs.Empty);
                StringAssert.DoesNotContain("SOUNDP", Program.Field<TextBox>(window, "tbDetails").Text);

                // The coverage query writes to a second window, where ENV is listed as in use.
                Program.Call(form, "mnuCoveragesAtPoint_Click", null, EventArgs.Empty);
                StringAssert.Contains("name=\"ENV\" use=\"true\">Environment</Coverage>", Program.Field<TextBox>(Program.Field<Form>(form, "m_frmCoverages"), "tbDetails").Text);

                RightClick(form, 53.62, -0.26); // on the DEPTHL edge, away from its vertices and middle
                StringAssert.Contains("type=\"FT_Edge\" class=\"DEPTHL\"", Program.Field<TextBox>(window, "tbDetails").Text);
            }
        }

        [Test]
        public void ManageVpfWithoutTheChartManagementProgramSaysSo()
        {
            using (var form = Open())
            {
                // Console.Error is swapped for a StringWriter and restored in finally, so the real
                // stream comes back even if the handler throws.
                var old = Console.Error;
                var error = new System.IO.StringWriter();
                Console.SetError(error);
                try { Program.Call(form, "btnManageVPF_Click", null, EventArgs.Empty); }
                finally { Console.SetError(old); }
                // A folder path comes between the two fixed parts, and the message ends with a
                // single newline.
                Assert.That(error.ToString(), Does.StartWith("The chart management program of ").And.EndWith("\\Chart Management is not here\n"));
            }
        }

        [Test]
        public void CoverageListMergesTheLibrariesAndAChangeReachesEveryLibrary()
        {
            using (var form = Open())
            {
                // Environment is Indeterminate because the libraries disagree on its use; setting
                // it Checked must reach every library, so the rebuilt list shows Checked.
                Assert.That(Coverages(form), Is.EqualTo(new[] { "Environment=Indeterminate", "Hydrography=Checked", "Aids to navigation=Checked" }));
                Program.Call(form, "ChangeCoverageUse", "Environment", CheckState.Checked);
                Program.Call(form, "PopulateCoveragesLB");
                Assert.That(Coverages(form)[0], Is.EqualTo("Environment=Checked"));
                Program.Call(form, "ChangeCoverageUse", "Hydrography", CheckState.Unchecked);
                Program.Call(form, "PopulateCoveragesLB");
                Assert.That(Coverages(form)[1], Is.EqualTo("Hydrography=Unchecked"));
            }
        }

        [TestCase(0, 0.001)]
        [TestCase(25, 5.0)]
        public void SliderSetsTheCompilationScaleZoomFactor(int slider, double factor)
        {
            using (var form = Open())
            {
                var bar = Program.Field<TrackBar>(form, "tbCompScaleZoomFactor");
                // A TrackBar raises its change event only when Value changes, so the bar is first
                // moved off the target: for slider 0 on a bar already at 0, it goes to 1 and then
                // back to 0.
                bar.Value = slider == bar.Value ? slider + 1 : slider;
                bar.Value = slider;
                // Slider 0 gives a factor of 0.001 and slider 25 gives 5.0.
                Assert.That(Program.Field<S57Draw>(form, "m_draw").VPFDisplaySettings.CompilationScaleZoomFactor, Is.EqualTo(factor));
            }
        }
    }
}
