/*
 * Shows a chart in a Windows Forms window and lets the user change how it is drawn. The
 * constructor opens a read-only chart store, links a drawing object to it, applies depth, scale
 * and declutter settings, sets the scale and position, and then ticks the menu items to match the
 * settings it reads back. Painting draws the chart into a cached bitmap placed below the menu
 * strip, and resizing throws that bitmap away. Wheel and drag handlers change the shared
 * m_s57draw, and menu handlers change its DisplaySettings; each one calls Invalidate so the next
 * paint shows the change.
 */
using System;
using System.Configuration;
using System.Drawing;
using System.Windows.Forms;
using ENCX;

namespace EncDisplaySettings
{
    public class Form1 : Form
    {
        /// <summary>
        /// Cached off-screen chart image, sized to the client area minus the menu strip. It is null
        /// until the first paint that has a usable size, and again after each resize.
        /// </summary>
        private Bitmap backgroundImage;
        /// <summary>
        /// Used only once, in the constructor, to work out the starting display scale.
        /// </summary>
        private double pixelsPerMeter;
        /// <summary>
        /// Holds the wheel movement that has not yet made up a whole notch, so small deltas from
        /// fine-grained wheels add up across events.
        /// </summary>
        private int wheelDelta;
        /// <summary>
        /// Chart position that was under the cursor when the left button went down. It stays null
        /// until the first left click.
        /// </summary>
        private GeoPoint dragOrigin;
        /// <summary>
        /// Previous cursor position during a drag, used to work out how far the pointer moved in
        /// pixels.
        /// </summary>
        private Point lastDragPoint;

        private Library m_encxlib;
        private S57Manager m_s57mgr;
        private S57Draw m_s57draw;

        private System.ComponentModel.IContainer components = null;
        private MenuStrip menuStrip1;
        private ToolStripMenuItem depthUnitsToolStripMenuItem;
        private ToolStripMenuItem toolStripMenuItemDepthUnitsM;
        private ToolStripMenuItem toolStripMenuItemDepthUnitsF;
        private ToolStripMenuItem depthZonesToolStripMenuItem;
        private ToolStripMenuItem toolStripMenuItemDepthZone2;
        private ToolStripMenuItem toolStripMenuItemDepthZone4;
        private ToolStripMenuItem toolStripMenuItemDepthZone8;
        private ToolStripMenuItem zoomFactorToolStripMenuItem;
        private ToolStripMenuItem toolStripMenuItemZoomFactor2;
        private ToolStripMenuItem toolStripMenuItemZoomFactor5;
        private ToolStripMenuItem toolStripMenuItemZoomFactor10;
        private ToolStripMenuItem toolStripMenuItemDepthUnitsMECDIS;
        private ToolStripMenuItem otherToolStripMenuItem;
        private ToolStripMenuItem declutterToolStripMenuItem;
        private ToolStripMenuItem declutterTextToolStripMenuItem;
        private ToolStripMenuItem declutterSoundingsToolStripMenuItem;

