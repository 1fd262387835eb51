/*
 * Shows a raster chart through an ENCX RasDraw object inside a scrolling user control, with drag
 * panning, wheel zoom and printing. The scroll bar values are the view's top-left in chart pixels.
 * Drags and bar events pass them through ScrollTo to SetRect, and resizing updates the view size
 * and the bar ranges. Init must run before a chart is loaded; until then painting shows a
 * placeholder. During a zoom, KeepPosition holds the chart point under the mouse in place. Overlay
 * handlers share one static event and draw on top in chart pixel coordinates.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace EncXControls {
#region RasContainer Client Implementation
public class RasControl : System.Windows.Forms.UserControl {
  #region Static Extra Rendering
  /// <summary>
  /// The event is static, so one handler draws on every RasControl; sender tells which control is
  /// painting or printing.
  /// </summary>
  public delegate void PaintOverlays(object sender, Graphics gr);
  public static event PaintOverlays PaintOverlaysEvent;
  #endregion

  #region Private Data members
  System.ComponentModel.Container components = null;
  #endregion

  #region Constructor/Destructor
  public RasControl() {
    // Required for Windows.Forms Class Composition Designer support
    InitializeComponent();

    // We want this to use a memory image double buffer.
    this.SetStyle(ControlStyles.UserPaint, true);
    // ResizeRedraw makes a resize repaint the whole client area, not only the newly exposed strip.
    this.SetStyle(ControlStyles.ResizeRedraw, true);
    this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
    this.SetStyle(ControlStyles.DoubleBuffer, true);

    // Connect handlers to each of the items we will hook up
    this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.RasControl_MouseDown);
    this.MouseUp += new System.Windows.Forms.MouseEventHandler(this.RasControl_MouseUp);
    this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.RasControl_MouseMove);
    this.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.RasControl_MouseWheel);
  }
  #endregion

  #region Mouse Event Handling
  /// <summary>
  /// Null when no drag is in progress. Otherwise it holds the mouse position at the left-button
  /// press, and m_ptDragOriginScrollPos holds the bar values at that moment.
  /// </summary>
  System.Nullable<System.Drawing.Point> m_ptDragOrigin;
  System.Drawing.Point m_ptDragOriginScrollPos;
  private void RasControl_MouseWheel(object sender, MouseEventArgs e) {
    // Don't allow this while the user is dragging the chart.
    if (m_ptDragOrigin != null) {
      return;
    }

    // Zoom steps in percent: 250 above the 500 threshold and 25 below it. A delta of zero counts
    // as zooming in.
    uint dwButton = 250, dwCButton = 25;
    uint dwThreshold = 500;

    if (e.Delta >= 0) {
      uint dwDelta;
      // At exactly 500, zooming in takes the large step and zooming out the small one. So 475 →
      // 500 → 750 and 750 → 500 → 475 retrace the same values.
      if (Magnify >= dwThreshold)
        dwDelta = dwButton;
      else dwDelta = dwCButton;
      MagnifyAtPoint(Magnify + dwDelta, e.Location);
    } else {
      uint dwDelta;
      if (Magnify <= dwThreshold)
        dwDelta = dwCButton;
      else dwDelta = dwButton;
      MagnifyAtPoint(Magnify - dwDelta, e.Location);
    }
  }

  private void RasControl_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e) {
    if (m_ptDragOrigin != null) {
      // set the scroll bar position
      int iNewHPos, iNewVPos;
      // The view moves opposite to the mouse. With a start scroll of 100 and the mouse moved 40
      // pixels right, the new position is 60.
      iNewHPos = m_ptDragOriginScrollPos.X - (e.X - ((Point)m_ptDragOrigin).X);
      iNewVPos = m_ptDragOriginScrollPos.Y - (e.Y - ((Point)m_ptDragOrigin).Y);
      // determine the minimum and maximum
      ENCX.PixelRect prct = m_rasDraw.GetRect();
      ENCX.PixelSize sz = m_rasDraw.ChartSize;
      // Clamped to 0 through chart size minus view size. When the chart is smaller than the view,
      // Min gives a negative number and Max turns it into 0.
      hScrollBar.Value = System.Math.Max(0, System.Math.Min(sz.Width - prct.Width, iNewHPos ));
      vScrollBar.Value = System.Math.Max(0, System.Math.Min(sz.Height - prct.Height, iNewVPos));
      ScrollTo(hScrollBar.Value, vScrollBar.Value, true);
    }
  }

  private void RasControl_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e) {
    if (e.Button == MouseButtons.Left) {
      m_ptDragOrigin = null;
      this.Capture = false;
    }
  }

  private void RasControl_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e) {
    if (e.Button == MouseButtons.Left) {
      // Capturing the mouse keeps move and up events arriving when the pointer leaves the control
      // during a drag.
      this.Capture = true;
      m_ptDragOrigin = e.Location;
      m_ptDragOriginScrollPos = new Point(hScrollBar.Value, vScrollBar.Value);
    }
  }
  #endregion Mouse Event Handling

  #region Component Events
  public System.Windows.Forms.VScrollBar vScrollBar;
  public System.Windows.Forms.HScrollBar hScrollBar;

  /// <summary> Clean up any resources being used. </summary>
  protected override void Dispose(bool disposing) {
    if (disposing && components != null) {
      components.Dispose();
    }
    base.Dispose(disposing);
  }

  private void InitializeComponent() {
    this.vScrollBar = new System.Windows.Forms.VScrollBar();
      this.hScrollBar = new System.Windows.Forms.HScrollBar();
      this.SuspendLayout();
      // 
      // vScrollBar
      // 
      this.vScrollBar.Dock = System.Windows.Forms.DockStyle.Right;
      this.vScrollBar.Location = new System.Drawing.Point(133, 0);
      this.vScrollBar.Name = "vScrollBar";
      this.vScrollBar.Size = new System.Drawing.Size(17, 133);
      this.vScrollBar.TabIndex = 3;
      this.vScrollBar.Scroll += new System.Windows.Forms.ScrollEventHandler(this.vScrollBar_Scroll);
      // 
      // hScrollBar
      // 
      this.hScrollBar.Dock = System.Windows.Forms.DockStyle.Bottom;
      this.hScrollBar.Location = new System.Drawing.Point(0, 133);
      this.hScrollBar.Name = "hScrollBar";
      this.hScrollBar.Size = new System.Drawing.Size(150, 17);
      this.hScrollBar.TabIndex = 2;
      this.hScrollBar.Scroll += new System.Windows.Forms.ScrollEventHandler(this.hScrollBar_Scroll);
      // 
      // RasControl
      // 
      this.Controls.Add(this.vScrollBar);
      this.Controls.Add(this.hScrollBar);
      this.Name = "RasControl";
      this.ResumeLayout(false);
  }
  #endregion

  ENCX.RasDraw m_rasDraw;
  ENCX.RasManager m_rasMgr;
  ENCX.DongleObserver m_dongleObserver;
  ENCX.IDongle m_dongle;

  bool m_bLoadedChart;
  string m_sChartNumber;

  // Takes the draw object to show, sizes it to the control and reloads the chart on every
  // dongle change, since raster chart data depends on the dongle.
  public void Init(ENCX.RasDraw rasDraw, ENCX.Dongle dongle) {
    m_rasDraw = rasDraw;
    m_dongle = dongle;
    m_dongleObserver = new ENCX.DongleObserverClass();
    m_dongleObserver.Register(dongle);
    // OnDongleChanged goes through TryLoadChart, so a dongle change loads a chart only while none
    // is loaded.
    m_dongleObserver.OnDongleChangeEvt += OnDongleChanged;
    // Sizes the view rectangle to the client area and sets the bar ranges; this is skipped while
    // the control has zero width or height.
    DoOnSize();
    Invalidate();
  }
  public void SetChart(ENCX.RasManager rasMgr, string sChartNumber) {
    // Clearing the flag makes TryLoadChart open the chart even if one is already loaded.
    m_bLoadedChart = false;
    m_rasMgr = rasMgr;
    m_sChartNumber = sChartNumber;
    TryLoadChart();
  }
  public void SetChartPanelAndPosition(ENCX.RasManager rasMgr, ENCX.RasChartPanelIdentifier chartAndPanel, ENCX.GeoPoint position)
  {
	  try
	  {
		m_bLoadedChart = false;
		m_rasMgr = rasMgr;
		// Stored before the open so the error message can name the chart.
		m_sChartNumber = chartAndPanel.ChartIdentifier;
		m_rasDraw.OpenAtPositionOnPanel(m_rasMgr, chartAndPanel, position);
		m_bLoadedChart = true;
		// update scrolls
		SyncScrollBars();
		// Force repaint of client area
		Invalidate();
	  }
	  catch (System.Exception e)
	  {
		  MessageBox.Show("Problem loading chart " + m_sChartNumber + " : " + e.Message);
		  // After a failure the loaded flag stays false, so a later dongle change retries through
		  // TryLoadChart with a plain OpenChart of this chart number.
		  MakeControlBlank();
	  }
  }
  void SyncScrollBars() 
  {
    // calculate the visible size
    SSize szClient = GetClientSize();
    ENCX.PixelSize chartsize = m_rasDraw.ChartSize;
    ENCX.PixelRect prct = m_rasDraw.GetRect();

    // Maximum is the chart size and LargeChange the view size. Value is taken from the current
    // view rectangle, capped at Maximum.
    hScrollBar.Minimum = 0;
    hScrollBar.Maximum = chartsize.Width;
    hScrollBar.LargeChange = szClient.x;
    hScrollBar.SmallChange = szClient.x / 10;
    hScrollBar.Value = System.Math.Min(prct.Left, hScrollBar.Maximum);

    vScrollBar.Minimum = 0;
    vScrollBar.Maximum = chartsize.Height;
    vScrollBar.LargeChange = szClient.y;
    vScrollBar.SmallChange = szClient.y / 10;
    vScrollBar.Value = System.Math.Min(prct.Top, vScrollBar.Maximum);
  }
  private void TryLoadChart() {
	  // Does nothing once a chart is loaded or before a manager has been given.
	  if (!m_bLoadedChart && m_rasMgr != null) {
		  if (m_sChartNumber != null && m_sChartNumber.Length > 0)
		  {
			  // On failure OpenChart has already shown the message. The scroll sizes and repaint
			  // still follow, and the flag stays false for a later retry.
			  m_bLoadedChart = OpenChart(m_sChartNumber);
			  // update scrolls
			  SetScrollSizes();
			  // Force repaint of client area
			  Invalidate();
		  } 
		  else 
		  {
			  MakeControlBlank();
		  }
	  }
  }
  private void MakeControlBlank() 
  {
      OpenChart( "" );
      // update scrolls
      SetScrollSizes();
      // Force repaint of client area
      Invalidate();
  }
  private bool OpenChart(string sChartNumber) {
	// Errors from the draw object are shown in a message box and turned into false instead of
	// being thrown.
	try {
      m_rasDraw.OpenChart(m_rasMgr, sChartNumber);
      return true;
	} catch ( Exception e ) 
	{
      MessageBox.Show("Problem loading chart " + sChartNumber + " : " + e.Message);
	}
	return false;
  }
  
  private void OnDongleChanged() {
    TryLoadChart();
  }

  public int GetHScrollPos() { return hScrollBar.Value; }
  public int GetVScrollPos() { return vScrollBar.Value; }
  public int HPos { get { return hScrollBar.Value; } }
  public int VPos { get { return vScrollBar.Value; } }
  /// <summary>
  /// Excludes the docked vertical bar on the right; ClientHeight likewise excludes the bottom bar.
  /// </summary>
  public int ClientWidth { get { return this.Width - vScrollBar.Width; } }
  public int ClientHeight { get { return this.Height - hScrollBar.Height; } }
  public uint Magnify {
    get {
      // Without a draw object Magnify reports 100.
      if (m_rasDraw == null) {
        return 100;
      }
      return m_rasDraw.Magnify;
    }
  }
  public void MagnifyAtPoint(uint magnifyPercent, Point pos) {
    if (m_rasDraw == null) {
      return;
    }
    // The chart size and mouse point are captured before the magnification changes, since
    // RestorePosition compares the old chart size with the new one.
    KeepPosition keepPosition = new KeepPosition(pos, this);
    m_rasDraw.Magnify = magnifyPercent; // this is the main call to zoom in
    keepPosition.RestorePosition();
  }
  public void MagnifyAtCentre(uint magnifyPercent) {
    // The centre of the whole control, scroll bars included.
    Point ptMouse = new Point(Width / 2, Height / 2);
    MagnifyAtPoint(magnifyPercent, ptMouse);
  }

  public void PrintPage(System.Drawing.Printing.PrintPageEventArgs e) {
    if (m_rasDraw == null) {
      return;
    }
    // PageBounds is in hundredths of an inch: 850 gives 8.5. Times the DPI this is the page size in
    // device pixels, for example 8.5 * 600 = 5100.
    double dPageWidthInches = e.PageBounds.Width / 100.0;
    double dPageHeightInches = e.PageBounds.Height / 100.0;
    double dPageWidthPixels = dPageWidthInches * e.Graphics.DpiX;
    double dPageHeightPixels = dPageHeightInches * e.Graphics.DpiY;
    GdiHelper dcGDI = new GdiHelper(e.Graphics);
    // In MM_ANISOTROPIC the window (the view rectangle in chart pixels) maps onto the viewport
    // (the page in device pixels) with separate x and y scales. An 800 × 600 view on a 5100 × 6600
    // page scales x by 6.375 and y by 11.
    dcGDI.SetMapMode(GdiHelper.MapMode.MM_ANISOTROPIC);
    dcGDI.SetViewportExt((int)dPageWidthPixels, (int)dPageHeightPixels);
    ENCX.PixelRect prctTemp = m_rasDraw.GetRect();
    int iLeft = prctTemp.Left;
    int iTop = prctTemp.Top;
    int iWidth = prctTemp.Width;
    int iHeight = prctTemp.Height;
    dcGDI.SetWindowOrg(iLeft, iTop);
    dcGDI.SetWindowExt(iWidth, iHeight);
    m_rasDraw.Draw(dcGDI.HDC);
    // Released before the overlays run, because the Graphics object can't be drawn on while its
    // HDC is out.
    dcGDI.Release();
    if (PaintOverlaysEvent != null) {
      e.Graphics.PageUnit = GraphicsUnit.Pixel;
      // Scale the overlays to the same extent as the chart.
      float fX = (float)dPageWidthPixels / iWidth;
      float fY = (float)dPageHeightPixels / iHeight;
      e.Graphics.ResetTransform();
      // Both calls prepend, so a point is first shifted by the view's top-left and then scaled.
      // Chart point (iLeft, iTop) lands at page pixel (0, 0).
      e.Graphics.ScaleTransform(fX, fY, System.Drawing.Drawing2D.MatrixOrder.Prepend);
      e.Graphics.TranslateTransform(-iLeft, -iTop, System.Drawing.Drawing2D.MatrixOrder.Prepend);
      Rectangle rectClip = new Rectangle(iLeft, iTop,
        iWidth - 1, iHeight - 1);
      // Clip so that the overlays don't go outside of the scrolling area.
      e.Graphics.Clip = new Region(rectClip);
      PaintOverlaysEvent(this, e.Graphics);
    }
  }
  protected override void OnPaint(System.Windows.Forms.PaintEventArgs e) {
    // Calls the base class OnPaint
    base.OnPaint(e);
    if (m_rasDraw != null) {
      // GdiHelper picks this negative scroll translation up as the viewport origin. Overlay
      // handlers get the same translated Graphics, so they draw in chart pixel coordinates.
      e.Graphics.TranslateTransform(-hScrollBar.Value, -vScrollBar.Value);
      GdiHelper dcGDI = new GdiHelper(e.Graphics);
      m_rasDraw.Draw(dcGDI.HDC);
      dcGDI.Release();
      if (PaintOverlaysEvent != null) {
        PaintOverlaysEvent(this, e.Graphics);
      }
    } else {
      // Placeholder drawn until Init supplies a draw object.
      Font fntDisplay = new Font("Arial", 12);
      Brush brush = new SolidBrush(Color.Blue);
      e.Graphics.DrawString("RAS Draw Control", fntDisplay, brush, 10, 10);
      fntDisplay.Dispose();
      brush.Dispose();
    }
  }
  bool DoOnSize() {
    if (m_rasDraw != null && Width > 0 && Height > 0) {
      this.SuspendLayout();
      // Keeps the current left and top and resizes the view to the client area, then recomputes
      // the bar ranges.
      ENCX.PixelRect prctTemp = m_rasDraw.GetRect();
      prctTemp.Width = ClientWidth;
      prctTemp.Height = ClientHeight;
      m_rasDraw.SetRect(prctTemp);
      this.ResumeLayout();
      SetScrollSizes();
      return true;
    }
    return false;
  }
  protected override void OnResize(System.EventArgs e) {
    base.OnResize(e);
    DoOnSize();
  }
  protected override void OnLayout(System.Windows.Forms.LayoutEventArgs e) {
    // Bar thickness follows the system metrics before the base layout docks the bars.
    vScrollBar.Width = SystemInformation.VerticalScrollBarWidth;
    hScrollBar.Height = SystemInformation.HorizontalScrollBarHeight;

    base.OnLayout(e);
  }
  private SSize GetClientSize() {
    SSize szClient = new SSize();
    if (m_rasDraw != null) {
      ENCX.PixelRect prctTemp = m_rasDraw.GetRect();
      szClient.x = prctTemp.Width;
      szClient.y = prctTemp.Height;
      // Negative sizes are clamped to zero; with no draw object the size is 0 × 0.
      if (szClient.x < 0) {
        szClient.x = 0;
      }
      if (szClient.y < 0) {
        szClient.y = 0;
      }
    }
    return szClient;
  }
  private void hScrollBar_Scroll(object sender, System.Windows.Forms.ScrollEventArgs e) {
    if (m_rasDraw == null) {
      return;
    }
    // Forced: for a thumb drag Mono has already set the bar's Value to NewValue.
    ScrollTo(e.NewValue, vScrollBar.Value, true);
  }
  private void vScrollBar_Scroll(object sender, System.Windows.Forms.ScrollEventArgs e) {
    if (m_rasDraw == null) {
      return;
    }
    ScrollTo(hScrollBar.Value, e.NewValue, true);
  }
  private void ScrollTo(int xPos, int yPos, bool bForceScroll) {
    // ScrollTo only moves the view and repaints; callers set the scroll bar values themselves.
    if (!bForceScroll && xPos == hScrollBar.Value && yPos == vScrollBar.Value) {
      return;
    }
    // Get the Ras and Client Rectangles
    ENCX.PixelRect prct = new ENCX.PixelRectClass();
    prct.Left = xPos;
    prct.Top = yPos;
    SSize szClient = GetClientSize();
    prct.Width = szClient.x;
    prct.Height = szClient.y;
	m_rasDraw.SetRect(prct);
    Invalidate();
  }
  private void SetScrollSizes() {
    SSize szClient = GetClientSize();
    ENCX.PixelSize szChart = m_rasDraw.ChartSize;
    // Worked out before Maximum and LargeChange change, so these flags test the old range. A bar
    // that is past the old last full page, and not at Minimum, is pulled back to the new last
    // page.
    bool bAdjustHPos = (hScrollBar.Value > (hScrollBar.Maximum - hScrollBar.LargeChange)
      && hScrollBar.Value != hScrollBar.Minimum);
    bool bAdjustVPos = (vScrollBar.Value > (vScrollBar.Maximum - vScrollBar.LargeChange)
      && vScrollBar.Value != vScrollBar.Minimum);

    hScrollBar.Maximum = szChart.Width;
    hScrollBar.LargeChange = szClient.x;
    hScrollBar.SmallChange = szClient.x / 10;

    vScrollBar.Maximum = szChart.Height;
    vScrollBar.LargeChange = szClient.y;
    vScrollBar.SmallChange = szClient.y / 10;

    if (bAdjustHPos) {
      // Example: Maximum 1000 with LargeChange 300 and Value 750 is past 700. After LargeChange
      // becomes 400, the value goes to 600. A negative result is floored at Minimum.
      int highestValue = hScrollBar.Maximum - hScrollBar.LargeChange;
      hScrollBar.Value = highestValue > hScrollBar.Minimum ? highestValue : hScrollBar.Minimum;
    }
    if (bAdjustVPos) {
      int highestValue = vScrollBar.Maximum - vScrollBar.LargeChange;
      vScrollBar.Value = highestValue > vScrollBar.Minimum ? highestValue : vScrollBar.Minimum;
    }

    if (bAdjustHPos || bAdjustVPos) {
      ScrollTo(hScrollBar.Value, vScrollBar.Value, true);
    }
  }
  /// <summary>
  /// Holds the chart point under the mouse across a zoom. _ptLPOriginal is that point in chart
  /// pixels (mouse plus scroll), and _ptInvariant works out to the mouse position itself.
  /// </summary>
  struct KeepPosition {
    private Point _ptLPOriginal;
    private Point _ptScrollPos;
    private Point _ptInvariant;
    private ENCX.PixelSize _sizeOriginal;
    private RasControl _rc;
    public KeepPosition(Point mousePos, RasControl rc) {
      _rc = rc;
      _ptScrollPos = new Point() { X = _rc.hScrollBar.Value, Y = _rc.vScrollBar.Value };
      _ptLPOriginal = new Point() { X = mousePos.X + _ptScrollPos.X, Y = mousePos.Y + _ptScrollPos.Y };
      _ptInvariant = new Point() { X = _ptLPOriginal.X - _ptScrollPos.X, Y = _ptLPOriginal.Y - _ptScrollPos.Y };
      _sizeOriginal = _rc.m_rasDraw.ChartSize;
    }
    public void RestorePosition() {
      // Restore mouse position
      ENCX.PixelSize size = _rc.m_rasDraw.ChartSize;
      // Scales the chart point by new size over old size, rounded to nearest. For x 400 and a
      // width going from 1000 to 1500: (400 × 1500 + 500) / 1000 = 600. An old size of zero gives
      // 0.
      Point ptLPNewTemp =
        new Point() {
          X = _sizeOriginal.Width > 0 ? (int)(((double)_ptLPOriginal.X * size.Width + _sizeOriginal.Width / 2.0) / _sizeOriginal.Width) : 0,
          Y = _sizeOriginal.Height > 0 ? (int)(((double)_ptLPOriginal.Y * size.Height + _sizeOriginal.Height / 2.0) / _sizeOriginal.Height) : 0
        };

      // Centre on new mouse position.
      SSize szClient = _rc.GetClientSize();
      // Half the client size is added here and taken off again in CentreOnPoint. The new top-left
      // is therefore the scaled point minus the mouse position: 600 − 100 = 500 keeps the point
      // under a mouse at x 100.
      Point ptLPNew = new Point() {
        X = ptLPNewTemp.X + (int)(szClient.x / 2.0 + 0.5) - _ptInvariant.X,
        Y = ptLPNewTemp.Y + (int)(szClient.y / 2.0 + 0.5) - _ptInvariant.Y,
      };

      // The bar ranges are updated to the new chart size before CentreOnPoint sets Value, which
      // must stay within Maximum.
      _rc.SyncScrollBars();
      CentreOnPoint(ptLPNew);
    }
    private void CentreOnPoint(Point pt) {
      // calculate half sizes
      SSize szClient = _rc.GetClientSize();

      // calculate the top left
      Point ptTopLeft = pt;
      ptTopLeft.X -= (int)(szClient.x * 0.5 + 0.5);
      ptTopLeft.Y -= (int)(szClient.y * 0.5 + 0.5);

      // validate left and scroll if necessary

      ENCX.PixelSize sz = _rc.m_rasDraw.ChartSize;

      // Clamps the top-left to 0 through the chart size, keeping the values inside the bar ranges
      // set by SyncScrollBars.
      if (ptTopLeft.X < 0) {
        ptTopLeft.X = 0;
      }
      if (ptTopLeft.Y < 0) {
        ptTopLeft.Y = 0;
      }

      if (ptTopLeft.X > sz.Width) {
        ptTopLeft.X = sz.Width;
      }
      if (ptTopLeft.Y > sz.Height) {
        ptTopLeft.Y = sz.Height;
      }

      _rc.hScrollBar.Value = ptTopLeft.X;
      _rc.vScrollBar.Value = ptTopLeft.Y;
      _rc.ScrollTo(ptTopLeft.X, ptTopLeft.Y, true);
    }
  }
  private struct SSize {
    public int x;
    public int y;
    public SSize(int xIn, int yIn) {
      x = xIn;
      y = yIn;
    }
  }
}
#endregion
}
