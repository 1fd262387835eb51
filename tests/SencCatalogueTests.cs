/*
 * Drives the EncFeatureProperties form through its catalogue: the cells of the opened SENC, the
 * features of a chosen cell and the attributes of a chosen feature. Each list is read as
 * "text|first subitem". Selection is made by marking list items and then calling the form's change
 * handler directly. Two cases point BuildCellsList at temporary folders, one that gains a cell
 * while open and one that stays empty.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using NUnit.Framework;

namespace Tests
{
    /// <summary>013: cells, then features, then attributes of the demo SENC.</summary>
    public class SencCatalogueTests
    {
        static Form Open()
        {
            var form = (Form)Activator.CreateInstance(Program.Type("EncFeatureProperties.Form1, EncFeatureProperties"), true);
            form.Show();
            Application.DoEvents(); // the catalogue observer's report of the opened SENC
            return form;
        }

        static void Select(Form form, string list, string text, string handler)
        {
            var view = Program.Field<ListView>(form, list);
            // Every item is set, so only the items whose text matches stay selected and any
            // earlier selection is cleared.
            foreach (ListViewItem item in view.Items) item.Selected = item.Text == text;
            Program.Call(form, handler, null, EventArgs.Empty);
        }

        /// <summary>
        /// SubItems[1] needs a second column on each item.
        /// </summary>
        static string[] Texts(Form form, string list) => Program.Field<ListView>(form, list).Items.Cast<ListViewItem>().Select(i => i.Text + "|" + i.SubItems[1].Text).ToArray();

        [Test]
        public void CellThenFeatureShowsTheFeaturesAttributes()
        {
            using (var form = Open())
            {
                Assert.That(Texts(form, "listCells"), Is.EqualTo(new[] { "FR4CALA0|ENC", "GB4HUMB0|ENC", "GB5HUMB1|ENC" }));
                Select(form, "listCells", "GB5HUMB1", "OnCellChanged");
                var features = Texts(form, "listFeatures");
                Assert.That(features, Has.Length.EqualTo(11));
                // SkipWhile finds the master buoy; the next row is its slave light, indented by
                // four spaces.
                Assert.That(features.SkipWhile(f => !f.StartsWith("GB5HUMB1-ENC-540 1007 1")).Take(2),
                    Is.EqualTo(new[] { "GB5HUMB1-ENC-540 1007 1|BOYLAT", "    GB5HUMB1-ENC-540 1008 1|LIGHTS" }), "a slave under its master");

                Select(form, "listFeatures", "GB5HUMB1-ENC-540 1005 1", "OnFeatureChanged");
                Assert.That(Program.Field<TextBox>(form, "textBoxObjectClass").Text, Is.EqualTo(
                    "GB5HUMB1-ENC-540 1005 1\r\nGeometry: Point\r\nObject Class: WRECKS  Wreck\r\nProducts: ENC, IENC\r\n"));
                // CATWRK shows its acronym in both columns, while the others have a long name.
                Assert.That(Texts(form, "listAttributes"), Is.EqualTo(new[] { "CATWRK|CATWRK", "VALSOU|Value of sounding", "OBJNAM|Object name" }));

                // The slave is selected by its indented text, leading spaces included.
                Select(form, "listFeatures", "    GB5HUMB1-ENC-540 1008 1", "OnFeatureChanged");
                StringAssert.Contains("Object Class: LIGHTS  Light\r\n", Program.Field<TextBox>(form, "textBoxObjectClass").Text, "a slave");
                Assert.That(Texts(form, "listAttributes"), Has.Member("LITCHR|LITCHR"));
            }
        }

        [Test]
        public void ACellAddedToTheOpenSencIsListedOnceWithItsFeatures()
        {
            string senc = Program.BuoySenc();
            try
            {
                using (var form = Open())
                {
                    // Points the form at the temporary folder, which so far holds only GB6TEST1.
                    Program.Call(form, "BuildCellsList", senc);
                    Application.DoEvents();
                    File.Copy("stubs/data/senc_demo/FR4CALA0.000", Path.Combine(senc, "FR4CALA0.000"));
                    // The loop waits up to 5 s for the copied cell; once two cells are listed the
                    // limit drops to 1 s, so pumping lasts at least that long and a duplicate
                    // entry would show. A cell listed at 300 ms stops the loop at 1000 ms; one
                    // listed at 2500 ms stops it at once.
                    var clock = System.Diagnostics.Stopwatch.StartNew();
                    while (clock.ElapsedMilliseconds < (Texts(form, "listCells").Length < 2 ? 5000 : 1000)) Application.DoEvents();
                    Assert.That(Texts(form, "listCells"), Is.EqualTo(new[] { "FR4CALA0|ENC", "GB6TEST1|ENC" }));

                    Select(form, "listCells", "GB6TEST1", "OnCellChanged");
                    Assert.That(Texts(form, "listFeatures"), Is.EqualTo(new[] { "GB6TEST1-ENC-540 1 1|BOYCAR" }), "a class outside the demo data");
                }
            }
            finally { Directory.Delete(senc, true); }
        }

        [Test]
        public void AFolderWithNoCellsListsNone()
        {
            string empty = Path.Combine(Path.GetTempPath(), "empty-" + Guid.NewGuid());
            // The folder name is unique per run; the non-recursive Delete in the finally relies on
            // the test writing nothing into it.
            Directory.CreateDirectory(empty);
            try
            {
                using (var form = Open())
                {
                    Program.Call(form, "BuildCellsList", empty);
                    Application.DoEvents();
                    Assert.That(Program.Field<ListView>(form, "listCells").Items, Is.Empty);
                }
            }
            finally { Directory.Delete(empty); }
        }
    }
}