        public Form1()
        {
            pixelsPerMeter = 0.05;
            InitializeComponent();

            // The objects are set up in a fixed order: the library is constructed first, the
            // manager opens the chart store with it, and the drawer is then given the manager.
            m_encxlib = new Library();
            m_encxlib.Construct("", "");

            m_s57mgr = new S57Manager();
            S57ManagerInitialisationData s57InitData = new S57ManagerInitialisationData();
            s57InitData.SencPath = SencPath();
            s57InitData.ReadOnly = true;

            // Gives the manager a colour override to use when it opens the chart store: one named
            // colour with three colour values.
            S57Colour s57DeepColour = new S57Colour();
            s57DeepColour.Construct("DEPIT");

            S57ColourValue s57DeepColourValue = new S57ColourValue();
            s57DeepColourValue.Construct(s57DeepColour, 0x8080FF, 0x40407F, 0x20203F);

            S57ColourValues s57InitColours = new S57ColourValues();
            s57InitColours.Add(s57DeepColourValue);

            s57InitData.ColourValues = s57InitColours;
            m_s57mgr.OpenSenc2(m_encxlib, s57InitData);

            m_s57draw = new S57Draw();
            m_s57draw.SetManager(m_s57mgr);

            // Configure display settings
            IS57DisplaySettings s57DisplaySettings = m_s57draw.DisplaySettings;

            // Depth contours rise from 2 to 20 metres, so each zone boundary lies deeper than the
            // one before it.
            s57DisplaySettings.NumDepthZones = 8;
            s57DisplaySettings.VeryShallowContourMetres = 2.0;
            s57DisplaySettings.ShallowContourMetres = 4.0;
            s57DisplaySettings.SlightlyShallowContourMetres = 8.0;
            s57DisplaySettings.SafetyContourMetres = 10.0;
            s57DisplaySettings.SlightlyDeepContourMetres = 12.0;
            s57DisplaySettings.DeepContourMetres = 15.0;
            s57DisplaySettings.VeryDeepContourMetres = 20.0;
            s57DisplaySettings.set_ViewingGroup(33010, true);
            s57DisplaySettings.CompilationScaleZoomFactor = 10;
            S57ObjectClass s57SoundingsClass = new S57ObjectClass();
            s57SoundingsClass.Construct("SOUNDG");
            s57DisplaySettings.SetScaminForObjectClass(s57SoundingsClass, 10000000);
            s57DisplaySettings.ImprovementsLevel = S57DisplayImprovements.S57DisplayImprovements_Level1;

            using (Graphics graphics = CreateGraphics())
            {
                // 0.0254 metres per inch divided by dots per inch gives the width of one screen
                // pixel in metres. This must be set before the scale is calculated below, because
                // that calculation reads the value back.
                m_s57draw.PixelSizeMetres = 0.0254 / graphics.DpiX;
            }

            PixelPoint chartCentre = new PixelPoint();
            chartCentre.X = -1.0f;
            chartCentre.Y = -1.0f;
            double pixelSizeMetres = m_s57draw.PixelSizeMetres;
            // Gives a scale denominator. For example, at 96 DPI a pixel is about 0.000265 m wide,
            // and 1 / (0.05 × 0.000265) is about 75590. The cast drops the fractional part.
            double displayScale = 1.0 / (pixelsPerMeter * pixelSizeMetres);
            m_s57draw.SetDisplayScale((int)displayScale, chartCentre);

            GeoPoint position = new GeoPoint();
            position.Lat = 53.57252;
            position.Lon = 0.1046;

            // Uses the same chartCentre point that was passed to SetDisplayScale.
            m_s57draw.SetPosition(position, chartCentre);

            // Update UI
            toolStripMenuItemDepthZone2.Checked = s57DisplaySettings.NumDepthZones == 2;
            toolStripMenuItemDepthZone4.Checked = s57DisplaySettings.NumDepthZones == 4;
            toolStripMenuItemDepthZone8.Checked = s57DisplaySettings.NumDepthZones == 8;
            toolStripMenuItemDepthUnitsMECDIS.Checked = s57DisplaySettings.DepthDisplayUnits == S57DepthDisplayUnits.DDU_MetresECDIS;
            toolStripMenuItemDepthUnitsM.Checked = s57DisplaySettings.DepthDisplayUnits == S57DepthDisplayUnits.DDU_Metres;
            toolStripMenuItemDepthUnitsF.Checked = s57DisplaySettings.DepthDisplayUnits == S57DepthDisplayUnits.DDU_Feet;
            toolStripMenuItemZoomFactor2.Checked = s57DisplaySettings.CompilationScaleZoomFactor == 2;
            toolStripMenuItemZoomFactor5.Checked = s57DisplaySettings.CompilationScaleZoomFactor == 5;
            toolStripMenuItemZoomFactor10.Checked = s57DisplaySettings.CompilationScaleZoomFactor == 10;
            // Declutter display
            bool isDeclutter = (s57DisplaySettings.ImprovementsLevel != S57DisplayImprovements.S57DisplayImprovements_Nothing);
            declutterToolStripMenuItem.Checked = isDeclutter;
            declutterTextToolStripMenuItem.Checked = s57DisplaySettings.DeclutterText;
            declutterSoundingsToolStripMenuItem.Checked = s57DisplaySettings.DeclutterSoundings;
        }

