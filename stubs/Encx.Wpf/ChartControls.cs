// Stand-in for the chart library's WPF controls (assembly Encx.Wpf), with only the members the two
// WPF samples use: each shows the bitmap its draw object draws through a device context, at the
// control's size, and raises OnBitmapUpdated after each new bitmap. WPF does not run on the
// machines this stand-in was made on; it is built there, not run.
using System;
using System.Drawing;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using ENCX;

namespace Encx.Wpf
{
    public abstract class ChartControl : UserControl
    {
        public Library ENCX { get; set; }
        public event Action OnBitmapUpdated;

        protected abstract void Draw(int hdc, int width, int height);

        /// <summary>Draws the chart into a bitmap of the control's size and shows it.</summary>
        protected override void OnRender(DrawingContext dc)
        {
            base.OnRender(dc);
            int width = (int)ActualWidth, height = (int)ActualHeight;
            if (width <= 0 || height <= 0) return;
            using (var bitmap = new Bitmap(width, height))
            {
                using (var g = Graphics.FromImage(bitmap))
                {
                    IntPtr hdc = g.GetHdc();
                    Draw(hdc.ToInt32(), width, height);
                    g.ReleaseHdc(hdc);
                }
                // Copied from the bitmap's pixels, so no GDI handle is made for each render.
                var data = bitmap.LockBits(new Rectangle(0, 0, width, height), System.Drawing.Imaging.ImageLockMode.ReadOnly, System.Drawing.Imaging.PixelFormat.Format32bppArgb);
                var image = BitmapSource.Create(width, height, 96, 96, PixelFormats.Bgra32, null, data.Scan0, data.Stride * height, data.Stride);
                bitmap.UnlockBits(data);
                dc.DrawImage(image, new Rect(0, 0, width, height));
            }
            OnBitmapUpdated?.Invoke();
        }
    }

    public class S57Control : ChartControl
    {
        S57Manager manager;

        public S57Draw S57Draw { get; } = new S57DrawClass();

        public S57Manager S57Manager
        {
            get { return manager; }
            set
            {
                manager = value;
                S57Draw.SetManager(value);
                InvalidateVisual();
            }
        }

        public int DisplayScale
        {
            get { return S57Draw.DisplayScale; }
            set { S57Draw.SetDisplayScale(value, null); InvalidateVisual(); }
        }

        public void UpdatePosition(GeoPoint position)
        {
            S57Draw.SetPosition(position, null);
            InvalidateVisual();
        }

        /// <summary>Turns the chart about the middle of the control so that the angle is up.</summary>
        public void RotateMidpointTo(double degrees)
        {
            PixelPoint middle = new PixelPointClass();
            middle.X = (float)(ActualWidth / 2);
            middle.Y = (float)(ActualHeight / 2);
            S57Draw.SetDirectionOfUp(degrees, middle);
        }

        protected override void Draw(int hdc, int width, int height)
        {
            PixelSize size = new PixelSizeClass();
            size.Width = width;
            size.Height = height;
            S57Draw.SetSize(size);
            S57Draw.Draw(hdc);
        }
    }

    public class RasControl : ChartControl
    {
        public RasManager RasManager { get; set; }
        public RasDraw RasDraw { get; } = new RasDrawClass();

        /// <summary>The chart pixel at the control's top left.</summary>
        public Vector ScrollOffset
        {
            get
            {
                PixelRect rect = RasDraw.GetRect();
                return new Vector(rect.Left, rect.Top);
            }
        }

        public void SetChart(RasManager manager, string chartNumber)
        {
            RasManager = manager;
            RasDraw.OpenChart(manager, chartNumber);
            InvalidateVisual();
        }

        protected override void Draw(int hdc, int width, int height)
        {
            PixelRect rect = RasDraw.GetRect();
            rect.Width = width;
            rect.Height = height;
            RasDraw.SetRect(rect);
            RasDraw.Draw(hdc);
        }
    }
}
