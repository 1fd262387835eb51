using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Shapes;

using ENCX;

namespace Encx.Wpf.RasExample
{
    /// <summary>
    /// Interaction logic for MainWindow.xaml
    /// </summary>
    public partial class MainWindow : Window
    {
        /// <summary>
        /// Example Overlay Shape
        /// </summary>
        Dictionary<Shape, GeoPoint> m_Shapes = new Dictionary<Shape, GeoPoint>
        {
            { new Ellipse() { Width = 20, Height = 20, Fill = new System.Windows.Media.LinearGradientBrush(System.Windows.Media.Colors.Red, System.Windows.Media.Colors.Yellow, 0.0), Stroke = new System.Windows.Media.LinearGradientBrush(System.Windows.Media.Colors.Yellow, System.Windows.Media.Colors.Red, 0.0), StrokeThickness = 2, ToolTip = "A circle" }, new GeoPoint() { Lat = 53.7, Lon = -0.21 } },
            { new Ellipse() { Width = 15, Height = 15, Fill = new System.Windows.Media.RadialGradientBrush(System.Windows.Media.Colors.White, System.Windows.Media.Colors.Red), ToolTip = "Another circle" }, new GeoPoint() { Lat = 53.69, Lon = -0.2 } },
            { new Polygon() { Stroke = System.Windows.Media.Brushes.Black, Width = 21, Height = 9, Fill = System.Windows.Media.Brushes.Orange, ToolTip = "A polygon ship", Points = (System.Windows.Media.PointCollection)new System.Windows.Media.PointCollectionConverter().ConvertFromString("-10,0 -4,0 -4,-3 4,-3 4,0 10,0 8,5 -8,5") }, new GeoPoint() { Lat = 53.69, Lon = -0.24 } },
        };

        /// <summary>
        /// The raster path setting, or the default folder where it is missing or blank
        /// </summary>
        string m_RasterPath;

        public MainWindow()
        {
            // Called outside the try so the Error text block exists when the catch writes to it.
            InitializeComponent();

            try
            {
                // Runs before the raster path is read below, so a missing or blank setting gives
                // the SDK demo folder.
                DefaultRasterPath();

                // ENCX Library: Required to render chart content
                Library library = new Library();
                library.Construct("", "");

                // Specify the folder containing chart folders and .000 files.
                string rasterPath = m_RasterPath;

                // ENCX RasManager - Required to open raster charts
                RasManager mgr = new RasManager();
                mgr.OpenRasFolder(library, rasterPath);
                RasViewport.ENCX = library;
                RasViewport.RasManager = mgr;
                // Subscribed before SetChart so the first bitmap update already places the
                // markers.
                RasViewport.OnBitmapUpdated += RasViewport_OnBitmapUpdated;

                // The chart to display
                RasViewport.SetChart(mgr, "2");
            }
            catch (Exception x)
            {
                // Any setup failure shows the full exception text in the window.
                Error.Text = x.ToString();
                Error.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Look for a default raster path
        /// </summary>
        private void DefaultRasterPath()
        {
            m_RasterPath = ConfigurationManager.AppSettings["RasterPath"];
            if (String.IsNullOrWhiteSpace(m_RasterPath))
            {
                string programFilesFolder;
                // On a 64-bit OS the default folder is looked for under the 32-bit Program Files
                // folder.
                if (Environment.Is64BitOperatingSystem)
                    programFilesFolder = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86);
                else
                    programFilesFolder = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles);

                m_RasterPath = System.IO.Path.Combine(programFilesFolder, "ENCX SDK", "renc_demo");
            }
        }

        /// <summary>
        /// Raster has loaded new image data
        /// </summary>
        private void RasViewport_OnBitmapUpdated()
        {
            // For each marker, the first visible chart whose pixel rectangle holds the point
            // places it and stops the search; each rejecting chart hides it until one accepts.
            foreach (var marker in m_Shapes)
            {
                var pos = marker.Value;
                var overlayShape = marker.Key;

                GeoPixCollection geoPix = RasViewport.RasDraw.VisibleGeoPix;

                foreach (GeoPix g in geoPix)
                {
                    // Where does it go?
                    PixelPoint point = g.Point(pos);

                    // Check it falls within the current chart (simplified: ignores chart scamin boundries)
                    PixelRect pixelRect = RasViewport.RasDraw.GetRect();

                    // Both edges are inclusive, and the test uses chart pixels before the scroll
                    // offset is applied.
                    if (pixelRect.Left <= point.X && point.X <= pixelRect.Left + pixelRect.Width &&
                        pixelRect.Top <= point.Y && point.Y <= pixelRect.Top + pixelRect.Height)
                    {
                        // Goes on this chart

                        // Visual overlap
                        if (this.Resources["overlayShapeStyle"] != null)
                            overlayShape.Style = (Style)this.Resources["overlayShapeStyle"];

                        // Adjust for the chart scroll offsets
                        point.X -= (float)RasViewport.ScrollOffset.X;
                        // Canvas coordinates are chart pixels minus the scroll offset.
                        point.Y -= (float)RasViewport.ScrollOffset.Y;

                        // Show and Locate
                        overlayShape.Visibility = Visibility.Visible;
                        // Centres the shape on the point: a 20-wide circle at X = 100 gets Left =
                        // 90.
                        Canvas.SetLeft(overlayShape, point.X - overlayShape.Width / 2);
                        Canvas.SetTop(overlayShape, point.Y - overlayShape.Height / 2);

                        // Already added?
                        if (overlayShape.Parent != null)
                            break;  // Yes

                        // Add new Shape
                        MyCanvas.Children.Add(overlayShape);
                        // A non-null Parent means the shape is already on the canvas, so each
                        // shape is added only once.
                        break;
                    }
                    else
                    {
                        // Goes on a different chart
                        // Hide
                        overlayShape.Visibility = Visibility.Hidden;
                    }
                }

                // Not rendered at all, need to hide
                if (geoPix.Count == 0)
                {
                    // With no visible charts the inner loop never runs, so the marker is hidden
                    // here.
                    overlayShape.Visibility = Visibility.Hidden;
                }
            }
        }
    }
}