        /// <summary>
        /// The bitmap is created only on the first paint after startup or after a resize. The
        /// drawer's size is set at the same moment, so the two always match.
        /// </summary>
        private void OnPaint(object sender, PaintEventArgs e)
        {
            if (backgroundImage == null)
            {
                // Returns without drawing when the client area has no room below the menu, for
                // example when the window is minimised, because a Bitmap with zero or negative
                // size cannot be created.
                if (ClientSize.Width == 0 || ClientSize.Height - menuStrip1.Height <= 0)
                    return;

                backgroundImage = new Bitmap(ClientSize.Width, ClientSize.Height - menuStrip1.Height);

                PixelSize pixelSize = new PixelSize();
                pixelSize.Height = ClientSize.Height - menuStrip1.Height;
                pixelSize.Width = ClientSize.Width;
                m_s57draw.SetSize(pixelSize);
            }

            using (Graphics graphics = Graphics.FromImage(backgroundImage))
            {
                graphics.Clear(Color.DarkGray);
                // The drawer paints through a GDI device context. The handle taken from the
                // bitmap's Graphics must be released before that Graphics is used again or
                // disposed.
                IntPtr hdc = graphics.GetHdc();
                m_s57draw.Draw(hdc.ToInt32());
                graphics.ReleaseHdc(hdc);
            }
            // Draws the bitmap just below the menu strip; ChartPoint makes the matching offset for
            // mouse input.
            e.Graphics.DrawImage(backgroundImage, 0, menuStrip1.Height);
        }

        /// <summary>
        /// Disposes the cached bitmap so the next paint builds a new one at the new client size.
        /// </summary>
        private void OnResize(object sender, EventArgs e)
        {
            if (backgroundImage != null)
            {
                backgroundImage.Dispose();
                backgroundImage = null;
            }
            Invalidate();
        }

        /// <summary>
        /// Left empty so the form does not erase its background. The chart bitmap fills everything
        /// below the menu strip, and the menu strip paints itself.
        /// </summary>
        protected override void OnPaintBackground(PaintEventArgs e)
        {
        }

        /// <summary>
        /// Turns form coordinates into chart-bitmap coordinates by removing the menu strip height.
        /// For example, a click at (200, 40) with a 28-pixel menu becomes (200, 12).
        /// </summary>
        private PixelPoint ChartPoint(Point formPoint)
        {
            PixelPoint pixelPoint = new PixelPoint();
            pixelPoint.X = formPoint.X;
            pixelPoint.Y = formPoint.Y - menuStrip1.Height;
            return pixelPoint;
        }

        private void OnMouseWheel(object sender, MouseEventArgs e)
        {
            wheelDelta += e.Delta;

            // Integer division rounds toward zero. With a scroll delta of 120, a total of 150
            // gives 1 step and leaves 30, and a total of -150 gives -1 step and leaves -30.
            int numberSteps = wheelDelta / SystemInformation.MouseWheelScrollDelta;
            if (numberSteps == 0)
                return;

            wheelDelta -= numberSteps * SystemInformation.MouseWheelScrollDelta;

            bool isChanged;
            int displayScale;
            // The step count is passed with its sign flipped. isChanged comes back false when no
            // new scale results, and in that case nothing is redrawn.
            m_s57draw.CalculateNewDisplayScale(out isChanged, out displayScale, m_s57draw.DisplayScale, -numberSteps, 0);

            if (isChanged)
            {
                // The new scale is anchored at the cursor's chart pixel, not at a fixed centre.
                m_s57draw.SetDisplayScale(displayScale, ChartPoint(e.Location));
                Invalidate();
            }
        }

