/*
 * Hosts an S57Draw chart renderer in a WinForms control and sizes it to the area left beside two
 * docked scroll bars. It paints the chart to the window or to a printed page, then raises a static
 * overlay event so other code can draw on top. The mouse wheel zooms around the cursor, and a
 * left-button drag pans by keeping the geographic point grabbed at mouse down under the cursor.
 * The scroll bars act as relative controls: each move becomes a pixel shift of the chart centre,
 * and the bar is then re-centred. Init must supply the draw object first; until then handlers
 * return early and painting shows placeholder text.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Windows.Forms;
using ENCX;

namespace EncXControls
{
    public class S57Control : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// Docked at the bottom and right; when visible, their thickness is subtracted from the
        /// area given to the chart.
        /// </summary>
        private System.Windows.Forms.HScrollBar hScrollBar;
        private System.Windows.Forms.VScrollBar vScrollBar;
        private System.Windows.Forms.Timer tmrScroll;
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Stays null until Init runs, and every handler checks it before use.
        /// </summary>
        private S57Draw m_s57Draw;
        private DongleObserver m_dongleObserver;

        /// <summary>
        /// Sums partial wheel deltas in one direction until they add up to a whole detent, so
        /// high-resolution wheels still zoom one step per notch.
        /// </summary>
        private int mouseWheelDeltaAccumulator;
        private const int WHEEL_DELTA = 120; /* Value for rolling one detent, from WinUser.h */

        /// <summary>
        /// Geographic point under the cursor when the left button went down; panning keeps this
        /// point under the moving cursor.
        /// </summary>
        private GeoPoint m_geoDragOrigin;
        /// <summary>
        /// Pixel position at mouse down, then the last position applied while panning; it is both
        /// the threshold origin and the base of each symbol-offset delta.
        /// </summary>
        private Point m_ptLastDrag;
        /// <summary>
        /// Set once the drag passes the system drag threshold, and kept until the next mouse down,
        /// so the click that ends a pan is swallowed.
        /// </summary>
        private bool m_bPanning;

        /// <summary>
        /// Pixel distances for arrow clicks and page clicks on the bars, recomputed from the chart
        /// size in ResetScrollPos.
        /// </summary>
        private SSize m_sizeSmallScroll;
        private SSize m_sizeLargeScroll;
        /// <summary>
        /// Bar values treated as each bar's zero point; thumb movements are measured from them.
        /// </summary>
        private int m_nScrollBarCentreX;
        private int m_nScrollBarCentreY;

        /// <summary>
        /// Plain pair of ints holding per-axis pixel sizes or scroll distances.
        /// </summary>
        private struct SSize
        {
            public int x;
            public int y;
            public SSize(int xIn, int yIn) { x = xIn; y = yIn; }
        };

        public S57Control()
        {
            /* This call is required by the Windows.Forms Designer. */
            InitializeComponent();
            // The control paints everything itself, repaints on resize, and draws through a back
            // buffer with no separate background erase to avoid flicker.
            SetStyle(ControlStyles.UserPaint 
                | ControlStyles.ResizeRedraw 
                | ControlStyles.AllPaintingInWmPaint 
                | ControlStyles.DoubleBuffer,
                true);
        }

        /// <summary>
        /// A hidden vertical bar counts as zero width, so the chart gets the full control width.
        /// </summary>
        public int ClientWidth
        {
            get { return Width - vScrollBarWidth; }
        }

        public int ClientHeight
        {
            get { return Height - hScrollBarHeight; }
        }


        /// <summary>
        /// Takes the draw object to show, sizes it to the control, centres the scroll bars and
        /// repaints on every dongle change, since chart data depends on the dongle.
        /// </summary>
        public void Init(S57Draw s57Draw, Dongle dongle)
        {
            m_s57Draw = s57Draw;
            // The bars are relative controls (see OnScrollBy): a wide range keeps the thumb free.
            hScrollBar.Maximum = vScrollBar.Maximum = 10000;
            // Subscribing after registration makes every dongle change repaint the chart.
            m_dongleObserver = new DongleObserverClass();
            m_dongleObserver.Register(dongle);
            m_dongleObserver.OnDongleChangeEvt += OnDongleChanged;
            // The chart must be resized before the bars are re-centred, because the centre is
            // computed from the chart size.
            if (DoOnSize())
                ResetScrollPos(ScrollBar.SB_BOTH);
            Invalidate();
        }

        ////////////////////////////////////////////////////////////////////////
        // Event Handlers
        private void OnDongleChanged()
        {
			// A repaint is enough; Draw renders the chart again with whatever the dongle now
			// allows.
			Invalidate();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>

        protected override void Dispose( bool disposing )
        {
            if( disposing && components != null )
                components.Dispose();
            base.Dispose( disposing );
        }

        #region Component Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.hScrollBar = new System.Windows.Forms.HScrollBar();
            this.vScrollBar = new System.Windows.Forms.VScrollBar();
            this.tmrScroll = new System.Windows.Forms.Timer(this.components);
            this.SuspendLayout();
            // 
            // hScrollBar
            // 
            this.hScrollBar.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.hScrollBar.Location = new System.Drawing.Point(0, 133);
            this.hScrollBar.Name = "hScrollBar";
            this.hScrollBar.Size = new System.Drawing.Size(150, 17);
            this.hScrollBar.TabIndex = 0;
            this.hScrollBar.Scroll += new System.Windows.Forms.ScrollEventHandler(this.OnHScroll);
            this.hScrollBar.VisibleChanged += new System.EventHandler(this.OnSBVisibleChanged);
            // 
            // vScrollBar
            // 
            this.vScrollBar.Dock = System.Windows.Forms.DockStyle.Right;
            this.vScrollBar.Location = new System.Drawing.Point(133, 0);
            this.vScrollBar.Name = "vScrollBar";
            this.vScrollBar.Size = new System.Drawing.Size(17, 133);
            this.vScrollBar.TabIndex = 1;
            this.vScrollBar.Scroll += new System.Windows.Forms.ScrollEventHandler(this.OnVScroll);
            this.vScrollBar.VisibleChanged += new System.EventHandler(this.OnSBVisibleChanged);
            // 
            // S57Control
            //
			this.Controls.Add(this.vScrollBar);
            this.Controls.Add(this.hScrollBar);
            this.Name = "S57Control";
            this.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OnMouseWheel);
            this.ResumeLayout(false);

        }

        #endregion

        /// <summary>
        /// Renders the whole current chart view stretched to fill the printed page, then lets
        /// overlay handlers draw using chart pixel coordinates.
        /// </summary>
        public void PrintPage(System.Drawing.Printing.PrintPageEventArgs e)
        {
            if (m_s57Draw == null) return;
            // Convert the page bounds from 0.01 inch units to device units
            double sx = e.PageBounds.Width  / 100.0;
            // PageBounds is in hundredths of an inch; for example, a width of 850 gives 8.5
            // inches, and at 600 DpiX that gives 5100 device units.
            double sy = e.PageBounds.Height / 100.0;
            double inx = sx * e.Graphics.DpiX;
            double iny = sy * e.Graphics.DpiY;

            GdiHelper gdi = new GdiHelper(e.Graphics);
            // Anisotropic mapping lets x and y scale independently, so the chart's window extent
            // maps onto the page's viewport extent even when the aspect ratios differ.
            gdi.SetMapMode(GdiHelper.MapMode.MM_ANISOTROPIC);
            gdi.SetViewportExt((int)inx, (int)iny);

            PixelSize sizeS57 = m_s57Draw.GetSize(); /* Get full S57 window size */
            gdi.SetWindowOrg(0, 0);
            // The window extent equals the on-screen chart size in pixels, so Draw uses its usual
            // coordinates and GDI scales them to the page.
            gdi.SetWindowExt(sizeS57.Width, sizeS57.Height);
            
            m_s57Draw.Draw(gdi.HDC);
            // The helper's device context is released before e.Graphics is drawn on again for the
            // overlays.
            gdi.Release();
 

            if (PaintOverlaysEvent != null)
            {
                e.Graphics.PageUnit = GraphicsUnit.Pixel;

                // Maps chart pixels to page device pixels; for example, 5100 device units over an
                // 850-pixel-wide chart gives a factor of 6.
                float xfactor = ((float)inx) / sizeS57.Width;
                float yfactor = ((float)iny) / sizeS57.Height;

                e.Graphics.ResetTransform();
                e.Graphics.ScaleTransform(xfactor, yfactor, MatrixOrder.Prepend);
                e.Graphics.TranslateTransform(0, 0, MatrixOrder.Prepend);

                // Set clipping to the S57 display window
                Rectangle rc = new Rectangle();
                rc.X = 0;
                rc.Y = 0;
                rc.Width  = sizeS57.Width  - 1;
                rc.Height = sizeS57.Height - 1;
                // The clip rectangle is in chart pixels and is scaled by the transform, so
                // overlays cannot spill outside the printed chart area.
                e.Graphics.Clip = new Region(rc);
               
                /* We use the graphics transform so the control can draw overlayed
                   objects without worrying about the current scroll position and
                   view scale. While it is moderately hard to just draw buoy, beacons,
                   aionsm and tide widgets, on the transformed graphics object, it is
                   practically impossible to draw country names or a zoom slider. */
                PaintOverlaysEvent(this, e.Graphics);
            }
        }

        /// <summary>
        /// Draws the chart through a raw device context, then draws the frame and overlays with
        /// GDI+ on the same Graphics.
        /// </summary>
        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            base.OnPaint(e);

            if (m_s57Draw != null)
            {
                PixelSize s57Size = m_s57Draw.GetSize();
			
                // Graphics cannot be used while its HDC is held, so the frame and overlays are
                // drawn only after ReleaseHdc.
                IntPtr hdc = e.Graphics.GetHdc();
                m_s57Draw.Draw(hdc.ToInt32());
                e.Graphics.ReleaseHdc(hdc);

                // Draw a black frame around the S57 image (not required)
                Pen pen = new Pen(Color.Black);
                e.Graphics.DrawRectangle(pen, 0, 0, s57Size.Width - 1, s57Size.Height - 1);
                pen.Dispose();

                if (PaintOverlaysEvent != null)
                {
                    PaintOverlaysEvent(this, e.Graphics);
                }

            }
            else
            {
                // Shown only before Init has supplied a draw object.
                Font font = new Font("Arial", 12.0f);
                Brush brush = new SolidBrush(Color.Blue);
                e.Graphics.DrawString("S57 Draw Control", font, brush, 10, 10);
                font.Dispose();
                brush.Dispose();
            }

        }

        /// <summary>
        /// Pushes the current usable client size to the chart and returns true only when it did so,
        /// so callers know to re-centre the bars. A size of 50 pixels or less on either axis is
        /// ignored; a 40-pixel-tall control leaves the chart at its previous size.
        /// </summary>
        private bool DoOnSize()
        {
            PixelSize sizeS57 = new PixelSizeClass();
            sizeS57.Width  = ClientWidth;
            sizeS57.Height = ClientHeight;
            if (m_s57Draw != null && sizeS57.Width > 50 && sizeS57.Height > 50)
            {
                SuspendLayout();
                m_s57Draw.SetSize(sizeS57);
                ResumeLayout();
				return true;
            }
            return false;
        }

        protected override void OnResize(System.EventArgs e)
        {
            base.OnResize(e);
            if (DoOnSize())
                ResetScrollPos(ScrollBar.SB_BOTH);
        }

        protected override void OnLayout(LayoutEventArgs e)
        {

            // Bar thickness follows the system metrics before the base layout docks the bars.
            vScrollBar.Width = SystemInformation.VerticalScrollBarWidth;
            hScrollBar.Height = SystemInformation.HorizontalScrollBarHeight;
            base.OnLayout(e);
        }

        /// <summary>
        /// Zooms around the cursor position, at most two scale steps per event.
        /// </summary>
        private void OnMouseWheel(object sender, MouseEventArgs e)
        {
            if (m_s57Draw == null)
                return;

            /* With high-resolution mice, one 'click' can send a series of 
               messages with small wheel delta values. For such mice, we add 
               the delta values together, until they reach WHEEL_DELTA, before
               treating the wheel action as a 'click'. */
            if ((e.Delta > 0 && mouseWheelDeltaAccumulator < 0) ||
                (e.Delta < 0 && mouseWheelDeltaAccumulator > 0))
            {
                /* Wheel direction has changed - discard accumulated value */
                mouseWheelDeltaAccumulator = e.Delta;
            }
            else
            {
                mouseWheelDeltaAccumulator += e.Delta;
            }

            // Integer division truncates toward zero, so a delta of -100 gives no clicks and stays
            // accumulated; three 40-unit events reach 120 and give one click.
            int nClicks = mouseWheelDeltaAccumulator/WHEEL_DELTA;
            if (nClicks != 0)
            {
                mouseWheelDeltaAccumulator = 0;
                // The sign is inverted before it is passed to the scale calculation, then clamped;
                // a delta of 360 gives 3, then -3, clamped to -2.
                nClicks = -nClicks;
                if (nClicks < -2)
                    nClicks = -2;
                else if (nClicks > 2)
                    nClicks = 2;
                bool bScaleDifferent;
                int nNewScale;
                m_s57Draw.CalculateNewDisplayScale(out bScaleDifferent, out nNewScale,
                    m_s57Draw.DisplayScale, nClicks, 0);
                if (bScaleDifferent)
                {
                    PixelPoint ptAnchor = new PixelPointClass();
                    ptAnchor.X = e.X;
                    ptAnchor.Y = e.Y;
                    // The point under the cursor is used as the anchor, so the scale change is
                    // centred on it.
                    m_s57Draw.SetDisplayScale(nNewScale, ptAnchor);
                    Invalidate();
                }
            }
        }

        private static ENCX.PixelPoint ToPixelPoint(System.Drawing.Point pt)
        {
            PixelPoint ppt = new PixelPointClass();
            ppt.X = pt.X;
            ppt.Y = pt.Y;
            return ppt;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            m_bPanning = false;

            if (e.Button == MouseButtons.Left && m_s57Draw != null)
            {
                // The geographic point is captured now, so later moves can place it under the
                // cursor regardless of how far the view has moved.
                m_geoDragOrigin = m_s57Draw.GeoPix.GeoPointFromPixelPoint(ToPixelPoint(e.Location));
                m_ptLastDrag = e.Location;
            }

            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (m_geoDragOrigin != null && 
                (e.Button & System.Windows.Forms.MouseButtons.Left) != 0)
            {
                if (!m_bPanning)
                {
                    Size szDrag = SystemInformation.DragSize;
                    // Panning starts only when the cursor moves more than half the system drag
                    // size from the mouse-down point, so a slightly shaky click still counts as a
                    // click.
                    m_bPanning =
                        Math.Abs(e.X - m_ptLastDrag.X) > szDrag.Width / 2 ||
                        Math.Abs(e.Y - m_ptLastDrag.Y) > szDrag.Height / 2;
                }

                if (m_bPanning)
                {
                    // Re-anchors the view so the grabbed geographic point sits under the current
                    // cursor position.
                    m_s57Draw.SetPosition(m_geoDragOrigin, ToPixelPoint(e.Location));
                    // The offset is the pixel movement since the last applied drag position,
                    // matching the content shift.
                    m_s57Draw.AdjustAreaSymbolOffsets(m_ptLastDrag.X - e.X, m_ptLastDrag.Y - e.Y);
                    m_ptLastDrag = e.Location;
                    Invalidate(false);
                }
            }
            base.OnMouseMove(e);
        }

        protected override void OnClick(EventArgs e)
        {
            // Suppresses the click that ends a drag; m_bPanning stays set until the next mouse
            // down resets it.
            if (!m_bPanning)
                base.OnClick(e);
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            if (!m_bPanning)
                base.OnMouseClick(e);
        }

        /// <summary>
        /// Turns a scroll bar event into a vertical pixel distance and scrolls the chart by it; the
        /// bar itself is only a relative input device.
        /// </summary>
        private void OnVScroll(object sender, System.Windows.Forms.ScrollEventArgs e)
        {
            if (m_s57Draw == null)
                return;

            int nNewPos = e.NewValue;
            int nDistance = 0;
            switch (e.Type)
            {
                case ScrollEventType.SmallDecrement:
                    nDistance -= m_sizeSmallScroll.y;
                    break;
                case ScrollEventType.SmallIncrement:
                    nDistance += m_sizeSmallScroll.y;
                    break;
                case ScrollEventType.LargeDecrement:
                    nDistance -= m_sizeLargeScroll.y;
                    break;
                case ScrollEventType.LargeIncrement:
                    nDistance += m_sizeLargeScroll.y;
                    break;
                case ScrollEventType.ThumbTrack:
                    // Successive track events each scroll by the distance since the previous one,
                    // because the tracked centre moves with the thumb.
                    nDistance = nNewPos - m_nScrollBarCentreY;
                    m_nScrollBarCentreY = nNewPos; /* track the draggable thumb */
                    break;
                case ScrollEventType.ThumbPosition:
                    // Scrolls the remaining distance, then snaps the thumb back to the centre so
                    // the next drag has room in both directions.
                    nDistance = nNewPos - m_nScrollBarCentreY;
                    ResetScrollPos(ScrollBar.SB_VERT);
                    break;
                case ScrollEventType.EndScroll:
                    ResetScrollPos(ScrollBar.SB_VERT);
                    break;
            }

            OnScrollBy(0, nDistance, true);
            // Replaces the user's value with the bar's current value, so the bar keeps the
            // position set by OnScrollBy or ResetScrollPos.
            e.NewValue = vScrollBar.Value; /* ensures correct behaviour, even if we don't scroll */
        }

        /// <summary>
        /// Same as OnVScroll, using the horizontal sizes and centre.
        /// </summary>
        private void OnHScroll(object sender, System.Windows.Forms.ScrollEventArgs e)
        {
            if (m_s57Draw == null)
                return;

            int nNewPos = e.NewValue;
            int nDistance = 0;
            switch (e.Type)
            {
                case ScrollEventType.SmallDecrement:
                    nDistance -= m_sizeSmallScroll.x;
                    break;
                case ScrollEventType.SmallIncrement:
                    nDistance += m_sizeSmallScroll.x;
                    break;
                case ScrollEventType.LargeDecrement:
                    nDistance -= m_sizeLargeScroll.x;
                    break;
                case ScrollEventType.LargeIncrement:
                    nDistance += m_sizeLargeScroll.x;
                    break;
                case ScrollEventType.ThumbTrack:
                    nDistance = nNewPos - m_nScrollBarCentreX;
                    m_nScrollBarCentreX = nNewPos; /* track the draggable thumb */
                    break;
                case ScrollEventType.ThumbPosition:
                    nDistance = nNewPos - m_nScrollBarCentreX;
                    ResetScrollPos(ScrollBar.SB_HORZ);
                    break;
                case ScrollEventType.EndScroll:
                    ResetScrollPos(ScrollBar.SB_HORZ);
                    break;
            }

            OnScrollBy(nDistance, 0, true);
            e.NewValue = hScrollBar.Value; /* ensures correct behaviour, even if we don't scroll */
        }


        /// <summary>
        /// Returns false when there is no chart or no distance. Otherwise it shifts the chart
        /// centre by cx, cy pixels, resets the bars to their stored centres and returns true.
        /// </summary>
        private bool OnScrollBy(int cx, int cy, bool bDoScroll)
        {
            /* Do the scroll and update the scroll bars */
            if (m_s57Draw == null)
                return false;

            if (cx != 0 || cy != 0)
            {
                if (bDoScroll)
                {
                    /* Scroll the S57 drawing window and update the scroll bars to suit */
                    GeoPoint geoPosition = m_s57Draw.PositionOfCentre;
                    IGeoPix geoPix = m_s57Draw.GeoPix;

                    /* Might fail if we have scrolled a far distance - e.g. the drawing
                       centre is three degrees away
                    */
                    PixelPoint ptPixelPosition = geoPix.Point(geoPosition);
                    // The shift is applied only when the centre is visible in pixel space;
                    // otherwise the position is left unchanged, but the bars, offsets and repaint
                    // still run.
                    if (geoPix.PointInView)
                    {
                        ptPixelPosition.X += cx;
                        ptPixelPosition.Y += cy;
                        geoPosition = geoPix.GeoPointFromPixelPoint(ptPixelPosition);
                        m_s57Draw.SetPosition(geoPosition, null);
                    }

                    // A stored centre of zero leaves that bar's value as it is.
                    if (m_nScrollBarCentreX != 0)
                        hScrollBar.Value = m_nScrollBarCentreX;
                    if (m_nScrollBarCentreY != 0)
                        vScrollBar.Value = m_nScrollBarCentreY;

                    m_s57Draw.AdjustAreaSymbolOffsets(cx, cy);
                    Invalidate(false);
                }
                return true;
            }
            return false;
        }

        /// <summary>
        /// Returns the chart's current pixel size, or 0 by 0 when there is no draw object.
        /// </summary>
        private SSize GetClientSize()
        {
            SSize size = new SSize();
			
            if (m_s57Draw != null)
            {
				PixelSize s57size = m_s57Draw.GetSize();
				size.x = s57size.Width;
				size.y = s57size.Height;
            }
            return size;
        }

        /// <summary>
        /// SB_BOTH is the bitwise combination of the other two, and ResetScrollPos handles it by
        /// resetting each bar in turn.
        /// </summary>
        private enum ScrollBar
        {
            SB_HORZ = 1,
            SB_VERT = 2,
            SB_BOTH = 3
        }
        
        /// <summary>
        /// Puts the thumb in the middle of the range and sets the page step from the chart size.
        /// </summary>
        private void ResetScrollPos(ScrollBar bar)
        {
            if (bar == ScrollBar.SB_BOTH)
            {
                ResetScrollPos(ScrollBar.SB_VERT);
                ResetScrollPos(ScrollBar.SB_HORZ);
                return;
            }
            
            SSize clientSize = GetClientSize();

            if (bar == ScrollBar.SB_VERT)
            {
                int nClientHeight = clientSize.y;
                // Centres the thumb with the page size taken into account; for example, (10000 + 0
                // - 800) / 2 gives 4600 for an 800-pixel chart.
                int nNewCentre = (vScrollBar.Maximum + vScrollBar.Minimum - nClientHeight) / 2;
                m_nScrollBarCentreY = nNewCentre;
                vScrollBar.Value = nNewCentre;
                vScrollBar.LargeChange = nClientHeight;
            }
            else
            {
                int nClientWidth = clientSize.x;
                int nNewCentre = (hScrollBar.Maximum + hScrollBar.Minimum - nClientWidth) / 2;
                m_nScrollBarCentreX = nNewCentre;
                hScrollBar.Value = nNewCentre;
                hScrollBar.LargeChange = nClientWidth;
            }
        
            // Both axes are recomputed on every call, even when only one bar is reset.
            m_sizeLargeScroll = clientSize;
            m_sizeLargeScroll.x = 4 * m_sizeLargeScroll.x / 5;
            m_sizeLargeScroll.y = 4 * m_sizeLargeScroll.y / 5;
            // For a width of 1000, the large step is 800 and the small step is 800 / 10 + 1 = 81;
            // the +1 keeps the small step above zero for tiny sizes.
            m_sizeSmallScroll.x = m_sizeLargeScroll.x / 10 + 1;
            m_sizeSmallScroll.y = m_sizeLargeScroll.y / 10 + 1;
        }

        public bool ShowScrollBars
        {
            // Reports true only when both bars are visible.
            get { return vScrollBar.Visible && hScrollBar.Visible; }
            set
            {
                vScrollBar.Visible = value;
                hScrollBar.Visible = value;
            }
        }

        private int vScrollBarWidth
        {
            get { return (!vScrollBar.Visible ? 0 : vScrollBar.Width); }
        }

        private int hScrollBarHeight
        {
            get { return(!hScrollBar.Visible ? 0 : hScrollBar.Height); }
        }

        /// <summary>
        /// Resizes the chart to the space gained or lost when a bar is shown or hidden, without
        /// re-centring the bars.
        /// </summary>
        private void OnSBVisibleChanged(object sender, System.EventArgs e)
        {
            DoOnSize();
        }

        public delegate void PaintOverlays(object sender, Graphics gr);
        /// <summary>
        /// Static, so a handler receives paint and print calls from every S57Control instance;
        /// sender identifies which control is drawing.
        /// </summary>
        public static event PaintOverlays PaintOverlaysEvent;
    }
}
