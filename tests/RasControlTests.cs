/*
 * Builds a 400 by 300 RasControl over chart "2" of the demo RAS folder. It then checks that
 * drawing the control to a bitmap paints the sheet white, and that one wheel notch moves Magnify
 * from each start value to the expected one.
 */
using System.Drawing;
using System.Windows.Forms;
using ENCX;
using EncXControls;
using NUnit.Framework;

namespace Tests
{
    /// <summary>015 RasControl: Init, paint through GdiHelper, the wheel's magnify steps and limits.</summary>
    public class RasControlTests
    {
        static RasManager Renc()
        {
            RasManager renc = new RasManagerClass();
            renc.OpenRasFolder(new LibraryClass(), "stubs/data/renc_demo");
            return renc;
        }

        static RasControl Control(RasManager renc)
        {
            var control = new RasControl { Size = new Size(400, 300) };
            control.Init(new RasDrawClass(), new LibraryClass().Dongle);
            control.SetChart(renc, "2");
            return control;
        }

        [Test]
        public void InitialisedControlPaintsTheChartSheet()
        {
            using (var control = Control(Renc()))
            using (var bitmap = new Bitmap(400, 300))
            {
                control.DrawToBitmap(bitmap, new Rectangle(0, 0, 400, 300));
                Assert.That(bitmap.GetPixel(100, 100).ToArgb(), Is.EqualTo(Color.White.ToArgb()));
            }
        }

        /// <summary>
        /// Each case starts at a magnify value and sends one 120 notch up or down: 100 up gives 125
        /// and 500 up gives 750, yet 500 down gives 475.
        /// </summary>
        [TestCase(100u, 120, 125u)]
        [TestCase(500u, 120, 750u)]
        [TestCase(500u, -120, 475u)]
        [TestCase(750u, -120, 500u)]
        public void WheelStepsMagnifyWithinItsLimits(uint from, int delta, uint to)
        {
            using (var control = Control(Renc()))
            {
                control.MagnifyAtCentre(from);
                // The null fills the sender parameter, so Call picks the two-argument handler;
                // 200,150 is the control's centre.
                Program.Call(control, "RasControl_MouseWheel", null, new MouseEventArgs(MouseButtons.None, 0, 200, 150, delta));
                Assert.That(control.Magnify, Is.EqualTo(to));
            }
        }
    }
}
