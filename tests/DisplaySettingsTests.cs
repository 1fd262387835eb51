/*
 * Drives the EncDisplaySettings sample form through its menu and mouse handlers, then checks the
 * S57Draw it holds as m_s57draw. Menu clicks must change the draw's display settings and keep the
 * menu checks in step with them. The mouse tests show the form and add the menu strip's height to
 * every y, because the handlers take form coordinates while the draw's pixels start below the
 * menu; At then reads the geographic point under a draw pixel.
 */
using System;
using System.Windows.Forms;
using ENCX;
using NUnit.Framework;

namespace Tests
{
    /// <summary>005: menus change the display settings; the wheel zooms and a drag pans.</summary>
    public class DisplaySettingsTests
    {
        /// <summary>
        /// The true argument lets Activator use a non-public constructor.
        /// </summary>
        static Form Open() => (Form)Activator.CreateInstance(Program.Type("EncDisplaySettings.Form1, EncDisplaySettings"), true);

        static bool Checked(Form form, string item) => Program.Field<ToolStripMenuItem>(form, item).Checked;

        static GeoPoint At(S57Draw draw, float x, float y)
        {
            PixelPoint p = new PixelPointClass();
            p.X = x;
            p.Y = y;
            return draw.GeoPix.GeoPointFromPixelPoint(p);
        }

        [Test]
        public void MenuClicksChangeTheSettingsAndTheirChecks()
        {
            using (var form = Open())
            {
                // The settings object is fetched once and read after each click, so the handlers
                // must change this same object.
                var settings = Program.Field<S57Draw>(form, "m_s57draw").DisplaySettings;
                Assert.That(Checked(form, "toolStripMenuItemDepthZone8"), Is.True);
                // Choosing two depth zones must check that item and uncheck the eight-zone item,
                // which starts checked.
                Program.Call(form, "toolStripMenuItemDepthZone2_Click", null, EventArgs.Empty);
                Assert.That(settings.NumDepthZones, Is.EqualTo(2));
                Assert.That(new[] { Checked(form, "toolStripMenuItemDepthZone2"), Checked(form, "toolStripMenuItemDepthZone8") }, Is.EqualTo(new[] { true, false }));

                Program.Call(form, "toolStripMenuItemDepthUnitsF_Click", null, EventArgs.Empty);
                Assert.That(settings.DepthDisplayUnits, Is.EqualTo(S57DepthDisplayUnits.DDU_Feet));
                Program.Call(form, "toolStripMenuItemZoomFactor5_Click", null, EventArgs.Empty);
                Assert.That(settings.CompilationScaleZoomFactor, Is.EqualTo(5));

                // Declutter starts checked; clicking it drops the improvements level to nothing
                // and clears its check, while the declutter-text item turns both its setting and
                // its check on.
                Assert.That(Checked(form, "declutterToolStripMenuItem"), Is.True);
                Program.Call(form, "declutterToolStripMenuItem_Click", null, EventArgs.Empty);
                Assert.That(settings.ImprovementsLevel, Is.EqualTo(S57DisplayImprovements.S57DisplayImprovements_Nothing));
                Assert.That(Checked(form, "declutterToolStripMenuItem"), Is.False);
                Program.Call(form, "declutterTextToolStripMenuItem_Click", null, EventArgs.Empty);
                Assert.That((settings.DeclutterText, Checked(form, "declutterTextToolStripMenuItem")), Is.EqualTo((true, true)));
            }
        }

        [Test]
        public void WheelZoomsInAboutTheCursorOnceAWholeStepBuildsUp()
        {
            using (var form = Open())
            {
                form.Show();
                var draw = Program.Field<S57Draw>(form, "m_s57draw");
                int menu = Program.Field<MenuStrip>(form, "menuStrip1").Height;
                int scale = draw.DisplayScale;
                GeoPoint under = At(draw, 200, 150);
                // With a 24-pixel menu the event is at y 174, which is draw pixel (200, 150); a
                // delta of 60 is half a notch and changes nothing by itself.
                Program.Call(form, "OnMouseWheel", null, new MouseEventArgs(MouseButtons.None, 0, 200, 150 + menu, 60));
                Assert.That(draw.DisplayScale, Is.EqualTo(scale), "half a step");
                Program.Call(form, "OnMouseWheel", null, new MouseEventArgs(MouseButtons.None, 0, 200, 150 + menu, 60));
                // The second half completes one step, to 50000, and the geographic point under the
                // cursor stays put within 1e-6 degrees.
                Assert.That(draw.DisplayScale, Is.EqualTo(50000));
                GeoPoint now = At(draw, 200, 150);
                Assert.That(now.Lat, Is.EqualTo(under.Lat).Within(1e-6));
                Assert.That(now.Lon, Is.EqualTo(under.Lon).Within(1e-6));
            }
        }

        [Test]
        public void DragKeepsThePressedPointUnderTheCursor()
        {
            using (var form = Open())
            {
                form.Show();
                var draw = Program.Field<S57Draw>(form, "m_s57draw");
                int menu = Program.Field<MenuStrip>(form, "menuStrip1").Height;
                GeoPoint pressed = At(draw, 100, 100);
                // Pressing at draw pixel (100, 100) and moving to (160, 140) with the button held
                // pans the chart by (60, 40), so the pressed point ends up under the cursor.
                Program.Call(form, "OnMouseDown", null, new MouseEventArgs(MouseButtons.Left, 1, 100, 100 + menu, 0));
                Program.Call(form, "OnMouseMove", null, new MouseEventArgs(MouseButtons.Left, 0, 160, 140 + menu, 0));
                GeoPoint now = At(draw, 160, 140);
                Assert.That(now.Lat, Is.EqualTo(pressed.Lat).Within(1e-6));
                Assert.That(now.Lon, Is.EqualTo(pressed.Lon).Within(1e-6));
                // Without a button held, the move is ignored, even to a far point.
                Program.Call(form, "OnMouseMove", null, new MouseEventArgs(MouseButtons.None, 0, 300, 300, 0));
                Assert.That(At(draw, 160, 140).Lat, Is.EqualTo(pressed.Lat).Within(1e-6), "a move without the button does nothing");
            }
        }
    }
}
