/*
 * Shows an ENC chart in which each double-click adds a waypoint to a route, and checks that route
 * in the background with the chosen safety contour and safety distance. RouteCheck reports its
 * result as XML. ProcessCheckRouteResult keeps only the area types ticked in the list and turns
 * the XML into three shared lists: marker hits, shallow runs and warning runs. OnPaintOverlays
 * draws those lists over the route. Hovering near a hit lists its features in a tooltip, and a
 * one-second timer highlights each of those features in turn. Clear, Re-Calc, the numeric controls
 * and the area list each rebuild or refilter the same state.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Xml.Linq;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;
using EncXControls;
using ENCX;

namespace RouteCheckerAsync
{
	public partial class FormEnc : Form
	{
		/// <summary>
		/// Each name must equal the text of an AreaType element in the route check XML, because
		/// Enum.Parse maps that text onto it. The declaration order also sets the order of the
		/// checkbox list.
		/// </summary>
		enum AreaType
		{
			InsideSafetyContour,
			NoData,
			NavigationalHazard,
			TrafficSeparationZone,
			InshoreTrafficZone,
			RestrictedArea,
			CautionArea,
			OffshoreProductionArea,
			AreasToBeAvoided,
			MilitaryPracticeArea,
			SeaPlaneLandingArea,
			SubmarineTransitLane,
			AnchorageArea,
			MarineFarm,
			PSSA
		}
		
		/// <summary>
		/// One feature reported on a run. soundingDepth is set only when the XML has a Depth
		/// element; the highlight timer then highlights a sounding at that depth instead of the
		/// whole feature.
		/// </summary>
		struct FeatureId
		{
			public S57FeatureIdentifier fid;
			public double? soundingDepth;
		}
		
		/// <summary>
		/// One marker for the overlay and the tooltip. drawCross chooses a cross instead of a
		/// square, and closestPoint adds a line to the tooltip. features is the same list object
		/// that the matching segment holds.
		/// </summary>
		struct Hit
		{
			public GeoPoint hitPt;
			public AreaType areaType;
			public List<FeatureId> features;
			public int routeLegIndex;
			public bool drawCross;
			public bool closestPoint;
		}
		
		/// <summary>
		/// _hits, _shallows and _warningSegments are rebuilt together from each parsed result and
		/// cleared together by Clear.
		/// </summary>
		private List<Hit> _hits = new List<Hit>();
		private ToolTip _tt = new ToolTip();
		/// <summary>
		/// Features under the cursor at the last mouse move; the timer cycles through this list.
		/// </summary>
		private List<FeatureId> _highlights = new List<FeatureId>();
		/// <summary>
		/// Index in _highlights of the feature the next tick shows. It goes back to 0 whenever the
		/// hovered set changes.
		/// </summary>
		private int _highlightIndex = 0;
		
		/// <summary>
		///   Tracks the danger (inside safety contour) and warning (caution, TSS etc) area segments
		///   that the route legs overlap, each kept in its own list.
		/// </summary>
		private List<SShallow> _shallows = new List<SShallow>();
		private List<SSegment> _warningSegments = new List<SSegment>();
		
		/// <summary>
		/// A run through a non-shallow area, painted yellow, with the features and area type that
		/// caused it.
		/// </summary>
		struct SSegment
		{
			public int     routeLeg;
			public GeoPoint ptStart;
			public GeoPoint ptEnd;
			public List<FeatureId> features;
			public AreaType areaType;
		}

		/// <summary>
		/// A run inside the safety contour, painted red; only its ends are needed.
		/// </summary>
		struct SShallow
		{
			public int     routeLeg;
			public GeoPoint ptStart;
			public GeoPoint ptEnd;
		}
		
		private Pen _wpPen        = new Pen(Color.FromArgb(220, Color.Green), 1.8f);
		private Pen _legPen       = new Pen(Color.FromArgb(128, Color.DarkGreen), 2f);
		private Pen _hitPen       = new Pen(Color.FromArgb(160, Color.Red), 1.8f);
		private Pen _hitCrossPen  = new Pen(Color.FromArgb(200, Color.Red), 3f);

		/// <summary>
		/// Pen widths are in pixels, so the red and yellow bands stay the same width at every zoom.
		/// </summary>
		private Pen _routeToHitPen = new Pen(Color.FromArgb(80, Color.Gray), 16f);

		private Pen _shallowPen   = new Pen(Color.FromArgb(120, Color.Red), 24f);
		private Pen _warningPen   = new Pen(Color.FromArgb(70, Color.Yellow), 14f);

		Library           m_lib;
		S57Manager        m_senc;
		RouteCheck        m_routeCheck;
		S57Draw           m_draw;
		DongleObserver    m_dongleNotify;
		S57CatalogueObserver m_catNotify;
		GeoPoint m_geopointLastClicked;
		/// <summary>
		/// The route, as waypoints in click order. The painter reads it from index 1 to Count.
		/// </summary>
		GeoPoints m_lastPointsClicked;
		internal System.Windows.Forms.Label Label2;
		double m_safetyDistance;

		/// <summary>
		/// XML from the last completed check, kept so that ticking or unticking an area type can
		/// refilter it without a new check. Set to null by Clear.
		/// </summary>
		string            m_xmlRouteCheckResult;
		internal EncXControls.S57Control S57Control1;
		private System.Windows.Forms.Button btnClear;
		private System.Windows.Forms.Timer timerHighlightFeatures;
		private System.Windows.Forms.Label lblTimeTaken;
		private System.Windows.Forms.Button btnRecalc;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.NumericUpDown safetyContourCtrl;
		private System.Windows.Forms.CheckedListBox checkedLBAreas;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.NumericUpDown safetyDistanceCtrl;
		/// <summary>
		/// Started by CheckRoute and read when the check completes, so the label shows the time
		/// from request to result.
		/// </summary>
		private System.Diagnostics.Stopwatch m_routeCheckTimer;
		/// <summary>
		///  Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		public FormEnc()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			Font = new Font("Microsoft Sans Serif", 8.25f);

			// Must follow InitializeComponent, because it reads the numeric controls' values and
			// fills the area list.
			InitializeENCXControl();
		}
		
		/// <summary>
		///  Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				// Stops any background check before the chart control is disposed.
				m_routeCheck.CancelCheck();
				S57Control1.Dispose();
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			this.Label2 = new System.Windows.Forms.Label();
			this.S57Control1 = new EncXControls.S57Control();
			this.btnClear = new System.Windows.Forms.Button();
			this.timerHighlightFeatures = new System.Windows.Forms.Timer(this.components);
			this.lblTimeTaken = new System.Windows.Forms.Label();
			this.btnRecalc = new System.Windows.Forms.Button();
			this.label3 = new System.Windows.Forms.Label();
			this.safetyContourCtrl = new System.Windows.Forms.NumericUpDown();
			this.checkedLBAreas = new System.Windows.Forms.CheckedListBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.safetyDistanceCtrl = new System.Windows.Forms.NumericUpDown();
			((System.ComponentModel.ISupportInitialize)(this.safetyContourCtrl)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.safetyDistanceCtrl)).BeginInit();
			this.SuspendLayout();
			// 
			// Label2
			// 
			this.Label2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.Label2.Location = new System.Drawing.Point(585, 9);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(269, 56);
			this.Label2.TabIndex = 1;
			this.Label2.Text = "Need DS_Active for ENC chart data to be displayed.";
			this.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight;
			// 
			// S57Control1
			// 
			this.S57Control1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.S57Control1.BackColor = System.Drawing.SystemColors.Control;
			this.S57Control1.Location = new System.Drawing.Point(10, 107);
			this.S57Control1.Name = "S57Control1";
			this.S57Control1.ShowScrollBars = true;
			this.S57Control1.Size = new System.Drawing.Size(649, 700);
			this.S57Control1.TabIndex = 3;
			// 
			// btnClear
			// 
			this.btnClear.Location = new System.Drawing.Point(25, 40);
			this.btnClear.Name = "btnClear";
			this.btnClear.Size = new System.Drawing.Size(75, 23);
			this.btnClear.TabIndex = 4;
			this.btnClear.Text = "Clear";
			this.btnClear.UseVisualStyleBackColor = true;
			this.btnClear.Click += new System.EventHandler(this.btnClear_Click);
			// 
			// timerHighlightFeatures
			// 
			this.timerHighlightFeatures.Tick += new System.EventHandler(this.timerHighlightFeatures_Tick);
			// 
			// lblTimeTaken
			// 
			this.lblTimeTaken.Location = new System.Drawing.Point(22, 75);
			this.lblTimeTaken.Name = "lblTimeTaken";
			this.lblTimeTaken.Size = new System.Drawing.Size(337, 17);
			this.lblTimeTaken.TabIndex = 5;
			this.lblTimeTaken.Text = "time to check route";
			// 
			// btnRecalc
			// 
			this.btnRecalc.Location = new System.Drawing.Point(110, 40);
			this.btnRecalc.Name = "btnRecalc";
			this.btnRecalc.Size = new System.Drawing.Size(75, 23);
			this.btnRecalc.TabIndex = 6;
			this.btnRecalc.Text = "Re-Calc";
			this.btnRecalc.UseVisualStyleBackColor = true;
			this.btnRecalc.Click += new System.EventHandler(this.btnRecalc_Click);
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.Location = new System.Drawing.Point(197, 40);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(98, 17);
			this.label3.TabIndex = 8;
			this.label3.Text = "safety contour";
			// 
			// safetyContourCtrl
			// 
			this.safetyContourCtrl.Location = new System.Drawing.Point(301, 39);
			this.safetyContourCtrl.Name = "safetyContourCtrl";
			this.safetyContourCtrl.Size = new System.Drawing.Size(58, 22);
			this.safetyContourCtrl.TabIndex = 9;
			this.safetyContourCtrl.Value = new decimal(new int[] {
            5,
            0,
            0,
            0});
			this.safetyContourCtrl.ValueChanged += new System.EventHandler(this.OnSafetyContourChanged);
			// 
			// checkedLBAreas
			// 
			this.checkedLBAreas.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.checkedLBAreas.CheckOnClick = true;
			this.checkedLBAreas.FormattingEnabled = true;
			this.checkedLBAreas.Location = new System.Drawing.Point(665, 80);
			this.checkedLBAreas.Name = "checkedLBAreas";
			this.checkedLBAreas.Size = new System.Drawing.Size(189, 718);
			this.checkedLBAreas.TabIndex = 10;
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.Location = new System.Drawing.Point(25, 9);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(187, 17);
			this.label1.TabIndex = 11;
			this.label1.Text = "Double click to add waypoint";
			// 
			// label4
			// 
			this.label4.AutoSize = true;
			this.label4.Location = new System.Drawing.Point(368, 39);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(103, 17);
			this.label4.TabIndex = 8;
			this.label4.Text = "safety distance";
			// 
			// safetyDistanceCtrl
			// 
			this.safetyDistanceCtrl.Location = new System.Drawing.Point(472, 38);
			this.safetyDistanceCtrl.Maximum = new decimal(new int[] {
            10000,
            0,
            0,
            0});
			this.safetyDistanceCtrl.Name = "safetyDistanceCtrl";
			this.safetyDistanceCtrl.Size = new System.Drawing.Size(58, 22);
			this.safetyDistanceCtrl.TabIndex = 9;
			this.safetyDistanceCtrl.Value = new decimal(new int[] {
            10,
            0,
            0,
            0});
			this.safetyDistanceCtrl.ValueChanged += new System.EventHandler(this.OnSafetyDistanceChanged);
			// 
			// FormEnc
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.ClientSize = new System.Drawing.Size(864, 813);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.checkedLBAreas);
			this.Controls.Add(this.safetyDistanceCtrl);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.safetyContourCtrl);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.btnRecalc);
			this.Controls.Add(this.lblTimeTaken);
			this.Controls.Add(this.btnClear);
			this.Controls.Add(this.S57Control1);
			this.Controls.Add(this.Label2);
			this.Name = "FormEnc";
			this.Text = "ENCX Sample - checking a route in the background";
			((System.ComponentModel.ISupportInitialize)(this.safetyContourCtrl)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.safetyDistanceCtrl)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		/// <summary>
		/// Windows Forms needs the UI thread to be a single-threaded apartment.
		/// </summary>
		[STAThread]
		static void Main()
		{
			Application.EnableVisualStyles();
			Application.Run(new FormEnc());
		}

		/// <summary>
		/// Opens the SENC and the shoreline on the Humber, makes the route and its checker, and
		/// wires the control, the observers and the area list to this form.
		/// </summary>
		private void InitializeENCXControl()
		{
			m_lib = new LibraryClass();
			m_senc = new S57ManagerClass();
			m_draw = new S57DrawClass();
			m_routeCheck = new RouteCheckClass();
			m_dongleNotify = new DongleObserverClass();
			m_catNotify = new S57CatalogueObserverClass();
			m_lastPointsClicked = new GeoPointsClass();
			try
			{
				// The SENC can be opened only after the library is constructed. If either step
				// throws, the error is shown and setup still continues with whatever was opened.
				m_lib.Construct("", "");
				m_senc.OpenSencAndWVS(m_lib, SencPath, WVSFilePath);
			}
			catch (Exception e)
			{
				MessageBox.Show("Error when opening SENC: " + e.ToString());
			}
			// The draw object needs its manager before its display settings and position are set.
			// The control is initialised last, with the positioned draw object.
			m_draw.SetManager(m_senc);
			m_draw.DisplaySettings.SafetyContourMetres = (double)safetyContourCtrl.Value;
			m_safetyDistance = (double)safetyDistanceCtrl.Value;
			GeoRect newPosition = new GeoRectClass();
			newPosition.LatN = 53.8;
			newPosition.LonW = -0.45;
			newPosition.LatS = 53.55;
			newPosition.LonE = 0.15;
			// Starts on the rectangle from 53.55 to 53.8 N and from 0.45 W to 0.15 E.
			m_draw.SetPositionAndScale(newPosition);
			S57Control1.Init(m_draw, m_lib.Dongle);

			m_routeCheck.OnCheckComplete += OnRouteCheckComplete;
			m_routeCheck.OnCheckFailed += OnRouteCheckFailed;
			m_dongleNotify.Register(m_lib.Dongle);
			m_dongleNotify.OnDongleChangeEvt += m_dongleNotify_OnDongleChangeEvt;
			m_catNotify.Register(m_senc);
			m_catNotify.OnChanged += m_catNotify_OnChanged;
			S57Control1.MouseDoubleClick += OnControlMouseDoubleClick;
			S57Control1.MouseMove += S57Control1_MouseMove;
			S57Control.PaintOverlaysEvent += OnPaintOverlays;

			// ProcessCheckRouteResult looks every reported area type up in this list.
			foreach (AreaType areaType in Enum.GetValues(typeof(AreaType)))
				checkedLBAreas.Items.Add(areaType, true);
			checkedLBAreas.ItemCheck += CheckedLBAreas_ItemCheck;
			UpdateDongleLabel();
		}

		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			// With no waypoints yet, CheckRoute finds fewer than two points and only cancels and
			// clears the label.
			CheckRoute();
		}

		private void CheckedLBAreas_ItemCheck(object sender, ItemCheckEventArgs e)
		{
			// ItemCheck is raised before the item's checked state changes. Deferring with
			// BeginInvoke lets the refilter read the new state.
			BeginInvoke(new MethodInvoker(() =>
			{
				ProcessLastCheckRouteResult();
			}));
		}

		private string SencPath
		{
			get
			{
				return @"C:\Program Files (x86)\ENCX SDK\Senc_Demo";
			}
		}

		private string WVSFilePath
		{
			get
			{
				return @"C:\Program Files (x86)\ENCX SDK\WVS_Demo\wvsdemo.cvcf";
			}
		}
		private void m_catNotify_OnChanged()
		{
			S57Control1.Invalidate();
		}

		private void S57Control1_MouseMove(object sender, MouseEventArgs e)
		{
			string status = "";

			PixelPoint pixelPoint = new PixelPointClass();
			pixelPoint.X = e.X;
			pixelPoint.Y = e.Y;

			// The geographic position under the cursor becomes the first line of the tooltip.
			GeoPoint point = m_draw.GeoPix.GeoPointFromPixelPoint(pixelPoint);
			status += point.FormattedPosition + "\n";
			List<FeatureId> highlights = new List<FeatureId>();
			foreach(var h in _hits)
			{
				var hitPixel = m_draw.GeoPix.Point(h.hitPt);
				
				float dx = e.X - hitPixel.X;
				float dy = e.Y - hitPixel.Y;
				
				// A hit counts only when strictly within 5 pixels. A hit at (100,100) with the
				// mouse at (103,104) gives a distance of exactly 5, so it is not listed.
				if(Math.Sqrt(dx * dx + dy * dy) < 5)
				{
					foreach (var fid in h.features)
					{
						status += h.areaType.ToString() + " : " + ToString(fid) + "\n";
						highlights.Add(fid);
					}
					
					if(!h.features.Any())
						status += h.areaType.ToString() + "\n";
					
					if(h.closestPoint)
						status += "(Closest point)\n";
					
				}
			}

			// Drops the newline after the last entry so the tooltip has no blank last line.
			status = status.TrimEnd('\n');

			var newHighlights = highlights.Except(_highlights);
			var droppedHighlights = _highlights.Except(highlights);

			// The highlight cycle restarts only when the hovered set changes, so ordinary mouse
			// moves do not reset the timer. An empty new set still enables the timer, and its
			// first tick then clears the highlight.
			if(newHighlights.Any() || droppedHighlights.Any())
			{
				_highlights = highlights;
				_highlightIndex = 0;
				timerHighlightFeatures.Interval = 1000;
				timerHighlightFeatures.Enabled = true;
			}

			_tt.SetToolTip(S57Control1,  status);
		}
		
		private string ToString(FeatureId fid)
		{
			string result = fid.fid.ToStringEx();
			if (fid.soundingDepth.HasValue)
			{
				// A sounding is shown with its depth, for example "<id> 4.5m".
				result += " " + fid.soundingDepth.Value + "m";
			}
      return result;
		}
		
		private void timerHighlightFeatures_Tick(object sender, EventArgs e)
		{
			// Nothing is hovered, so the timer stops, clears the chart highlight and blanks the
			// window title.
			if(!_highlights.Any())
			{
				timerHighlightFeatures.Enabled = false;
				m_draw.HighlightFeature(null, true);
				S57Control1.Invalidate();
				Text = "";
				return;
			}
			
			// Wraps around so the timer keeps cycling. With three features, the ticks show indexes
			// 0, 1, 2, 0 and so on.
			if(_highlightIndex >= _highlights.Count)
				_highlightIndex = 0;
			
			var fid = _highlights[_highlightIndex];
			
			if (fid.soundingDepth.HasValue) 
			{
				m_draw.HighlightSounding(fid.fid, fid.soundingDepth.Value, true);
			}
			else
			{
				m_draw.HighlightFeature(fid.fid, true);
			}
			
			// The window title names the feature currently highlighted.
			Text = ToString(fid);
			
			S57Control1.Invalidate();

			_highlightIndex++;
		}

		private void OnControlMouseDoubleClick(object sender, MouseEventArgs e)
		{
			PixelPoint pixelPoint = new PixelPointClass();
			pixelPoint.X = e.X;
			pixelPoint.Y = e.Y;

			m_geopointLastClicked = m_draw.GeoPix.GeoPointFromPixelPoint(pixelPoint);

			// Each double-click appends a waypoint and starts a new check of the whole route.
			m_lastPointsClicked.Add(m_geopointLastClicked);
			CheckRoute();
		}
		
		/// <summary>
		///   Checks the current route in the background.
		///   RouteCheck.BeginCheck checks the route without blocking the caller and reports back on completion.
		///   An ongoing route check is cancelled with RouteCheck.CancelCheck.
		/// </summary>
		private void CheckRoute()
		{
			// A route needs at least two points to have a leg. With fewer, any running check is
			// cancelled and nothing new is started.
			if(m_lastPointsClicked.Count < 2)
			{
				m_routeCheck.CancelCheck();
				lblTimeTaken.Text = "";
				S57Control1.Invalidate();
				return;
			}

			lblTimeTaken.Text = "Checking route...";
			m_routeCheckTimer = Stopwatch.StartNew();
			// Uses great-circle legs, the same line type that PaintLeg draws.
			m_routeCheck.BeginCheck(m_lastPointsClicked, GeoLineType.GL_GreatCircle, m_draw.DisplaySettings.SafetyContourMetres, m_safetyDistance, m_senc);
		}
		private void OnRouteCheckComplete(string xml)
    {
			lblTimeTaken.Text = m_routeCheckTimer.ElapsedMilliseconds + " ms";
			// Parsing replaces the three overlay lists and stores this XML for later refiltering.
			ProcessCheckRouteResult(xml);
		}

		private void OnRouteCheckFailed(string error)
    {
			lblTimeTaken.Text = "Route check failed: " + error;
		}

		private void ProcessLastCheckRouteResult()
    {
			// Does nothing before the first result arrives or after Clear.
			if (!string.IsNullOrEmpty(m_xmlRouteCheckResult))
				ProcessCheckRouteResult(m_xmlRouteCheckResult);
    }

		/// <summary>
		///   Extracts the route warning and feature information from the returned XML.
		///   Update the waypoint warning and warning segment data structures to correct colour and highlight the route.
		///   Warning and caution areas are shown as yellow lines, danger areas as red lines on the map.
		/// </summary>
		private void ProcessCheckRouteResult(string xmlRouteCheckResult)
		{
			//clear any existing route warning information
			_hits.Clear();
			_shallows.Clear();
			_warningSegments.Clear();

			// Stored before parsing, so that ProcessLastCheckRouteResult can refilter it.
			m_xmlRouteCheckResult = xmlRouteCheckResult;

			//parse the xml data reported by the route check
			XDocument doc = XDocument.Parse(xmlRouteCheckResult);

			//normally you'd need to account for the fact that the root element may have a namespace
			//by using Element(XName.Get("element_name", "namespace")), in the case of route check there
			//isn't a namespace. To keep things simple we'll assume no namespace
			XElement routeCheckXml = doc.Element("RouteCheck");

			//process the route legs and record the sections of chart crossed by each leg
			foreach (XElement routeLegXml in routeCheckXml.Element("RouteLegs").Elements("RouteLeg"))
			{
				int nRouteLeg = int.Parse((routeLegXml.Element("Index").Value));
        XElement areasXml = routeLegXml.Element("Areas");
        if (areasXml != null) 
        {
          //record warning and caution area segments that overlap the route
          foreach (XElement areaXml in areasXml.Elements("Area")) 
          {
            // An area type name that is not in the enum makes Enum.Parse throw.
            AreaType areaType = (AreaType)Enum.Parse(typeof(AreaType), areaXml.Element("AreaType").Value);
            
            // The list holds boxed AreaType values, so IndexOf finds the matching entry. Unticked
            // types are skipped before any of their runs are read.
            int checkedIndex = checkedLBAreas.Items.IndexOf(areaType);
            if(!checkedLBAreas.GetItemChecked(checkedIndex))
              continue;
            
            bool bShallow = areaType == AreaType.InsideSafetyContour;
            
            foreach (XElement segmentXml in areaXml.Element("Runs").Elements("Run")) 
            {
	            List<FeatureId> features = new List<FeatureId>();
	            
	            if(segmentXml.Element("Features") != null)
	            {
	              foreach(var x in segmentXml.Element("Features").Elements("Feature"))
	              {
	              	string id = x.Element("ID").Value;
	              	
	              	FeatureId fid = new FeatureId();
	              	fid.fid = new S57FeatureIdentifierClass();
	              	fid.fid.FromString(id);
	              	
	              	if(x.Element("Depth") != null)
	              	{
	              		string sDepth = x.Element("Depth").Value;
	              		// The route check writes Depth with a dot, whatever the current culture.
	              		fid.soundingDepth = double.Parse(sDepth, System.Globalization.CultureInfo.InvariantCulture);
	              	}
	              	features.Add(fid);
	              }
	            }

              GeoPoint ptLegStart = new GeoPointClass();
              GeoPoint ptLegEnd = new GeoPointClass();
              string sStart = segmentXml.Element("Start").Value;
              string sEnd = segmentXml.Element("End").Value;
              bool bClosestPoint = false;
              if(segmentXml.Element("ClosestPoint") != null)
              {
	              string sClosestPoint = segmentXml.Element("ClosestPoint").Value;
	              // Any value other than "0" marks the closest point. "1" gives true, and a
	              // missing element gives false.
	              if(sClosestPoint != "0")
		              bClosestPoint = true;
	            }
  						
              ptLegStart.ParseLatLon(sStart);
              ptLegEnd.ParseLatLon(sEnd);
              GeoPoint ptFeature = null;
              if(segmentXml.Element("PtFeature") != null)
              {
              	ptFeature = new GeoPointClass();
              	string sPtFeature = segmentXml.Element("PtFeature").Value;
              	ptFeature.ParseLatLon(sPtFeature);
              }
              
              // Shallow runs carry no features, so they are added to _shallows only, without their
              // feature list.
              if(bShallow) // save for highlight
              {
                _shallows.Add(new SShallow(){routeLeg = nRouteLeg, ptStart = ptLegStart, ptEnd = ptLegEnd});
              }
              else
              {
              	_warningSegments.Add(new SSegment
              	{
	                routeLeg = nRouteLeg,
	                features = features,
	                areaType = areaType,
	                ptStart = ptLegStart, 
	                ptEnd = ptLegEnd
              	});
              }

              // With a point feature, the hit gets a cross on the feature and a square at the
              // start of the run. Without one, a single hit is placed at the start of the run. It
              // is a cross only when Start and End are the same text, that is a run of zero
              // length.
              if(ptFeature != null)
	            {
	              _hits.Add(new Hit{hitPt = ptFeature, areaType = areaType, features = features, routeLegIndex = nRouteLeg, drawCross = true, closestPoint = bClosestPoint});
	              _hits.Add(new Hit{hitPt = ptLegStart, areaType = areaType, features = features, routeLegIndex = nRouteLeg, drawCross = false, closestPoint = bClosestPoint});
	            }
	            else
	            {
	            	bool bDrawCross = sStart == sEnd;
	            	_hits.Add(new Hit{hitPt = ptLegStart, areaType = areaType, features = features, routeLegIndex = nRouteLeg, drawCross = bDrawCross, closestPoint = bClosestPoint});
	            }
            }
          }
        }
			}
			
			// Repaints so that the overlay shows the new lists.
			S57Control1.Invalidate();
		}

		private void OnPaintOverlays(object obj, Graphics g)
		{
			g.SmoothingMode = SmoothingMode.AntiAlias;
			var waypointSize = WayPointSizeFromScale(m_draw.DisplayScale);

			//paint the route, leg by leg, with differences highlighted in red or yellow
			for (int n = 1; n <= m_lastPointsClicked.Count; ++n)
			{
				// Leg n joins points n and n+1, so the last point gets a waypoint circle but no
				// leg.
				if (n != m_lastPointsClicked.Count)
				{
					PaintLeg(g, _legPen, m_lastPointsClicked[n], m_lastPointsClicked[n + 1]);
				}

				if (waypointSize > 0)
				{
					PaintWayPoint(g, m_lastPointsClicked[n], waypointSize);
				}
			}

			foreach (var hit in _hits)
			{
				// Hit markers are 1.5 times the waypoint size: 18 px at 12 and 9 px at 6. At
				// scales where waypoints are hidden they are drawn with zero size.
				PaintHit(g, hit.hitPt, waypointSize * 1.5f, hit.drawCross);
			}

			foreach (var shallow in _shallows)
			{
				PaintLeg(g, _shallowPen, shallow.ptStart, shallow.ptEnd);
			}

			// Warnings are drawn last, so they lie over the shallow bands where the two overlap.
			foreach (var warning in _warningSegments)
			{
				PaintLeg(g, _warningPen, warning.ptStart, warning.ptEnd);
			}
		}

		/// <summary>
		///  As the scale portrayed increases (becomes smaller), the size of
		///  the route way points should get smaller and eventually disappear.
		/// </summary>
		float WayPointSizeFromScale(int displayScale)
		{
			// Scale 250000 gives 0, so no waypoints are drawn. Scale 50000 gives 6, and scale
			// 20000 gives 12.
			if (displayScale > 200000)
			{
				return 0;
			}
			else
				if (displayScale > 40000)
			{
				return 6;
			}
			return 12;
		}

		/// <summary>
		///  Dongle may have changed (been inserted or removed)
		///  Check state and update UI to match.
		/// </summary>
		private void m_dongleNotify_OnDongleChangeEvt()
		{
			UpdateDongleLabel();

			S57Control1.Invalidate();
		}

		private void UpdateDongleLabel()
		{
			// Shows the device name on one line and its state on the next.
			Label2.Text = "Dongle " + m_lib.Dongle.DeviceName + "\r\n";
			Label2.Text += "State " + m_lib.Dongle.State.ToString();
		}

		private void btnClear_Click(object sender, EventArgs e)
		{
			//cancel any route check in progress
			m_routeCheck.CancelCheck();

			lblTimeTaken.Text = "";

			// Emptying the route and the stored XML means a later area toggle has nothing to
			// refilter.
			m_lastPointsClicked.Clear();
			m_xmlRouteCheckResult = null;

			//clear any previous highlights
			_hits.Clear();
			_shallows.Clear();
			_warningSegments.Clear();
			S57Control1.Invalidate();
		}

		/// <summary>
		///  Draws a the supplied point using the supplied waypointSize as the diameter. Waypoints are portrayed as circles on the chart.
		/// </summary>
		private void PaintWayPoint(Graphics graphics, GeoPoint wp, float waypointSize)
		{
			PixelPoint p = m_draw.GeoPix.Point(wp);
      graphics.DrawEllipse(_wpPen, p.X - waypointSize / 2, p.Y - waypointSize / 2, waypointSize, waypointSize);
		}

		private void PaintHit(Graphics graphics, GeoPoint wp, float waypointSize, bool bDrawCross)
		{
			PixelPoint p = m_draw.GeoPix.Point(wp);
			// A square of side waypointSize, centred on the point's pixel.
			var r = new RectangleF(p.X - waypointSize / 2, p.Y - waypointSize / 2, waypointSize, waypointSize);

			if (bDrawCross)
			{
				graphics.DrawLine(_hitCrossPen, r.Left, r.Top, r.Right, r.Bottom);
				graphics.DrawLine(_hitCrossPen, r.Left, r.Bottom, r.Right, r.Top);
			}
			else
			{
				graphics.DrawRectangle(_hitPen, r.Left, r.Top, r.Width, r.Height);
			}
		}

		/// <summary>
		///  Draws the leg as a great circle line, made of the pixel segments the chart projection returns.
		/// </summary>
		private void PaintLeg(Graphics graphics, Pen pen, GeoPoint start, GeoPoint end)
		{
			GeoLine line = new GeoLineClass();
			line.LineType = GeoLineType.GL_GreatCircle;
			line.Point1 = start;
			line.Point2 = end;

			//draw the leg in two pieces if need be (crosses 180 longitude)
			foreach (PixelPoints pixelLine in m_draw.GeoPix.Line(line))
			{
				// Graphics.DrawLines needs at least two points, so shorter pieces are skipped.
				if (pixelLine.Count >= 2)
				{
					PointF[] legPoints = new PointF[pixelLine.Count];
					int n = 0;
					foreach (PixelPoint pt in pixelLine)
					{
						legPoints[n++] = new PointF(pt.X, pt.Y);
					}
					graphics.DrawLines(pen, legPoints);
				}
			}
		}

    private void btnRecalc_Click(object sender, EventArgs e)
    {
			CheckRoute();
		}

		private void OnSafetyContourChanged(object sender, EventArgs e)
		{
			// The chart's safety contour is also the value that CheckRoute passes to the check, so
			// the display and the check agree.
			m_draw.DisplaySettings.SafetyContourMetres = (double)safetyContourCtrl.Value;
			CheckRoute();
		}

		private void OnSafetyDistanceChanged(object sender, EventArgs e)
		{
			// Kept in a field because CheckRoute reads the safety distance from here.
			m_safetyDistance = (double)safetyDistanceCtrl.Value;
			CheckRoute();
		}
	}
}
