/*
 * Tests the WinForms S57Control and two sample forms built on it by painting the control into
 * bitmaps and reading pixels back at geographic points. Paint renders a control offscreen, and At
 * projects a latitude and longitude through the draw's GeoPix to find the pixel to sample, so both
 * must use the same S57Draw the control shows. The sample forms' fields and handlers are named as
 * strings and reached through Program's helpers, so each test can drive a click, a wheel or a
 * colour change and then read the draw's state.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using ENCX;
using EncXControls;
using NUnit.Framework;

namespace Tests
{
    /// <summary>015 S57Control, 008 and 003 through the stand-in's S57Draw.</summary>
    public class ChartViewTests
    {
        /// <summary>
        /// Renders the whole control into a new bitmap, which the caller disposes; DrawToBitmap
        /// paints offscreen, so the control need not be shown.
        /// </summary>
        static Bitmap Paint(Control control)
        {
            var bitmap = new Bitmap(control.Width, control.Height);
            control.DrawToBitmap(bitmap, new Rectangle(0, 0, control.Width, control.Height));
            return bitmap;
        }

        /// <summary>
        /// Samples the pixel where the draw currently projects the point; the float coordinates are
        /// truncated, so 12.9 reads column 12, and a point outside the bitmap makes GetPixel throw.
        /// </summary>
        static Color At(Bitmap b, S57Draw draw, double lat, double lon)
        {
            GeoPoint g = new GeoPointClass();
            g.Lat = lat;
            g.Lon = lon;
            PixelPoint p = draw.GeoPix.Point(g);
            return b.GetPixel((int)p.X, (int)p.Y);
        }

        [Test]
        public void ControlInitialisedThroughInitPaintsTheChart()
        {
            // Overlay handlers of other tests' forms stay on the shared static event.
            typeof(S57Control).GetField("PaintOverlaysEvent", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static).SetValue(null, null);
            // The draw is set up by hand with the demo SENC, Mercator and the grid hidden, so no
            // grid line can fall on a sampled pixel.
            Library library = new LibraryClass();
            S57Manager manager = new S57ManagerClass();
            manager.OpenSenc(library, "stubs/data/senc_demo");
            S57Draw draw = new S57DrawClass();
            draw.SetManager(manager);
            draw.ProjectionType = S57Projection.S57Projection_Mercator;
            draw.GridDisplaySettings.Show = false;
            using (var control = new S57Control { Size = new Size(400, 300) })
            {
                // Init gives the draw to the control, which sizes it to the client area as the
                // next assertion checks; position and scale are then set straight on the draw.
                control.Init(draw, library.Dongle);
                Assert.That(draw.GetSize().Width, Is.EqualTo(control.ClientWidth));
                GeoPoint centre = new GeoPointClass();
                centre.Lat = 53;
                centre.Lon = -2;
                draw.SetPosition(centre, null);
                draw.SetDisplayScale(5000000, null);
                // At 1:5,000,000 centred on 53N 2W, 52.5N 1.5W must show the land fill and 54.3N
                // 1.3E the sea fill.
                using (var bitmap = Paint(control))
                {
                    Assert.That(At(bitmap, draw, 52.5, -1.5).ToArgb(), Is.EqualTo(Color.FromArgb(0xE6, 0xD7, 0xA8).ToArgb()), "land");
                    Assert.That(At(bitmap, draw, 54.3, 1.3).ToArgb(), Is.EqualTo(Color.FromArgb(0xB4, 0xD7, 0xF0).ToArgb()), "sea");
                }
                // Printed on a letter page (8.5 by 11 inches), the overlays are scaled to the whole page.
                float[] scale = null;
                // The handler keeps the Graphics transform's elements at the moment the overlays
                // are painted; elements 0 and 3 are the x and y scale.
                S57Control.PaintOverlays overlays = (sender, g) => scale = g.Transform.Elements;
                S57Control.PaintOverlaysEvent += overlays;
                // The page bounds of 850 by 1100 are in hundredths of an inch, the margin
                // rectangle is empty, and the 10 by 10 bitmap only supplies a Graphics.
                using (var page = new Bitmap(10, 10))
                using (var g = Graphics.FromImage(page))
                    control.PrintPage(new System.Drawing.Printing.PrintPageEventArgs(g, Rectangle.Empty, new Rectangle(0, 0, 850, 1100), null));
                // The handler comes off the static event before the assertions, so a failure does
                // not leave it there for later tests.
                S57Control.PaintOverlaysEvent -= overlays;
                // The x scale times the draw's width must be 8.5 inches at 96 pixels each, 816;
                // with a draw 400 pixels wide, that is a scale of 2.04.
                Assert.That(scale[0] * draw.GetSize().Width, Is.EqualTo(8.5f * 96).Within(0.01));
                Assert.That(scale[3] * draw.GetSize().Height, Is.EqualTo(11f * 96).Within(0.01));
            }
        }

        [Test]
        public void ClickInEncViewPlacesTheMarkerWhereClicked()
        {
            using (var form = (Form)Activator.CreateInstance(Program.Type("EncViewWithCSharp.FormEnc, EncViewWithCSharp"), true))
            {
                // The click at pixel (120, 80) is handled as if on the chart; the form stores the
                // geographic point under it, which must project back to the same pixel and lie in
                // view.
                Program.Call(form, "OnControlMouseClick", null, new MouseEventArgs(MouseButtons.Left, 1, 120, 80, 0));
                var draw = Program.Field<S57Draw>(form, "m_draw");
                PixelPoint marker = draw.GeoPix.Point(Program.Field<GeoPoint>(form, "m_geopointLastClicked"));
                Assert.That(marker.X, Is.EqualTo(120).Within(0.01));
                Assert.That(marker.Y, Is.EqualTo(80).Within(0.01));
                Assert.That(draw.GeoPix.PointInView, Is.True);
                // The label text must match exactly, including the CR LF between its two parts.
                Assert.That(Program.Field<Label>(form, "Label2").Text, Is.EqualTo("Dongle \r\nState DS_NotFound"));
            }
        }

        [Test]
        public void WvsLandColourChangesTheDrawnLand()
        {
            using (var form = (Form)Activator.CreateInstance(Program.Type("WVSDemo.FormEnc, WVSDemo"), true))
            {
                var draw = Program.Field<S57Draw>(form, "m_draw");
                var control = Program.Field<S57Control>(form, "S57Control1");
                // The combo's text chooses which WVS element SetSelectedElementColour recolours,
                // so it is set first.
                Program.Field<ComboBox>(form, "cboWVSElement").Text = "Land";
                // The colour value 0x00FF0000 must draw as Color.Red.
                Program.Call(form, "SetSelectedElementColour", 0x00FF0000u);
                using (var bitmap = Paint(control))
                    Assert.That(At(bitmap, draw, 52.5, -1.5).ToArgb(), Is.EqualTo(Color.Red.ToArgb()));
                // Setting the track bar runs its change handler; at 255 the land no longer covers
                // the sea, so the same pixel shows the sea fill.
                Program.Field<TrackBar>(form, "trackBar1").Value = 255; // fully transparent land
                using (var bitmap = Paint(control))
                    Assert.That(At(bitmap, draw, 52.5, -1.5).ToArgb(), Is.EqualTo(Color.FromArgb(0xB4, 0xD7, 0xF0).ToArgb()));
            }
        }

        [Test]
        public void WheelClicksZoomTheControlAboutTheMouse()
        {
            S57Draw draw = new S57DrawClass();
            using (var control = new S57Control { Size = new Size(400, 300) })
            {
                // The control is never painted here; it only receives the wheel events, and its
                // handler changes the draw's scale.
                control.Init(draw, new LibraryClass().Dongle);
                draw.SetDisplayScale(50000, null);
                // Each call sends one wheel event at pixel (100, 80); a delta of 120 is one notch.
                Action<int> wheel = delta => Program.Call(control, "OnMouseWheel", control, new MouseEventArgs(MouseButtons.None, 0, 100, 80, delta));
                PixelPoint mouse = new PixelPointClass();
                mouse.X = 100; mouse.Y = 80;
                // The point under the cursor before zooming must still project to (100, 80),
                // rounded to three places, after a step.
                GeoPoint under = draw.GeoPix.GeoPointFromPixelPoint(mouse);

                // Two half notches of 60 add up to one: the first leaves 50000, the second steps
                // in to 20000.
                wheel(60);
                Assert.That(draw.DisplayScale, Is.EqualTo(50000), "half a click");
                wheel(60);
                Assert.That(draw.DisplayScale, Is.EqualTo(20000), "wheel up zooms in one step");
                PixelPoint now = draw.GeoPix.Point(under);
                Assert.That((Math.Round(now.X, 3), Math.Round(now.Y, 3)), Is.EqualTo((100.0, 80.0)));
                // A delta of -360 is three notches out, yet the scale moves only two steps, from
                // 20000 to 50000 to 100000.
                wheel(-360);
                Assert.That(draw.DisplayScale, Is.EqualTo(100000), "three clicks out, at most two steps");
                // Five events of five notches each run past the smallest scale, which holds at
                // 500.
                for (int i = 0; i < 5; i++) wheel(600);
                Assert.That(draw.DisplayScale, Is.EqualTo(500), "the scales end");
            }
        }
    }
}
