/*
 * Shows VPF and S-57 chart data in an ENCX chart control and lets the user change how the VPF data
 * is drawn. The constructor lays out the form, creates the ENCX COM objects, opens both chart
 * stores from the app settings, points the draw object at a fixed latitude/longitude box and gives
 * it to the control. Observers repaint the control when the dongle or either catalogue changes.
 * Each settings control writes straight into the draw object's VPFDisplaySettings or the VPF
 * manager's iterator guide, then invalidates the control so it redraws. A right click stores the
 * pixel position, and the two menu items query VPF features or coverages there and show the XML in
 * a separate window.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using ENCX;

namespace DNCView
{
  public partial class FormEnc : System.Windows.Forms.Form
  {
    internal System.Windows.Forms.Label Label2;
    internal EncXControls.S57Control S57Control1;
    private Button btnManageVPF;
    private ContextMenuStrip contextMenuStrip1;
    private System.ComponentModel.IContainer components;
    private ToolStripMenuItem mnuFeaturesAtPoint;
    private ToolStripMenuItem mnuCoveragesAtPoint;
    private CheckBox cbNode;
    private CheckBox cbText;
    private CheckBox cbEdge;
    private CheckBox cbFace;
    private CheckBox cbShallowPattern;
    private CheckBox cbSimplifiedSymbols;
    private TrackBar tbCompScaleZoomFactor;
    private Label label1;
    private CheckBox cbTwoColourShadingForDepths;
    private Label label3;
    private CheckedListBox chkLBCoverages;

    /// <summary>
    /// The ENCX COM objects are created in InitializeENCXControl and released one by one in
    /// CloseENCX when the form is disposed.
    /// </summary>
    private Library m_lib;
    private S57Manager m_senc;
    private VPFManager m_venc;
    private S57Draw m_draw;
    private DongleObserver m_dongleNotify;
    private S57CatalogueObserver m_catNotify;
    private VPFCatalogueObserver m_vpfCatNotify;
    /// <summary>
    /// Pixel position of the last right click, relative to the chart control; it stays null until
    /// the first right click.
    /// </summary>
    private PixelPoint m_mousePixelPos;

    /// <summary>
    /// Each query window is reused between queries and created again only after the user has closed
    /// it.
    /// </summary>
    private frmFeaturesAtPoint m_frmFeatures;
    private frmFeaturesAtPoint m_frmCoverages;

    public FormEnc()
    {
      InitializeComponent();

      // This is set after InitializeComponent, so it replaces the designer font; child controls
      // without a font of their own inherit it.
      Font = new Font( "Microsoft Sans Serif", 8.25F );

      InitializeENCXControl();
    }

    protected override void Dispose( bool disposing )
    {
      if ( disposing )
      {
        // The control is disposed before CloseENCX releases the draw object and the dongle that
        // were passed to its Init.
        S57Control1.Dispose();
        components.Dispose();

        CloseENCX();
      }
      base.Dispose( disposing );
    }

    #region Windows Form Designer generated code

    private void InitializeComponent()
    {
      this.components = new System.ComponentModel.Container();
      this.Label2 = new System.Windows.Forms.Label();
      this.btnManageVPF = new System.Windows.Forms.Button();
      this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
      this.mnuFeaturesAtPoint = new System.Windows.Forms.ToolStripMenuItem();
      this.mnuCoveragesAtPoint = new System.Windows.Forms.ToolStripMenuItem();
      this.cbNode = new System.Windows.Forms.CheckBox();
      this.cbText = new System.Windows.Forms.CheckBox();
      this.cbEdge = new System.Windows.Forms.CheckBox();
      this.cbFace = new System.Windows.Forms.CheckBox();
      this.chkLBCoverages = new System.Windows.Forms.CheckedListBox();
      this.S57Control1 = new EncXControls.S57Control();
      this.cbShallowPattern = new System.Windows.Forms.CheckBox();
      this.cbSimplifiedSymbols = new System.Windows.Forms.CheckBox();
      this.tbCompScaleZoomFactor = new System.Windows.Forms.TrackBar();
      this.label1 = new System.Windows.Forms.Label();
      this.cbTwoColourShadingForDepths = new System.Windows.Forms.CheckBox();
      this.label3 = new System.Windows.Forms.Label();
      this.contextMenuStrip1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.tbCompScaleZoomFactor)).BeginInit();
      this.SuspendLayout();
      // 
      // Label2
      // 
      this.Label2.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.Label2.Location = new System.Drawing.Point( 585, 9 );
      this.Label2.Name = "Label2";
      this.Label2.Size = new System.Drawing.Size( 269, 46 );
      this.Label2.TabIndex = 1;
      this.Label2.Text = "Need DS_Active for chart data to be displayed.";
      this.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight;
      // 
      // btnManageVPF
      // 
      this.btnManageVPF.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.btnManageVPF.Location = new System.Drawing.Point( 455, 12 );
      this.btnManageVPF.Name = "btnManageVPF";
      this.btnManageVPF.Size = new System.Drawing.Size( 125, 33 );
      this.btnManageVPF.TabIndex = 17;
      this.btnManageVPF.Text = "Run installer...";
      this.btnManageVPF.UseVisualStyleBackColor = true;
      this.btnManageVPF.Click += new System.EventHandler( this.btnManageVPF_Click );
      // 
      // contextMenuStrip1
      // 
      this.contextMenuStrip1.ImageScalingSize = new System.Drawing.Size( 20, 20 );
      this.contextMenuStrip1.Items.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.mnuFeaturesAtPoint,
            this.mnuCoveragesAtPoint} );
      this.contextMenuStrip1.Name = "contextMenuStrip1";
      this.contextMenuStrip1.Size = new System.Drawing.Size( 213, 52 );
      // 
      // mnuFeaturesAtPoint
      // 
      this.mnuFeaturesAtPoint.Name = "mnuFeaturesAtPoint";
      this.mnuFeaturesAtPoint.Size = new System.Drawing.Size( 212, 24 );
      this.mnuFeaturesAtPoint.Text = "Features at point...";
      this.mnuFeaturesAtPoint.Click += new System.EventHandler( this.mnuFeaturesAtPoint_Click );
      // 
      // mnuCoveragesAtPoint
      // 
      this.mnuCoveragesAtPoint.Name = "mnuCoveragesAtPoint";
      this.mnuCoveragesAtPoint.Size = new System.Drawing.Size( 212, 24 );
      this.mnuCoveragesAtPoint.Text = "Coverages at point...";
      this.mnuCoveragesAtPoint.Click += new System.EventHandler( this.mnuCoveragesAtPoint_Click );
      // 
      // cbNode
      // 
      this.cbNode.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.cbNode.Location = new System.Drawing.Point( 646, 327 );
      this.cbNode.Name = "cbNode";
      this.cbNode.Size = new System.Drawing.Size( 64, 21 );
      this.cbNode.TabIndex = 21;
      this.cbNode.Text = "Node";
      this.cbNode.TextAlign = System.Drawing.ContentAlignment.TopLeft;
      this.cbNode.UseVisualStyleBackColor = true;
      this.cbNode.CheckedChanged += new System.EventHandler( this.cbNode_CheckedChanged );
      // 
      // cbText
      // 
      this.cbText.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.cbText.Location = new System.Drawing.Point( 646, 354 );
      this.cbText.Name = "cbText";
      this.cbText.Size = new System.Drawing.Size( 57, 21 );
      this.cbText.TabIndex = 21;
      this.cbText.Text = "Text";
      this.cbText.TextAlign = System.Drawing.ContentAlignment.TopLeft;
      this.cbText.UseVisualStyleBackColor = true;
      this.cbText.CheckedChanged += new System.EventHandler( this.cbText_CheckedChanged );
      // 
      // cbEdge
      // 
      this.cbEdge.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.cbEdge.Location = new System.Drawing.Point( 646, 381 );
      this.cbEdge.Name = "cbEdge";
      this.cbEdge.Size = new System.Drawing.Size( 63, 21 );
      this.cbEdge.TabIndex = 21;
      this.cbEdge.Text = "Edge";
      this.cbEdge.TextAlign = System.Drawing.ContentAlignment.TopLeft;
      this.cbEdge.UseVisualStyleBackColor = true;
      this.cbEdge.CheckedChanged += new System.EventHandler( this.cbEdge_CheckedChanged );
      // 
      // cbFace
      // 
      this.cbFace.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.cbFace.Location = new System.Drawing.Point( 646, 407 );
      this.cbFace.Name = "cbFace";
      this.cbFace.Size = new System.Drawing.Size( 61, 21 );
      this.cbFace.TabIndex = 21;
      this.cbFace.Text = "Face";
      this.cbFace.TextAlign = System.Drawing.ContentAlignment.TopLeft;
      this.cbFace.UseVisualStyleBackColor = true;
      this.cbFace.CheckedChanged += new System.EventHandler( this.cbFace_CheckedChanged );
      // 
      // chkLBCoverages
      // 
      this.chkLBCoverages.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.chkLBCoverages.CheckOnClick = true;
      this.chkLBCoverages.FormattingEnabled = true;
      this.chkLBCoverages.Location = new System.Drawing.Point( 628, 58 );
      this.chkLBCoverages.Name = "chkLBCoverages";
      this.chkLBCoverages.Size = new System.Drawing.Size( 224, 259 );
      this.chkLBCoverages.TabIndex = 22;
      this.chkLBCoverages.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler( this.chkLBCoverages_ItemCheckChanging );
      // 
      // S57Control1
      // 
      this.S57Control1.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom )
                  | System.Windows.Forms.AnchorStyles.Left )
                  | System.Windows.Forms.AnchorStyles.Right ) );
      this.S57Control1.BackColor = System.Drawing.SystemColors.Control;
      this.S57Control1.Location = new System.Drawing.Point( 10, 58 );
      this.S57Control1.Name = "S57Control1";
      this.S57Control1.ShowScrollBars = true;
      this.S57Control1.Size = new System.Drawing.Size( 612, 749 );
      this.S57Control1.TabIndex = 3;
      // 
      // cbShallowPattern
      // 
      this.cbShallowPattern.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.cbShallowPattern.Location = new System.Drawing.Point( 646, 435 );
      this.cbShallowPattern.Name = "cbShallowPattern";
      this.cbShallowPattern.Size = new System.Drawing.Size( 128, 21 );
      this.cbShallowPattern.TabIndex = 23;
      this.cbShallowPattern.Text = "Shallow Pattern";
      this.cbShallowPattern.TextAlign = System.Drawing.ContentAlignment.TopLeft;
      this.cbShallowPattern.UseVisualStyleBackColor = true;
      this.cbShallowPattern.CheckedChanged += new System.EventHandler( this.cbShallowPattern_CheckedChanged );
      // 
      // cbSimplifiedSymbols
      // 
      this.cbSimplifiedSymbols.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.cbSimplifiedSymbols.Location = new System.Drawing.Point( 646, 461 );
      this.cbSimplifiedSymbols.Name = "cbSimplifiedSymbols";
      this.cbSimplifiedSymbols.Size = new System.Drawing.Size( 147, 21 );
      this.cbSimplifiedSymbols.TabIndex = 24;
      this.cbSimplifiedSymbols.Text = "Simplified Symbols";
      this.cbSimplifiedSymbols.TextAlign = System.Drawing.ContentAlignment.TopLeft;
      this.cbSimplifiedSymbols.UseVisualStyleBackColor = true;
      this.cbSimplifiedSymbols.CheckedChanged += new System.EventHandler( this.cbSimplifiedSymbols_CheckedChanged );
      // 
      // tbCompScaleZoomFactor
      // 
      this.tbCompScaleZoomFactor.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.tbCompScaleZoomFactor.Location = new System.Drawing.Point( 628, 549 );
      this.tbCompScaleZoomFactor.Maximum = 50;
      this.tbCompScaleZoomFactor.Name = "tbCompScaleZoomFactor";
      this.tbCompScaleZoomFactor.Size = new System.Drawing.Size( 226, 56 );
      this.tbCompScaleZoomFactor.TabIndex = 25;
      this.tbCompScaleZoomFactor.TickFrequency = 5;
      this.tbCompScaleZoomFactor.ValueChanged += new System.EventHandler( this.OnCompScaleZoomFactorChanged );
      // 
      // label1
      // 
      this.label1.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.label1.AutoSize = true;
      this.label1.Location = new System.Drawing.Point( 625, 520 );
      this.label1.Name = "label1";
      this.label1.Size = new System.Drawing.Size( 204, 17 );
      this.label1.TabIndex = 26;
      this.label1.Text = "Compilation Scale Zoom Factor";
      // 
      // cbTwoColourShadingForDepths
      // 
      this.cbTwoColourShadingForDepths.Anchor = ( (System.Windows.Forms.AnchorStyles)( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) );
      this.cbTwoColourShadingForDepths.Location = new System.Drawing.Point( 646, 489 );
      this.cbTwoColourShadingForDepths.Name = "cbTwoColourShadingForDepths";
      this.cbTwoColourShadingForDepths.Size = new System.Drawing.Size( 214, 21 );
      this.cbTwoColourShadingForDepths.TabIndex = 24;
      this.cbTwoColourShadingForDepths.Text = "2-Colour Shading For Depths";
      this.cbTwoColourShadingForDepths.TextAlign = System.Drawing.ContentAlignment.TopLeft;
      this.cbTwoColourShadingForDepths.UseVisualStyleBackColor = true;
      this.cbTwoColourShadingForDepths.CheckedChanged += new System.EventHandler( this.cbTwoColourShadingForDepths_CheckedChanged );
      // 
      // label3
      // 
      this.label3.AutoSize = true;
      this.label3.Font = new System.Drawing.Font( "Microsoft Sans Serif", 7.8F, ( (System.Drawing.FontStyle)( ( System.Drawing.FontStyle.Bold | System.Drawing.FontStyle.Italic ) ) ), System.Drawing.GraphicsUnit.Point, ( (byte)( 0 ) ) );
      this.label3.Location = new System.Drawing.Point( 13, 9 );
      this.label3.Name = "label3";
      this.label3.Size = new System.Drawing.Size( 208, 17 );
      this.label3.TabIndex = 27;
      this.label3.Text = "Right click to query at point";
      // 
      // FormEnc
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF( 96F, 96F );
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
      this.ClientSize = new System.Drawing.Size( 864, 813 );
      this.Controls.Add( this.label3 );
      this.Controls.Add( this.label1 );
      this.Controls.Add( this.tbCompScaleZoomFactor );
      this.Controls.Add( this.cbTwoColourShadingForDepths );
      this.Controls.Add( this.cbSimplifiedSymbols );
      this.Controls.Add( this.cbShallowPattern );
      this.Controls.Add( this.chkLBCoverages );
      this.Controls.Add( this.cbFace );
      this.Controls.Add( this.cbEdge );
      this.Controls.Add( this.cbText );
      this.Controls.Add( this.cbNode );
      this.Controls.Add( this.btnManageVPF );
      this.Controls.Add( this.S57Control1 );
      this.Controls.Add( this.Label2 );
      this.Name = "FormEnc";
      this.Text = "ENCX Sample - DNC";
      this.contextMenuStrip1.ResumeLayout( false );
      ((System.ComponentModel.ISupportInitialize)(this.tbCompScaleZoomFactor)).EndInit();
      this.ResumeLayout( false );
      this.PerformLayout();

    }
    #endregion

    /// <summary>
    /// WinForms and the ENCX COM objects both need the UI thread to run in a single-threaded
    /// apartment.
    /// </summary>
    [STAThread]
    private static void Main()
    {
      Application.EnableVisualStyles();
      Application.Run( new FormEnc() );
    }


    /// <summary>
    /// Opens the SENC and the VPF data of the settings on the Humber, and wires the control, the
    /// observers, the right click and the settings controls to this form.
    /// </summary>
    private void InitializeENCXControl()
    {
      m_lib = new LibraryClass();
      m_senc = new S57ManagerClass();
      m_venc = new VPFManagerClass();
      m_draw = new S57DrawClass();
      m_dongleNotify = new DongleObserverClass();
      m_catNotify = new S57CatalogueObserverClass();
      m_vpfCatNotify = new VPFCatalogueObserverClass();
      try
      {
        m_lib.Construct( "", "" );
        m_senc.OpenSenc( m_lib, System.Configuration.ConfigurationManager.AppSettings[ "SencPath" ] );
        m_venc.OpenVenc( m_lib, System.Configuration.ConfigurationManager.AppSettings[ "VPFPath" ] );
      }
      catch ( Exception e )
      {
        // The error is only shown and setup goes on, so the draw object is still wired to both
        // managers and the form opens even if a chart store failed to open.
        MessageBox.Show( "Error when opening the charts: " + e.ToString() );
      }
      m_draw.SetManager( m_senc );
      m_draw.SetVPFManager( m_venc );
      // The view box spans half a degree of latitude (53.4 to 53.9 N) and one degree of longitude
      // (0.6 W to 0.4 E).
      GeoRect newPosition = new GeoRectClass();
      newPosition.LatN = 53.9;
      newPosition.LonW = -0.6;
      newPosition.LatS = 53.4;
      newPosition.LonE = 0.4;
      m_draw.SetPositionAndScale( newPosition );
      S57Control1.Init( m_draw, m_lib.Dongle );

      // Each observer is registered with its source before its event is hooked up, and the label
      // is filled once here because the dongle event only fires on a change.
      m_dongleNotify.Register( m_lib.Dongle );
      m_dongleNotify.OnDongleChangeEvt += m_dongleNotify_OnDongleChangeEvt;
      m_catNotify.Register( m_senc );
      m_catNotify.OnChanged += s57Catalogue_OnChanged;
      m_vpfCatNotify.Register( m_venc );
      m_vpfCatNotify.OnChanged += vpfCatalogue_OnChanged;
      S57Control1.MouseClick += S57Control1_MouseClick;
      UpdateDongleLabel();
      InitControls();
    }

    private void CloseENCX()
    {
      System.Runtime.InteropServices.Marshal.ReleaseComObject( m_catNotify );
      System.Runtime.InteropServices.Marshal.ReleaseComObject( m_vpfCatNotify );
      System.Runtime.InteropServices.Marshal.ReleaseComObject( m_dongleNotify );
      System.Runtime.InteropServices.Marshal.ReleaseComObject( m_draw );
      System.Runtime.InteropServices.Marshal.ReleaseComObject( m_senc );
      System.Runtime.InteropServices.Marshal.ReleaseComObject( m_venc );
      // The library is released last, because both managers were opened with it and the control
      // was given its dongle.
      System.Runtime.InteropServices.Marshal.ReleaseComObject( m_lib );
    }

    private void s57Catalogue_OnChanged()
    {
      S57Control1.Invalidate();
    }

    private void vpfCatalogue_OnChanged()
    {
      // A VPF catalogue change also rebuilds the coverage list from the current iterator guide
      // before the repaint.
      PopulateCoveragesLB();
      S57Control1.Invalidate();
    }

    private void m_dongleNotify_OnDongleChangeEvt()
    {
      UpdateDongleLabel();
      S57Control1.Invalidate();
    }

    private void UpdateDongleLabel()
    {
      Label2.Text = "Dongle " + m_lib.Dongle.DeviceName + "\r\n";
      Label2.Text += "State " + m_lib.Dongle.State.ToString();
    }

    private void btnManageVPF_Click( object sender, EventArgs e )
    {
      // This folder is fixed in the code, while the chart paths come from the app settings.
      m_venc.RunInstallApplication( @"C:\Program Files (x86)\ENCX SDK\Chart Management" );
    }

    // This is an example of a right-click that opens a 
    // context menu strip at the current mouse position.
    // We allow 'query at point' methods for both features and coverages.
    private void S57Control1_MouseClick( object sender, MouseEventArgs e )
    {
      // Set up and show the context menu
      if ( e.Button == MouseButtons.Right )
      {
        // Work out mouse pixel position
        m_mousePixelPos = new PixelPointClass();
        m_mousePixelPos.X = e.X;
        m_mousePixelPos.Y = e.Y;

        // Work out mouse position for context menu
        Point controlPos = new Point( S57Control1.Location.X + e.X, S57Control1.Location.Y + e.Y );
        // Adding the control's Location turns control coordinates into form client coordinates.
        // For example, a click at (100, 200) in a control placed at (10, 58) gives (110, 258),
        // which PointToScreen then converts to screen coordinates for the menu.
        Point screenPos = this.PointToScreen( controlPos );

        // Open the context menu
        contextMenuStrip1.Show( screenPos );
      }
    }

    private void mnuFeaturesAtPoint_Click( object sender, EventArgs e )
    {
      // The position is set by the right click that opens the menu, so this guard only matters if
      // the menu is opened some other way.
      if ( m_mousePixelPos != null )
      {
        // A form the user has closed is disposed, so a new one is needed before ShowXml.
        if ( ( m_frmFeatures == null ) || ( m_frmFeatures.IsDisposed ) )
          m_frmFeatures = new frmFeaturesAtPoint();
        m_frmFeatures.ShowXml( "Features", m_draw.VPFFeaturesAtPoint( m_mousePixelPos ) );
      }
    }

    private void mnuCoveragesAtPoint_Click( object sender, EventArgs e )
    {
      if ( m_mousePixelPos != null )
      {
        if ( ( m_frmCoverages == null ) || ( m_frmCoverages.IsDisposed ) )
          m_frmCoverages = new frmFeaturesAtPoint();
        m_frmCoverages.ShowXml( "Coverages", m_draw.VPFCoveragesAtPoint( m_mousePixelPos ) );
      }
    }

    private void InitControls()
    {
      // Setting Checked or Value here raises the change handlers whenever the value differs, and
      // they write the same setting back and repaint.
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      IVPFFeatureSet featureSet = displaySettings.FeatureSet;
      cbNode.Checked = featureSet.Contains( VPFFeatureType.FT_Node );
      cbText.Checked = featureSet.Contains( VPFFeatureType.FT_Text );
      cbEdge.Checked = featureSet.Contains( VPFFeatureType.FT_Edge );
      cbFace.Checked = featureSet.Contains( VPFFeatureType.FT_Face );
      cbShallowPattern.Checked = displaySettings.ShallowPattern;
      cbSimplifiedSymbols.Checked = displaySettings.SimplifiedSymbols;
      cbTwoColourShadingForDepths.Checked = displaySettings.TwoColourShadingForDepthZones;
      // Maximum / 10 is integer division; with Maximum 50 the ratio is 5, so the slider steps are
      // 0.2 apart across a 0 to 10 range.
      double ratio = tbCompScaleZoomFactor.Maximum / 10;
      // The value is truncated. A factor of 1.23 gives (int)6.15 = 6, and the ValueChanged handler
      // then writes 6 / 5 = 1.2 back into the settings.
      tbCompScaleZoomFactor.Value = (int)( displaySettings.CompilationScaleZoomFactor * ratio );
      PopulateCoveragesLB();
    }

    /// <summary>
    /// The four feature-type boxes follow the same pattern: an unchecked box removes its type from
    /// the shared FeatureSet and a checked box adds it.
    /// </summary>
    private void cbNode_CheckedChanged( object sender, EventArgs e )
    {
      VPFFeatureType feature = VPFFeatureType.FT_Node;
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      if ( cbNode.Checked == false )
        displaySettings.FeatureSet.Remove( feature );
      else
        displaySettings.FeatureSet.Add( feature );

      S57Control1.Invalidate();  // Draw!
    }

    private void cbText_CheckedChanged( object sender, EventArgs e )
    {
      VPFFeatureType feature = VPFFeatureType.FT_Text;
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      if ( cbText.Checked == false )
        displaySettings.FeatureSet.Remove( feature );
      else
        displaySettings.FeatureSet.Add( feature );

      S57Control1.Invalidate();  // Draw!
    }

    private void cbEdge_CheckedChanged( object sender, EventArgs e )
    {
      VPFFeatureType feature = VPFFeatureType.FT_Edge;
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      if ( cbEdge.Checked == false )
        displaySettings.FeatureSet.Remove( feature );
      else
        displaySettings.FeatureSet.Add( feature );

      S57Control1.Invalidate();  // Draw!
    }

    private void cbFace_CheckedChanged( object sender, EventArgs e )
    {
      VPFFeatureType feature = VPFFeatureType.FT_Face;
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      if ( cbFace.Checked == false )
        displaySettings.FeatureSet.Remove( feature );
      else
        displaySettings.FeatureSet.Add( feature );

      S57Control1.Invalidate();  // Draw!
    }

    private void cbShallowPattern_CheckedChanged( object sender, EventArgs e )
    {
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      displaySettings.ShallowPattern = cbShallowPattern.Checked;
      S57Control1.Invalidate();  // Draw!
    }

    private void cbSimplifiedSymbols_CheckedChanged( object sender, EventArgs e )
    {
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      displaySettings.SimplifiedSymbols = cbSimplifiedSymbols.Checked;
      S57Control1.Invalidate();  // Draw!
    }

    private void cbTwoColourShadingForDepths_CheckedChanged( object sender, EventArgs e )
    {
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      displaySettings.TwoColourShadingForDepthZones = cbTwoColourShadingForDepths.Checked;
      S57Control1.Invalidate();  // Draw!
    }

    private void PopulateCoveragesLB()
    {
      // The list is cleared first so that rebuilding after a catalogue change does not add
      // duplicate entries.
      chkLBCoverages.Items.Clear();
      // This function populates the listbox based on the CURRENT iterator guide.
      Dictionary<string, CheckState> dict = new Dictionary<string, CheckState>();
      foreach ( IVPFIteratorGuide_DatabaseUse dbUse in m_venc.IteratorGuide )
      {
        foreach ( IVPFIteratorGuide_LibraryUse libUse in dbUse )
        {
          foreach ( IVPFIteratorGuide_CoverageUse coverageUse in libUse )
          {
            if ( dict.ContainsKey( coverageUse.Description ) )
            {
              // If any of the libraries has/doesn't have the coverage, it's indeterminate.
              CheckState checkState = dict[coverageUse.Description];
              // The first library seen sets the state, and a later library that disagrees makes it
              // Indeterminate, which nothing resets. For example, a coverage used in library A but
              // not in B goes Checked, then Indeterminate.
              if ( ( coverageUse.Use == true && checkState == CheckState.Unchecked ) ||
                   ( coverageUse.Use == false && checkState == CheckState.Checked ) )
                dict[coverageUse.Description] = CheckState.Indeterminate;
            }
            else
              dict.Add( coverageUse.Description, coverageUse.Use ? CheckState.Checked : CheckState.Unchecked );
          }
        }
      }

      foreach ( KeyValuePair<string, CheckState> pair in dict )
      {
        // Each list entry is labelled by the coverage Description, which ChangeCoverageUse later
        // matches against.
        chkLBCoverages.Items.Add( pair.Key, pair.Value );
      }
    }

    /// <summary>
    /// ItemCheck fires before the box changes, so the target state is read from e.NewValue and not
    /// from the list.
    /// </summary>
    private void chkLBCoverages_ItemCheckChanging( object sender, ItemCheckEventArgs e )
    {
      CheckState cs = e.NewValue;
      // Don't change indeterminate selections.
      if ( cs != CheckState.Indeterminate )
      {
        int index = e.Index;
        // The item text is the Description key added in PopulateCoveragesLB.
        string coverage = chkLBCoverages.Items[index].ToString();
        ChangeCoverageUse( coverage, cs );
      }
    }

    private void OnCompScaleZoomFactorChanged( object sender, EventArgs e )
    {
      double sliderValue = tbCompScaleZoomFactor.Value;
      double ratio = tbCompScaleZoomFactor.Maximum / 10;
      double zoomFactor = sliderValue / ratio; // Range 0.0 to 10.0
      // A slider value of 0 would give exactly 0.0, so it is raised to 0.001 instead.
      if ( zoomFactor < 0.001 ) // Don't allow exactly zero.
        zoomFactor = 0.001;
      IVPFDisplaySettings displaySettings = m_draw.VPFDisplaySettings;
      displaySettings.CompilationScaleZoomFactor = zoomFactor;
      S57Control1.Invalidate();  // Draw!
    }

    /// <summary>
    /// One list entry controls every coverage with that Description in every database and library,
    /// so after a Checked or Unchecked choice all of them share one Use value.
    /// </summary>
    private void ChangeCoverageUse( string coverage, CheckState cs )
    {
      // This function handles changing multiple iterator guides
      // when they have coverages in common.
      foreach ( IVPFIteratorGuide_DatabaseUse dbUse in m_venc.IteratorGuide )
      {
        foreach ( IVPFIteratorGuide_LibraryUse libUse in dbUse )
        {
          foreach ( IVPFIteratorGuide_CoverageUse coverageUse in libUse )
          {
            if ( coverageUse.Description == coverage )
            {
              coverageUse.Use = ( cs == CheckState.Checked );
            }
          }
        }
      }
      S57Control1.Invalidate();  // Draw!
    }
  }
}