        private void OnMouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                dragOrigin = m_s57draw.GeoPix.GeoPointFromPixelPoint(ChartPoint(e.Location));
                lastDragPoint = e.Location;
            }
        }

        private void OnMouseMove(object sender, MouseEventArgs e)
        {
            // Does nothing until a left button has been pressed at least once, and ignores moves
            // made without the left button held down.
            if (dragOrigin == null || e.Button != MouseButtons.Left)
                return;

            // Places the chart position captured at mouse-down under the current cursor, so the
            // chart follows the pointer.
            m_s57draw.SetPosition(dragOrigin, ChartPoint(e.Location));
            // Passes the movement as previous position minus current position. For example, moving
            // from (100, 50) to (110, 55) passes (-10, -5).
            m_s57draw.AdjustAreaSymbolOffsets(lastDragPoint.X - e.X, lastDragPoint.Y - e.Y);
            lastDragPoint = e.Location;
            Invalidate();
        }

        /// <summary>
        /// The three depth-zone items work like radio buttons: each handler sets the value, ticks
        /// its own item and clears the other two. The depth-unit and zoom-factor handlers below
        /// follow the same pattern.
        /// </summary>
        private void toolStripMenuItemDepthZone2_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.NumDepthZones = 2;
            toolStripMenuItemDepthZone2.Checked = true;
            toolStripMenuItemDepthZone4.Checked = false;
            toolStripMenuItemDepthZone8.Checked = false;
            Invalidate();
        }

        private void toolStripMenuItemDepthZone4_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.NumDepthZones = 4;
            toolStripMenuItemDepthZone2.Checked = false;
            toolStripMenuItemDepthZone4.Checked = true;
            toolStripMenuItemDepthZone8.Checked = false;
            Invalidate();
        }

        private void toolStripMenuItemDepthZone8_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.NumDepthZones = 8;
            toolStripMenuItemDepthZone2.Checked = false;
            toolStripMenuItemDepthZone4.Checked = false;
            toolStripMenuItemDepthZone8.Checked = true;
            Invalidate();
        }

        private void toolStripMenuItemDepthUnitsMECDIS_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.DepthDisplayUnits = S57DepthDisplayUnits.DDU_MetresECDIS;
            toolStripMenuItemDepthUnitsMECDIS.Checked = true;
            toolStripMenuItemDepthUnitsM.Checked = false;
            toolStripMenuItemDepthUnitsF.Checked = false;
            Invalidate();
        }

        private void toolStripMenuItemDepthUnitsM_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.DepthDisplayUnits = S57DepthDisplayUnits.DDU_Metres;
            toolStripMenuItemDepthUnitsMECDIS.Checked = false;
            toolStripMenuItemDepthUnitsM.Checked = true;
            toolStripMenuItemDepthUnitsF.Checked = false;
            Invalidate();
        }

        private void toolStripMenuItemDepthUnitsF_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.DepthDisplayUnits = S57DepthDisplayUnits.DDU_Feet;
            toolStripMenuItemDepthUnitsMECDIS.Checked = false;
            toolStripMenuItemDepthUnitsM.Checked = false;
            toolStripMenuItemDepthUnitsF.Checked = true;
            Invalidate();
        }

        private void toolStripMenuItemZoomFactor2_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.CompilationScaleZoomFactor = 2;
            toolStripMenuItemZoomFactor2.Checked = true;
            toolStripMenuItemZoomFactor5.Checked = false;
            toolStripMenuItemZoomFactor10.Checked = false;
            Invalidate();
        }

        private void toolStripMenuItemZoomFactor5_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.CompilationScaleZoomFactor = 5;
            toolStripMenuItemZoomFactor2.Checked = false;
            toolStripMenuItemZoomFactor5.Checked = true;
            toolStripMenuItemZoomFactor10.Checked = false;
            Invalidate();
        }

        private void toolStripMenuItemZoomFactor10_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.CompilationScaleZoomFactor = 10;
            toolStripMenuItemZoomFactor2.Checked = false;
            toolStripMenuItemZoomFactor5.Checked = false;
            toolStripMenuItemZoomFactor10.Checked = true;
            Invalidate();
        }

        /// <summary>
        /// Uses the SencPath app setting if it holds anything other than blank text. Otherwise it
        /// builds a default path: under Program Files (x86) on a 64-bit OS, and under Program Files
        /// otherwise.
        /// </summary>
        private string SencPath()
        {
            string path = ConfigurationManager.AppSettings["SencPath"];
            return !string.IsNullOrWhiteSpace(path)
                ? path
                : System.IO.Path.Combine(
                    Environment.Is64BitOperatingSystem
                        ? Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
                        : Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles),
                    "ENCX SDK",
                    @"senc_demo");
        }

        private void declutterToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Any level other than Nothing counts as on. Clicking turns it off, and clicking again
            // turns on Level1, not whatever level was set before.
            bool isDeclutter = (m_s57draw.DisplaySettings.ImprovementsLevel != S57DisplayImprovements.S57DisplayImprovements_Nothing);
            m_s57draw.DisplaySettings.ImprovementsLevel = isDeclutter ? S57DisplayImprovements.S57DisplayImprovements_Nothing : S57DisplayImprovements.S57DisplayImprovements_Level1;
            declutterToolStripMenuItem.Checked = !isDeclutter;
            Invalidate();
        }

        private void declutterTextToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Toggles the setting and then ticks the item from the value read back, so the menu
            // follows what the settings object actually holds.
            m_s57draw.DisplaySettings.DeclutterText = !(m_s57draw.DisplaySettings.DeclutterText);
            declutterTextToolStripMenuItem.Checked = m_s57draw.DisplaySettings.DeclutterText;
            Invalidate();
        }

        private void declutterSoundingsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            m_s57draw.DisplaySettings.DeclutterSoundings = !(m_s57draw.DisplaySettings.DeclutterSoundings);
            declutterSoundingsToolStripMenuItem.Checked = m_s57draw.DisplaySettings.DeclutterSoundings;
            Invalidate();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the menu strip and its four drop-downs, and wires the paint, resize, mouse and
        /// click events to the handlers above.
        /// </summary>
        private void InitializeComponent()
        {
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.depthUnitsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemDepthUnitsMECDIS = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemDepthUnitsM = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemDepthUnitsF = new System.Windows.Forms.ToolStripMenuItem();
            this.depthZonesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemDepthZone2 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemDepthZone4 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemDepthZone8 = new System.Windows.Forms.ToolStripMenuItem();
            this.zoomFactorToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemZoomFactor2 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemZoomFactor5 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemZoomFactor10 = new System.Windows.Forms.ToolStripMenuItem();
            this.otherToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.declutterToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.declutterTextToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.declutterSoundingsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.menuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // menuStrip1
            // 
            this.menuStrip1.ImageScalingSize = new System.Drawing.Size(20, 20);
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.depthUnitsToolStripMenuItem,
            this.depthZonesToolStripMenuItem,
            this.zoomFactorToolStripMenuItem,
            this.otherToolStripMenuItem});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Padding = new System.Windows.Forms.Padding(8, 2, 0, 2);
            this.menuStrip1.Size = new System.Drawing.Size(668, 28);
            this.menuStrip1.TabIndex = 1;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // depthUnitsToolStripMenuItem
            // 
            this.depthUnitsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItemDepthUnitsMECDIS,
            this.toolStripMenuItemDepthUnitsM,
            this.toolStripMenuItemDepthUnitsF});
            this.depthUnitsToolStripMenuItem.Name = "depthUnitsToolStripMenuItem";
            this.depthUnitsToolStripMenuItem.Size = new System.Drawing.Size(97, 24);
            this.depthUnitsToolStripMenuItem.Text = "Depth units";
            // 
            // toolStripMenuItemDepthUnitsMECDIS
            // 
            this.toolStripMenuItemDepthUnitsMECDIS.Name = "toolStripMenuItemDepthUnitsMECDIS";
            this.toolStripMenuItemDepthUnitsMECDIS.Size = new System.Drawing.Size(173, 26);
            this.toolStripMenuItemDepthUnitsMECDIS.Text = "Metres ECDIS";
            this.toolStripMenuItemDepthUnitsMECDIS.Click += new System.EventHandler(this.toolStripMenuItemDepthUnitsMECDIS_Click);
            // 
            // toolStripMenuItemDepthUnitsM
            // 
            this.toolStripMenuItemDepthUnitsM.Name = "toolStripMenuItemDepthUnitsM";
            this.toolStripMenuItemDepthUnitsM.Size = new System.Drawing.Size(173, 26);
            this.toolStripMenuItemDepthUnitsM.Text = "Metres";
            this.toolStripMenuItemDepthUnitsM.Click += new System.EventHandler(this.toolStripMenuItemDepthUnitsM_Click);
            // 
            // toolStripMenuItemDepthUnitsF
            // 
            this.toolStripMenuItemDepthUnitsF.Name = "toolStripMenuItemDepthUnitsF";
            this.toolStripMenuItemDepthUnitsF.Size = new System.Drawing.Size(173, 26);
            this.toolStripMenuItemDepthUnitsF.Text = "Feet";
            this.toolStripMenuItemDepthUnitsF.Click += new System.EventHandler(this.toolStripMenuItemDepthUnitsF_Click);
            // 
            // depthZonesToolStripMenuItem
            // 
            this.depthZonesToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItemDepthZone2,
            this.toolStripMenuItemDepthZone4,
            this.toolStripMenuItemDepthZone8});
            this.depthZonesToolStripMenuItem.Name = "depthZonesToolStripMenuItem";
            this.depthZonesToolStripMenuItem.Size = new System.Drawing.Size(104, 24);
            this.depthZonesToolStripMenuItem.Text = "Depth zones";
            // 
            // toolStripMenuItemDepthZone2
            // 
            this.toolStripMenuItemDepthZone2.Name = "toolStripMenuItemDepthZone2";
            this.toolStripMenuItemDepthZone2.Size = new System.Drawing.Size(92, 26);
            this.toolStripMenuItemDepthZone2.Text = "2";
            this.toolStripMenuItemDepthZone2.Click += new System.EventHandler(this.toolStripMenuItemDepthZone2_Click);
            // 
            // toolStripMenuItemDepthZone4
            // 
            this.toolStripMenuItemDepthZone4.Name = "toolStripMenuItemDepthZone4";
            this.toolStripMenuItemDepthZone4.Size = new System.Drawing.Size(92, 26);
            this.toolStripMenuItemDepthZone4.Text = "4";
            this.toolStripMenuItemDepthZone4.Click += new System.EventHandler(this.toolStripMenuItemDepthZone4_Click);
            // 
            // toolStripMenuItemDepthZone8
            // 
            this.toolStripMenuItemDepthZone8.Name = "toolStripMenuItemDepthZone8";
            this.toolStripMenuItemDepthZone8.Size = new System.Drawing.Size(92, 26);
            this.toolStripMenuItemDepthZone8.Text = "8";
            this.toolStripMenuItemDepthZone8.Click += new System.EventHandler(this.toolStripMenuItemDepthZone8_Click);
            // 
            // zoomFactorToolStripMenuItem
            // 
            this.zoomFactorToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItemZoomFactor2,
            this.toolStripMenuItemZoomFactor5,
            this.toolStripMenuItemZoomFactor10});
            this.zoomFactorToolStripMenuItem.Name = "zoomFactorToolStripMenuItem";
            this.zoomFactorToolStripMenuItem.Size = new System.Drawing.Size(105, 24);
            this.zoomFactorToolStripMenuItem.Text = "Zoom Factor";
            // 
            // toolStripMenuItemZoomFactor2
            // 
            this.toolStripMenuItemZoomFactor2.Name = "toolStripMenuItemZoomFactor2";
            this.toolStripMenuItemZoomFactor2.Size = new System.Drawing.Size(100, 26);
            this.toolStripMenuItemZoomFactor2.Text = "2";
            this.toolStripMenuItemZoomFactor2.Click += new System.EventHandler(this.toolStripMenuItemZoomFactor2_Click);
            // 
            // toolStripMenuItemZoomFactor5
            // 
            this.toolStripMenuItemZoomFactor5.Name = "toolStripMenuItemZoomFactor5";
            this.toolStripMenuItemZoomFactor5.Size = new System.Drawing.Size(100, 26);
            this.toolStripMenuItemZoomFactor5.Text = "5";
            this.toolStripMenuItemZoomFactor5.Click += new System.EventHandler(this.toolStripMenuItemZoomFactor5_Click);
            // 
            // toolStripMenuItemZoomFactor10
            // 
            this.toolStripMenuItemZoomFactor10.Name = "toolStripMenuItemZoomFactor10";
            this.toolStripMenuItemZoomFactor10.Size = new System.Drawing.Size(100, 26);
            this.toolStripMenuItemZoomFactor10.Text = "10";
            this.toolStripMenuItemZoomFactor10.Click += new System.EventHandler(this.toolStripMenuItemZoomFactor10_Click);
            // 
            // otherToolStripMenuItem
            // 
            this.otherToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.declutterToolStripMenuItem,
            this.declutterTextToolStripMenuItem,
            this.declutterSoundingsToolStripMenuItem});
            this.otherToolStripMenuItem.Name = "otherToolStripMenuItem";
            this.otherToolStripMenuItem.Size = new System.Drawing.Size(58, 24);
            this.otherToolStripMenuItem.Text = "Other";
            // 
            // declutterToolStripMenuItem
            // 
            this.declutterToolStripMenuItem.Name = "declutterToolStripMenuItem";
            this.declutterToolStripMenuItem.Size = new System.Drawing.Size(145, 26);
            this.declutterToolStripMenuItem.Text = "Declutter";
            this.declutterToolStripMenuItem.Click += new System.EventHandler(this.declutterToolStripMenuItem_Click);
            // 
            // declutterTextToolStripMenuItem
            // 
            this.declutterTextToolStripMenuItem.Name = "declutterTextToolStripMenuItem";
            this.declutterTextToolStripMenuItem.Size = new System.Drawing.Size(224, 26);
            this.declutterTextToolStripMenuItem.Text = "Declutter text";
            this.declutterTextToolStripMenuItem.Click += new System.EventHandler(this.declutterTextToolStripMenuItem_Click);
            // 
            // declutterSoundingsToolStripMenuItem
            // 
            this.declutterSoundingsToolStripMenuItem.Name = "declutterSoundingsToolStripMenuItem";
            this.declutterSoundingsToolStripMenuItem.Size = new System.Drawing.Size(224, 26);
            this.declutterSoundingsToolStripMenuItem.Text = "Declutter soundings";
            this.declutterSoundingsToolStripMenuItem.Click += new System.EventHandler(this.declutterSoundingsToolStripMenuItem_Click);
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(668, 639);
            this.Controls.Add(this.menuStrip1);
            this.MainMenuStrip = this.menuStrip1;
            this.Margin = new System.Windows.Forms.Padding(4);
            this.Name = "Form1";
            this.Text = "ENC Display Settings";
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.OnPaint);
            this.Resize += new System.EventHandler(this.OnResize);
            this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.OnMouseDown);
            this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.OnMouseMove);
            this.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OnMouseWheel);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
