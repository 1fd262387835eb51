/*
 * Shows an S-57 chart viewport with a few WPF shapes pinned to latitude/longitude points, plus a
 * north arrow that turns the chart. The constructor builds the shape-to-position table, then sets
 * up the chart library and manager from the SENC path, and then wires the viewport, arrow and
 * display settings. Every time the viewport reports a new bitmap, S57Viewport_OnBitmapUpdated
 * converts each stored position to pixels and then moves, shows or hides its shape. Any exception
 * during setup is shown as text in the Error element instead of ending the window.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using ENCX;

namespace Encx.Wpf.S57Example
{
    public partial class MainWindow
    {
        // Keep track of the overlay shapes
        private Dictionary<Shape, GeoPoint> m_Shapes;

        // The SENC path setting, or the default folder where it is missing or blank
        private string m_SencPath;

        public MainWindow()
        {
            m_Shapes = new Dictionary<Shape, GeoPoint>()
            {
                {
                    new Ellipse()
                    {
                        // Width and Height feed the centring step in S57Viewport_OnBitmapUpdated,
                        // which shifts a shape left by half its width: 20 here gives a 10 pixel
                        // shift.
                        Width = 20, Height = 20,
                        Fill = new LinearGradientBrush(Colors.Red, Colors.Yellow, 0),
                        Stroke = new LinearGradientBrush(Colors.Yellow, Colors.Red, 0),
                        StrokeThickness = 2,
                        ToolTip = "A circle",
                    },
                    new GeoPoint()
                    {
                        Lat = 53.7,
                        Lon = -0.21,
                    }
                },
                {
                    new Ellipse()
                    {
                        Width = 15, Height = 15,
                        Fill = new RadialGradientBrush(Colors.White, Colors.Red),
                        ToolTip = "Another circle",
                    },
                    new GeoPoint()
                    {
                        Lat = 53.69,
                        Lon = -0.2,
                    }
                },
                {
                    new Polygon()
                    {
                        // The points run from -10 to 10 across and -3 to 5 down, and Width 21 and
                        // Height 9 give the size used when centring it on its position.
                        Stroke = Brushes.Black,
                        Width = 21,
                        Height = 9,
                        Fill = Brushes.Orange,
                        ToolTip = "A polygon ship",
                        Points = (PointCollection)(new PointCollectionConverter().ConvertFromString("-10,0 -4,0 -4,-3 4,-3 4,0 10,0 8,5 -8,5"))
                    },
                    new GeoPoint()
                    {
                        Lat = 53.69,
                        Lon = -0.24,
                    }
                },
            };

            MouseDown += MainWindow_MouseDown;
            MouseWheel += MainWindow_MouseWheel;

            // The table and handlers are set up before InitializeComponent, so the named elements
            // used below exist only after this call.
            InitializeComponent();

            try
            {
                // This must run before the manager data is built, because it fills m_SencPath.
                DefaultSencPath();

                // Initial Initialise (yes that's really how you spell it)
                // (paths not needed for SENC- or ENC-reading mode)
                var encx = new Library();
                encx.Construct("", "");

                // The manager opens the data read-only from the SENC folder.
                var init = new S57ManagerInitialisationData
                {
                    ReadOnly = true,
                    SencPath = m_SencPath
                };
                var s57Manager = new S57Manager();
                s57Manager.OpenSenc2(encx, init);

                // The library and manager are handed to the viewport before display settings,
                // scale and position are applied, since those go through the viewport's drawing
                // object.
                S57Viewport.ENCX = encx;
                S57Viewport.S57Manager = s57Manager;
                S57Viewport.OnBitmapUpdated += S57Viewport_OnBitmapUpdated;

                RotateArrow.OnRotate += delegate
                {
                    // The viewport is turned by the opposite of the arrow's angle: an arrow
                    // dragged to 30 asks for -30.
                    S57Viewport.RotateMidpointTo(-RotateArrow.Angle);
                    S57Viewport.InvalidateVisual();
                };

                SetupDisplaySettings(S57Viewport.S57Draw.DisplaySettings);

                S57Viewport.DisplayScale = 50000;

                S57Viewport.UpdatePosition(new GeoPoint
                {
                    Lat = 53.69,
                    Lon = -0.2,
                });
            }
            catch (Exception e)
            {
                // The full exception text, including the stack, becomes visible in place of a
                // working chart.
                Error.Text = e.ToString();
                Error.Visibility = Visibility.Visible;
            }
        }

        private void MainWindow_MouseWheel(object sender, MouseWheelEventArgs e)
        {
        }

        private void MainWindow_MouseDown(object sender, MouseButtonEventArgs e)
        {
        }

        private void DefaultSencPath()
        {
            m_SencPath = ConfigurationManager.AppSettings["SencPath"];
            // A missing key gives null and a blank value gives whitespace, and both fall back to
            // the default folder.
            if (string.IsNullOrWhiteSpace(m_SencPath))
            {
                // On a 64-bit system the 32-bit Program Files folder is used as the base.
                var basePath = Environment.Is64BitOperatingSystem ? Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
                                                                  : Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles);
                m_SencPath = System.IO.Path.Combine(basePath, "ENCX SDK", "senc_demo");
            }
        }

        private static void SetupDisplaySettings(S57DisplaySettings ds)
        {
            ds.ImprovementsLevel = S57DisplayImprovements.S57DisplayImprovements_Max;
            ds.set_TextGroup((int)S52Text.TE, true);
            ds.set_TextGroup((int)S52Text.LT, true);

            ds.OverscaleIndicator = false;

            ds[S52Classes.M_QUAL] = false; // Reliability of Information on Level and/or Controls
            ds[S52Classes.M_CSCL] = false; // Compilation Scale of Data
            ds[S52Classes.M_UNIT] = false; // Units of Depth and Height Measurement
            ds[S52Classes.M_COVR_category2_CATZOC1] = false; // Zone of Confidence (ZOC) (vertical quality of data)
            ds[S52Classes.OUR_TRACK] = true; // Force OUR_TRACK to display
        }

        /// <summary>
        /// Runs after each viewport redraw, so overlays follow pans, zooms and rotations.
        /// </summary>
        void S57Viewport_OnBitmapUpdated()
        {
            // Iterate through the shape overlay collection
            foreach (var marker in m_Shapes)
            {
                var geoPt = marker.Value;
                var shape = marker.Key;
                // PointInView is checked after this conversion for the current marker's position.
                var pixPt = S57Viewport.S57Draw.GeoPix.Point(geoPt);

                // If there's a style add it
                if (Resources["overlayShapeStyle"] is Style defaultShapeStyle)
                    shape.Style = defaultShapeStyle;

                // If the point is in view.
                if (S57Viewport.S57Draw.GeoPix.PointInView)
                {
                    shape.Visibility = Visibility.Visible;

                    // Add the shapes to the canvas
                    Canvas.SetLeft(shape, pixPt.X - (shape.Width / 2));
                    // Subtracting half the size centres the shape on the pixel point, for example
                    // point (200,100) with a 20 by 20 circle gives left 190 and top 90.
                    Canvas.SetTop(shape, pixPt.Y - (shape.Height / 2));

                    // Ensure no multiple subscription to the MouseDown event
                    if (shape.Parent == null)
                    {
                        shape.MouseDown += (sender, e) =>
                        {
                            // A click on a shape recentres the chart on that shape's position, and
                            // marking it handled keeps the click from reaching the window's
                            // MouseDown.
                            S57Viewport.UpdatePosition(geoPt);
                            e.Handled = true;
                            S57Viewport.InvalidateVisual();
                        };
                        MyCanvas.Children.Add(shape);
                    }
                }
                else
                    shape.Visibility = Visibility.Hidden;
            }
        }
    }
}
