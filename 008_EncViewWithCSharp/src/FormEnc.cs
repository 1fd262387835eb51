/*
 * Hosts an ENCX S57Control chart view in a Windows Forms window, opens a SENC chart store, frames
 * a fixed area and paints extra shapes over the chart. The constructor builds the controls first
 * and then wires the chart library objects, which are held in fields, to the control, the
 * observers and the overlay paint event. Clicks store a geographic point that the paint handler
 * reads back as a marker. Dongle and catalogue change notifications refresh the label and trigger
 * a repaint.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Windows.Forms;
using EncXControls;
using ENCX;

namespace EncViewWithCSharp
{
    public partial class FormEnc : Form
    {
        /// <summary>
        /// Its designer text is replaced by UpdateDongleLabel as soon as the ENCX setup runs.
        /// </summary>
        internal Label Label2;
        internal S57Control S57Control1;
        private Container components;

        public FormEnc()
        {
            InitializeComponent();
            this.Font = new Font("Microsoft Sans Serif", 8.25F);
            // Must follow InitializeComponent, because the setup uses S57Control1 and Label2.
            this.InitializeENCXControl();
        }

        /// <summary>
        /// Windows Forms needs a single-threaded apartment on the UI thread.
        /// </summary>
        [STAThread]
        private static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new FormEnc());
        }

        /// <summary>
        /// The container is disposed only on an explicit dispose and only when it was created.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.Label2 = new Label();
            this.S57Control1 = new S57Control();
            this.SuspendLayout();
            // 
            // Label2
            // 
            this.Label2.Location = new Point(585, 9);
            this.Label2.Name = "Label2";
            this.Label2.Size = new Size(269, 56);
            this.Label2.TabIndex = 1;
            this.Label2.Text = "Press button to display the dongle state. Need DS_Active for chart data to be displayed.";
            this.Label2.TextAlign = ContentAlignment.TopRight;
            // 
            // S57Control1
            // 
            this.S57Control1.Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left) | AnchorStyles.Right;
            this.S57Control1.BackColor = SystemColors.Control;
            this.S57Control1.Location = new Point(10, 74);
            this.S57Control1.Name = "S57Control1";
            this.S57Control1.ShowScrollBars = true;
            this.S57Control1.Size = new Size(844, 733);
            this.S57Control1.TabIndex = 3;
            // 
            // FormEnc
            // 
            this.AutoScaleDimensions = new SizeF(96F, 96F);
            this.AutoScaleMode = AutoScaleMode.Dpi;
            this.ClientSize = new Size(864, 813);
            this.Controls.Add(this.S57Control1);
            this.Controls.Add(this.Label2);
            this.Name = "FormEnc";
            this.Text = "ENCX Sample - using the ENC control from C#";
            this.ResumeLayout(false);
        }

        /// <summary>
        /// A non-blank "SencPath" app setting wins. A missing, empty or whitespace value falls back
        /// to "ENCX SDK\senc_demo" under Program Files (x86) on a 64-bit OS, or under Program Files
        /// otherwise.
        /// </summary>
        private string SencPath
        {
            get
            {
                var sencPath = System.Configuration.ConfigurationManager.AppSettings["SencPath"];
                if (string.IsNullOrWhiteSpace(sencPath))
                {
                    return Path.Combine(Environment.Is64BitOperatingSystem ? Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) : Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "ENCX SDK\\senc_demo");
                }

                return sencPath;
            }
        }

        /// <summary>
        /// Opens the SENC, shows the Humber where the overlays are, and wires the control, the
        /// observers and the overlay painting to this form.
        /// </summary>
        private void InitializeENCXControl()
        {
            // A failure here is only shown in a message box, and the wiring below still runs with
            // whatever state the library and manager were left in.
            try
            {
                this.m_lib.Construct("", "");
                this.m_senc.OpenSenc(this.m_lib, this.SencPath);
            }
            catch (Exception e)
            {
                MessageBox.Show("Error when opening SENC: " + e.ToString());
            }
            this.m_draw.SetManager(this.m_senc);
            // The box spans 0.4° of latitude (53.5 to 53.9) and 0.6° of longitude (-0.5 to 0.1).
            // The overlay line and area drawn in OnPaintOverlays lie inside it.
            var newPosition = new GeoRectClass();
            newPosition.LatN = 53.9;
            newPosition.LonW = -0.5;
            newPosition.LatS = 53.5;
            newPosition.LonE = 0.1;
            this.m_draw.SetPositionAndScale(newPosition);
            this.S57Control1.Init(this.m_draw, this.m_lib.Dongle);
            this.m_dongleNotify.Register(this.m_lib.Dongle);
            this.m_dongleNotify.OnDongleChangeEvt += this.m_dongleNotify_OnDongleChangeEvt;
            this.m_catNotify.Register(this.m_senc);
            this.m_catNotify.OnChanged += this.m_catNotify_OnChanged;
            this.S57Control1.MouseClick += this.OnControlMouseClick;
            // The event is static, so it is raised for the control type and the handler gets the
            // painting control as its sender.
            S57Control.PaintOverlaysEvent += this.OnPaintOverlays;
            this.UpdateDongleLabel();
        }

        /// <summary>
        /// Field initializers run before the constructor body, so these objects exist when
        /// InitializeENCXControl uses them.
        /// </summary>
        private Library m_lib = new LibraryClass();
        private S57Manager m_senc = new S57ManagerClass();
        private S57Draw m_draw = new S57DrawClass();
        private DongleObserver m_dongleNotify = new DongleObserverClass();
        private S57CatalogueObserver m_catNotify = new S57CatalogueObserverClass();

        private void m_catNotify_OnChanged()
        {
            this.S57Control1.Invalidate();
        }

        /// <summary>
        /// The click is stored as a geographic point rather than pixels, so the marker stays on the
        /// same chart spot after panning or zooming. Invalidate makes the control repaint and raise
        /// the overlay event.
        /// </summary>
        private void OnControlMouseClick(object sender, MouseEventArgs e)
        {
            var pixelPoint = new PixelPointClass();
            pixelPoint.X = e.X;
            pixelPoint.Y = e.Y;
            this.m_geopointLastClicked = this.m_draw.GeoPix.GeoPointFromPixelPoint(pixelPoint);
            this.S57Control1.Invalidate();
        }

        private GeoPoint m_geopointLastClicked;

        /// <summary>
        /// Shapes are painted in order (border, click marker, line, area), and each later shape is
        /// drawn over the earlier ones.
        /// </summary>
        private void OnPaintOverlays(object obj, Graphics g)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            var control = (S57Control)obj;
            // The 100-pixel pen is centred on the control's edges, so a 50-pixel band shows
            // inside. Alpha 42 of 255 keeps it translucent.
            var borderPen = new Pen(Color.FromArgb(42, Color.Red), 100.0F);
            g.DrawRectangle(borderPen, 0, 0, control.Width, control.Height);
            borderPen.Dispose();
            var geoPix = this.m_draw.GeoPix;

            // Draws a selected point.
            if (this.m_geopointLastClicked != null)
            {
                var pixelPoint = geoPix.Point(this.m_geopointLastClicked);
                // The marker is drawn only when geoPix reports the converted point as in view.
                if (geoPix.PointInView)
                {
                    var chocolateBrush = new SolidBrush(Color.FromArgb(64, Color.Chocolate));
                    var orchidBrush = new SolidBrush(Color.FromArgb(64, Color.DarkOrchid));
                    // Left is x-10 and width is 21, so the square spans x-10 to x+10 around the
                    // point. The four 90° wedges alternate colours, with angles measured clockwise
                    // from the positive x axis.
                    var rect = new Rectangle((int)pixelPoint.X - 10, (int)pixelPoint.Y - 10, 21, 21);
                    g.FillPie(chocolateBrush, rect, 0.0F, 90.0F);
                    g.FillPie(orchidBrush, rect, 90.0F, 90.0F);
                    g.FillPie(chocolateBrush, rect, 180.0F, 90.0F);
                    g.FillPie(orchidBrush, rect, 270.0F, 90.0F);
                    chocolateBrush.Dispose();
                    orchidBrush.Dispose();
                }
            }

            // Draws some lines.
            var lineStart = new GeoPointClass();
            lineStart.Lat = 53.8;
            lineStart.Lon = -0.28;
            var lineEnd = new GeoPointClass();
            lineEnd.Lat = 53.7;
            lineEnd.Lon = -0.11;
            var geoLine = new GeoLineClass();
            geoLine.LineType = GeoLineType.GL_Geo;
            geoLine.Point1 = lineStart;
            geoLine.Point2 = lineEnd;
            var polyLines = geoPix.Line(geoLine);
            var linePen = new Pen(Color.Orange, 2.0F);
            foreach (PixelPoints pixelPoints in polyLines)
            {
                // A projected line may come back as several pieces. DrawLines needs at least two
                // points, so shorter pieces are skipped.
                if (pixelPoints.Count >= 2)
                {
                    var points = new PointF[pixelPoints.Count];
                    var index = 0;
                    foreach (PixelPoint pixelPoint in pixelPoints)
                        points[index++] = new PointF(pixelPoint.X, pixelPoint.Y);
                    g.DrawLines(linePen, points);
                }
            }
            linePen.Dispose();

            // Draws some areas.
            var geoArea = new GeoAreaClass();
            geoArea.Points.AddLatLon(53.82, -0.27);
            geoArea.Points.AddLatLon(53.68, -0.2);
            geoArea.Points.AddLatLon(53.84, -0.12);
            geoArea.Points.AddLatLon(53.6, -0.2);
            var polyAreas = geoPix.Area(geoArea);
            var areaPen = new Pen(Color.Purple);
            var areaBrush = new SolidBrush(Color.FromArgb(64, Color.Purple));
            foreach (PixelPoints pixelPoints in polyAreas)
            {
                // Fewer than three points cannot form a polygon. The fill is drawn first so the
                // outline stays visible on top.
                if (pixelPoints.Count >= 3)
                {
                    var points = new PointF[pixelPoints.Count];
                    var index = 0;
                    foreach (PixelPoint pixelPoint in pixelPoints)
                        points[index++] = new PointF(pixelPoint.X, pixelPoint.Y);
                    g.FillPolygon(areaBrush, points);
                    g.DrawPolygon(areaPen, points);
                }
            }
            areaPen.Dispose();
            areaBrush.Dispose();
        }

        /// <summary>
        /// Label2's text says chart data needs DS_Active, so a dongle change also repaints the
        /// chart.
        /// </summary>
        private void m_dongleNotify_OnDongleChangeEvt()
        {
            this.UpdateDongleLabel();
            this.S57Control1.Invalidate();
        }

        private void UpdateDongleLabel()
        {
            // The first line shows the device name and the second shows the state enum's name.
            this.Label2.Text = "Dongle " + this.m_lib.Dongle.DeviceName + "\r\n";
            this.Label2.Text = this.Label2.Text + "State " + this.m_lib.Dongle.State.ToString();
        }
    }
}
