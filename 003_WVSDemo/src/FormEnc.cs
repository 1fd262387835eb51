/*
 * Shows a chart in an S57Control and lets the user change how the WVS layer and the coordinate
 * grid are drawn: colour, transparency, line width, dash style, grid visibility and palette. The
 * constructor builds the controls, then InitializeENCXControl opens the SENC and WVS data,
 * attaches an S57Draw to the manager and hands it to the control, and finally the check boxes and
 * radio buttons copy their state from the draw settings. The text of the element combo box is the
 * shared key: GetSelectedElementColour and SetSelectedElementColour map it to one colour property,
 * and the transparency, width and dashed handlers all switch on it. Each handler that writes a
 * draw setting then invalidates the chart control so it repaints.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using ENCX;
using System.Configuration;
using System.IO;

namespace WVSDemo
{
	/// <summary>
	/// Main below makes this form the application's only window; all chart state lives in the four
	/// ENCX fields declared after the designer region.
	/// </summary>
	public class FormEnc : Form
	{
		#region Windows Form Designer data

		internal EncXControls.S57Control S57Control1;
		private Button button1;
		private System.ComponentModel.Container components = null;
		private ColorDialog colorDialog1;
	    private ComboBox cboWVSElement;
	    private ComboBox cboWVSelWidth;
		private System.Windows.Forms.Label label1;
        private TrackBar trackBar1;
        private CheckBox checkBoxDrawGrid;
        private RadioButton radioButtonDay;
        private RadioButton radioButtonDusk;
        private RadioButton radioButtonNight;
        private CheckBox checkBoxGridLabel;
	    #endregion

        /// <summary>
        /// These four objects are created with the form and kept for its whole life. m_draw renders
        /// from m_senc once SetManager links them, S57Control1 paints through m_draw, and
        /// m_catNotify watches m_senc.
        /// </summary>
        ENCX.Library m_lib = new ENCX.LibraryClass();
        ENCX.S57Manager m_senc = new ENCX.S57ManagerClass();
        ENCX.S57Draw m_draw = new ENCX.S57DrawClass();
        ENCX.S57CatalogueObserver m_catNotify = new ENCX.S57CatalogueObserverClass();
        private CheckBox checkBoxDashed;
        private System.Windows.Forms.Label label3;

        /// <summary>
        /// InitializeComponent must run first because InitializeENCXControl calls Init on
        /// S57Control1. The control values set afterwards then raise their change handlers, which
        /// need m_draw to be attached by that point.
        /// </summary>
        public FormEnc()
        {
            InitializeComponent();

            Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f);

            InitializeENCXControl();

            // On a DropDownList combo, setting Text selects the matching item and raises
            // SelectedIndexChanged. OnWVSelChange therefore runs here: it disables the width box
            // for Land and loads Land's alpha into the track bar.
            cboWVSElement.Text = "Land";

            // Assigning Checked raises a CheckedChanged handler only when the value actually
            // changes. Those handlers write back the value just read, so syncing the controls
            // leaves m_draw unchanged.
            checkBoxDrawGrid.Checked = m_draw.GridDisplaySettings.Show;
            checkBoxGridLabel.Enabled = checkBoxDrawGrid.Checked;
            radioButtonDay.Checked = m_draw.DisplayPalette.PalType == PaletteType.PalDay;
            radioButtonDusk.Checked = m_draw.DisplayPalette.PalType == PaletteType.PalDusk;
            radioButtonNight.Checked = m_draw.DisplayPalette.PalType == PaletteType.PalNight;
        }

        protected override void Dispose(bool disposing)
	    {
	        if (disposing && (components != null))
	        {
	            components.Dispose();
	        }
	        base.Dispose(disposing);
	    }

	    #region Windows Form Designer generated code
        /// <summary>
        /// The element item strings added here must match the case labels in every switch below,
        /// letter for letter. An item with no matching case makes the colour getter and setter
        /// throw NotSupportedException. The track bar's maximum of 255 covers exactly one alpha
        /// byte.
        /// </summary>
        private void InitializeComponent()
        {
            this.button1 = new System.Windows.Forms.Button();
            this.colorDialog1 = new System.Windows.Forms.ColorDialog();
            this.cboWVSElement = new System.Windows.Forms.ComboBox();
            this.cboWVSelWidth = new System.Windows.Forms.ComboBox();
            this.label1 = new System.Windows.Forms.Label();
            this.trackBar1 = new System.Windows.Forms.TrackBar();
            this.label3 = new System.Windows.Forms.Label();
            this.checkBoxDrawGrid = new System.Windows.Forms.CheckBox();
            this.radioButtonDay = new System.Windows.Forms.RadioButton();
            this.radioButtonDusk = new System.Windows.Forms.RadioButton();
            this.radioButtonNight = new System.Windows.Forms.RadioButton();
            this.checkBoxGridLabel = new System.Windows.Forms.CheckBox();
            this.S57Control1 = new EncXControls.S57Control();
            this.checkBoxDashed = new System.Windows.Forms.CheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.trackBar1)).BeginInit();
            this.SuspendLayout();
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(140, 12);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(134, 27);
            this.button1.TabIndex = 4;
            this.button1.Text = "Change Colour...";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // cboWVSElement
            // 
            this.cboWVSElement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboWVSElement.FormattingEnabled = true;
            this.cboWVSElement.Items.AddRange(new object[] {
            "Land",
            "Land Outline",
            "Antarctica",
            "Antarctica Outline",
            "Lakes",
            "Lake Outline",
            "Rivers",
            "Borders",
            "Grid Line 1",
            "Grid Line 2",
            "Grid Line 3",
            "Grid Label",
            "Background"});
            this.cboWVSElement.Location = new System.Drawing.Point(13, 12);
            this.cboWVSElement.MaxDropDownItems = 20;
            this.cboWVSElement.Name = "cboWVSElement";
            this.cboWVSElement.Size = new System.Drawing.Size(121, 24);
            this.cboWVSElement.TabIndex = 5;
            this.cboWVSElement.SelectedIndexChanged += new System.EventHandler(this.OnWVSelChange);
            // 
            // cboWVSelWidth
            // 
            this.cboWVSelWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboWVSelWidth.FormattingEnabled = true;
            this.cboWVSelWidth.Items.AddRange(new object[] {
            "1",
            "2",
            "3",
            "4",
            "5"});
            this.cboWVSelWidth.Location = new System.Drawing.Point(12, 39);
            this.cboWVSelWidth.Name = "cboWVSelWidth";
            this.cboWVSelWidth.Size = new System.Drawing.Size(121, 24);
            this.cboWVSelWidth.TabIndex = 6;
            this.cboWVSelWidth.SelectedIndexChanged += new System.EventHandler(this.OnWidthChange);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(140, 47);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(40, 17);
            this.label1.TabIndex = 7;
            this.label1.Text = "width";
            // 
            // trackBar1
            // 
            this.trackBar1.Location = new System.Drawing.Point(280, 27);
            this.trackBar1.Maximum = 255;
            this.trackBar1.Name = "trackBar1";
            this.trackBar1.Size = new System.Drawing.Size(222, 56);
            this.trackBar1.TabIndex = 8;
            this.trackBar1.TickFrequency = 10;
            this.trackBar1.TickStyle = System.Windows.Forms.TickStyle.None;
            this.trackBar1.ValueChanged += new System.EventHandler(this.OnTransparencyChange);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(280, 7);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(91, 17);
            this.label3.TabIndex = 7;
            this.label3.Text = "transparency";
            // 
            // checkBoxDrawGrid
            // 
            this.checkBoxDrawGrid.AutoSize = true;
            this.checkBoxDrawGrid.Location = new System.Drawing.Point(503, 8);
            this.checkBoxDrawGrid.Name = "checkBoxDrawGrid";
            this.checkBoxDrawGrid.Size = new System.Drawing.Size(93, 21);
            this.checkBoxDrawGrid.TabIndex = 12;
            this.checkBoxDrawGrid.Text = "Draw Grid";
            this.checkBoxDrawGrid.UseVisualStyleBackColor = true;
            this.checkBoxDrawGrid.CheckedChanged += new System.EventHandler(this.checkBoxDrawGrid_CheckedChanged);
            // 
            // radioButtonDay
            // 
            this.radioButtonDay.AutoSize = true;
            this.radioButtonDay.Location = new System.Drawing.Point(626, 3);
            this.radioButtonDay.Name = "radioButtonDay";
            this.radioButtonDay.Size = new System.Drawing.Size(54, 21);
            this.radioButtonDay.TabIndex = 13;
            this.radioButtonDay.TabStop = true;
            this.radioButtonDay.Text = "Day";
            this.radioButtonDay.UseVisualStyleBackColor = true;
            this.radioButtonDay.CheckedChanged += new System.EventHandler(this.radioButtonDay_CheckedChanged);
            // 
            // radioButtonDusk
            // 
            this.radioButtonDusk.AutoSize = true;
            this.radioButtonDusk.Location = new System.Drawing.Point(626, 28);
            this.radioButtonDusk.Name = "radioButtonDusk";
            this.radioButtonDusk.Size = new System.Drawing.Size(61, 21);
            this.radioButtonDusk.TabIndex = 14;
            this.radioButtonDusk.TabStop = true;
            this.radioButtonDusk.Text = "Dusk";
            this.radioButtonDusk.UseVisualStyleBackColor = true;
            this.radioButtonDusk.CheckedChanged += new System.EventHandler(this.radioButtonDusk_CheckedChanged);
            // 
            // radioButtonNight
            // 
            this.radioButtonNight.AutoSize = true;
            this.radioButtonNight.Location = new System.Drawing.Point(626, 51);
            this.radioButtonNight.Name = "radioButtonNight";
            this.radioButtonNight.Size = new System.Drawing.Size(62, 21);
            this.radioButtonNight.TabIndex = 15;
            this.radioButtonNight.TabStop = true;
            this.radioButtonNight.Text = "Night";
            this.radioButtonNight.UseVisualStyleBackColor = true;
            this.radioButtonNight.CheckedChanged += new System.EventHandler(this.radioButtonNight_CheckedChanged);
            // 
            // checkBoxGridLabel
            // 
            this.checkBoxGridLabel.AutoSize = true;
            this.checkBoxGridLabel.Location = new System.Drawing.Point(514, 36);
            this.checkBoxGridLabel.Name = "checkBoxGridLabel";
            this.checkBoxGridLabel.Size = new System.Drawing.Size(96, 21);
            this.checkBoxGridLabel.TabIndex = 16;
            this.checkBoxGridLabel.Text = "Grid Label";
            this.checkBoxGridLabel.UseVisualStyleBackColor = true;
            this.checkBoxGridLabel.CheckedChanged += new System.EventHandler(this.checkBoxGridLabel_CheckedChanged);
            // 
            // S57Control1
            // 
            this.S57Control1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.S57Control1.BackColor = System.Drawing.SystemColors.Control;
            this.S57Control1.Location = new System.Drawing.Point(10, 90);
            this.S57Control1.Name = "S57Control1";
            this.S57Control1.ShowScrollBars = true;
            this.S57Control1.Size = new System.Drawing.Size(813, 701);
            this.S57Control1.TabIndex = 3;
            // 
            // checkBoxDashed
            // 
            this.checkBoxDashed.AutoSize = true;
            this.checkBoxDashed.Location = new System.Drawing.Point(194, 47);
            this.checkBoxDashed.Name = "checkBoxDashed";
            this.checkBoxDashed.Size = new System.Drawing.Size(77, 21);
            this.checkBoxDashed.TabIndex = 18;
            this.checkBoxDashed.Text = "dashed";
            this.checkBoxDashed.UseVisualStyleBackColor = true;
            this.checkBoxDashed.CheckedChanged += new System.EventHandler(this.checkBoxDashed_CheckedChanged);
            // 
            // FormEnc
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.ClientSize = new System.Drawing.Size(833, 797);
            this.Controls.Add(this.checkBoxDashed);
            this.Controls.Add(this.checkBoxGridLabel);
            this.Controls.Add(this.radioButtonNight);
            this.Controls.Add(this.radioButtonDusk);
            this.Controls.Add(this.radioButtonDay);
            this.Controls.Add(this.checkBoxDrawGrid);
            this.Controls.Add(this.trackBar1);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.cboWVSelWidth);
            this.Controls.Add(this.cboWVSElement);
            this.Controls.Add(this.button1);
            this.Controls.Add(this.S57Control1);
            this.Name = "FormEnc";
            this.Text = "WVS and Grid Settings Sample";
            ((System.ComponentModel.ISupportInitialize)(this.trackBar1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        /// <summary>
        /// Windows Forms and the COM-based chart objects need a single-threaded apartment on the UI
        /// thread. Application.Run blocks until the form closes.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new FormEnc());
        }

        /// <summary>
        /// Called once from the constructor, after InitializeComponent.
        /// </summary>
        void InitializeENCXControl()
        {
            // If opening fails, the error is shown in a message box and setup still continues, so
            // the draw object is wired to the manager and the control even when no data loaded.
            try
            {
                m_lib.Construct("", "");
                m_senc.OpenSencAndWVS(m_lib, "", WVSPath);
            }
            catch (Exception e)
            {
                MessageBox.Show("Error when opening SENC: " + e.ToString());
            }

            m_draw.SetManager(m_senc);
            // Switches off three viewing groups by number before the first draw.
            m_draw.DisplaySettings.set_ViewingGroup(11030, false);
            m_draw.DisplaySettings.set_ViewingGroup(11040, false);
            m_draw.DisplaySettings.set_ViewingGroup(11050, false);

            // The initial view is a latitude/longitude box in degrees; a negative longitude lies
            // west of the prime meridian, so LonW -9.31 and LonE 2.69 span the meridian.
            ENCX.GeoRect newPosition = new ENCX.GeoRectClass();
            newPosition.LatN = 57.36;
            newPosition.LonW = -9.31;
            newPosition.LatS = 50.69;
            newPosition.LonE = 2.69;
            m_draw.SetPositionAndScale(newPosition);

            // The dongle comes from m_lib, so this call relies on Construct having already run
            // above.
            S57Control1.Init(m_draw, m_lib.Dongle);

            // Repaint when the SENC's cells change.
            m_catNotify.Register(m_senc);
            m_catNotify.OnChanged += m_catNotify_OnChanged;

            // Register for overlay draw events.
            EncXControls.S57Control.PaintOverlaysEvent += new EncXControls.S57Control.PaintOverlays(OnPaintOverlays);
        }

        /// <summary>
        /// Reads the WVSPath app setting. When that setting is missing, empty or whitespace, it
        /// builds a default under Program Files instead, using the x86 Program Files folder on a
        /// 64-bit OS.
        /// </summary>
        private string WVSPath
        {
            get
            {
                string wvsPath = ConfigurationManager.AppSettings["WVSPath"];
                if (string.IsNullOrWhiteSpace(wvsPath))
                    return Path.Combine(Environment.Is64BitOperatingSystem ? Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) : Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles),
                        @"ENCX SDK\wvs_demo\wvsdemo.cvcf");
                else
                    return wvsPath;
            }
        }

        /// <summary>
        /// Raised by m_catNotify after Register(m_senc). Invalidate only queues a repaint; it does
        /// not draw immediately.
        /// </summary>
        private void m_catNotify_OnChanged()
        {
            S57Control1.Invalidate();
        }

        private void OnPaintOverlays(object obj, System.Drawing.Graphics g)
        {
            
        }

        /// <summary>
        /// Changes a WVS element's colour using a colour dialog
        /// </summary>
        /// <param name="colour">The initial colour of the element</param>
        /// <returns>The user's choice of colour (with the alpha channel matching the input) or NULL if no change was made</returns>
        private uint? ChangeColour(uint colour)
        {
            // Worked example: colour 0x80112233 keeps alpha 0x80000000. If the user then picks
            // 0xFF445566, masking with 0x00FFFFFF gives 0x00445566, and OR-ing the saved alpha
            // returns 0x80445566.
            uint alpha = (colour & 0xFF000000); // get current alpha value
            colorDialog1.FullOpen = true;
            colorDialog1.Color = System.Drawing.Color.FromArgb((int)colour);
	        // Cancel returns null, so the caller skips both the write and the repaint.
	        if (colorDialog1.ShowDialog() == DialogResult.OK)
                // Change colour and keep previous alpha
                return ((uint)(colorDialog1.Color.ToArgb() & 0x00FFFFFF) | alpha);
	        else
                return null;
        }

	    /// <summary>
	    /// Colours are packed as a uint with alpha in the top byte, which OnTransparencyChange and
	    /// OnWVSelChange read and replace. Any combo text without a case ends in
	    /// NotSupportedException.
	    /// </summary>
	    private uint GetSelectedElementColour() 
        {
            switch (cboWVSElement.Text)
            {
                case "Land":
                    return m_draw.WVSDisplaySettings.LandColour;
                case "Land Outline":
                    return m_draw.WVSDisplaySettings.LandOutlineColour;
                case "Antarctica":
                    return m_draw.WVSDisplaySettings.AntarcticaColour;
                case "Antarctica Outline":
                    return m_draw.WVSDisplaySettings.AntarcticaOutlineColour;
                case "Rivers":
                    return m_draw.WVSDisplaySettings.RiverColour;
                case "Borders":
                    return m_draw.WVSDisplaySettings.BorderColour;
                case "Lakes":
                    return m_draw.WVSDisplaySettings.LakeColour;
                case "Lake Outline":
                    return m_draw.WVSDisplaySettings.LakeOutlineColour;
                case "Grid Line 1":
                    return m_draw.GridDisplaySettings.GridPen1.Colour;
                case "Grid Line 2":
                    return m_draw.GridDisplaySettings.GridPen2.Colour;
                case "Grid Line 3":
                    return m_draw.GridDisplaySettings.GridPen3.Colour;
                case "Grid Label":
                    return m_draw.GridDisplaySettings.LabelColour;
                case "Background":
                    return m_draw.BackgroundColour;
            }
            throw new NotSupportedException();
	    }

	    /// <summary>
	    /// Must list exactly the same cases as GetSelectedElementColour, because the button and
	    /// transparency handlers read through one method and write through the other.
	    /// </summary>
	    private void SetSelectedElementColour(uint colour) 
        {
            switch (cboWVSElement.Text)
            {
                case "Land":
                    m_draw.WVSDisplaySettings.LandColour = colour;
                    return;
                case "Land Outline":
                    m_draw.WVSDisplaySettings.LandOutlineColour = colour;
                    return;
                case "Antarctica":
                    m_draw.WVSDisplaySettings.AntarcticaColour = colour;
                    return;
                case "Antarctica Outline":
                    m_draw.WVSDisplaySettings.AntarcticaOutlineColour = colour;
                    return;
                case "Rivers":
                    m_draw.WVSDisplaySettings.RiverColour = colour;
                    return;
                case "Borders":
                    m_draw.WVSDisplaySettings.BorderColour = colour;
                    return;
                case "Lakes":
                    m_draw.WVSDisplaySettings.LakeColour = colour;
                    return;
                case "Lake Outline":
                    m_draw.WVSDisplaySettings.LakeOutlineColour = colour;
                    return;
                case "Grid Line 1":
                    m_draw.GridDisplaySettings.GridPen1.Colour = colour;
                    return;
                case "Grid Line 2":
                    m_draw.GridDisplaySettings.GridPen2.Colour = colour;
                    return;
                case "Grid Line 3":
                    m_draw.GridDisplaySettings.GridPen3.Colour = colour;
                    return;
                case "Grid Label":
                    m_draw.GridDisplaySettings.LabelColour = colour;
                    return;
                case "Background":
                    m_draw.BackgroundColour = colour;
                    return;
            }
            throw new NotSupportedException();
	    }

        //This handles the colour change button for all WVS types
        private void button1_Click(object sender, EventArgs e)
        {
            // Reads the current colour, lets the user choose a new one, and writes back only RGB
            // while keeping the element's alpha.
            uint? newColour = ChangeColour(GetSelectedElementColour());
            if (newColour != null)
            {
                SetSelectedElementColour(newColour.Value);
                S57Control1.Invalidate();	// repaint the chart display
            }
        }

        /// <summary>
        /// The slider's 0–255 value becomes the top byte of the colour. Worked example: value 128
        /// gives 0x80000000, so a current colour of 0xFF00FF00 becomes 0x8000FF00. This handler
        /// also runs when OnWVSelChange moves the slider, and then it writes back the same alpha.
        /// </summary>
        private void OnTransparencyChange(object sender, EventArgs e)
        {
            //Get the current colour
            uint currentColour = GetSelectedElementColour();
            // Change transparency and keep previous colour
            uint alpha = ((uint)trackBar1.Value << 24);
            // and set the new colour
            uint newColour = (currentColour & 0xFFFFFF) | alpha;
            SetSelectedElementColour(newColour);
            S57Control1.Invalidate();	// repaint the chart display
        }

        //This function handles the changing of selected WVS element.  It configures the relevant controls
        //that relate to that WVS element to show the correct information from the settings.
        private void OnWVSelChange(object sender, EventArgs e)
        {
            // Fill elements, the background and the grid label have no width, so the width box is
            // disabled for them. Only the three grid pens have a dash style.
            switch (cboWVSElement.Text)
            {
                case "Land":
                case "Antarctica":
                case "Lakes":
                case "Background":
                    cboWVSelWidth.Enabled = false;
                    checkBoxDashed.Enabled = false;
                    break;
                case "Land Outline":
                case "Antarctica Outline":
                    cboWVSelWidth.Enabled = true;
                    // Both outline entries read LandOutlineWidth, and OnWidthChange writes that
                    // same property for both. Changing the width of one therefore changes the
                    // other.
                    cboWVSelWidth.Text = ((int)m_draw.WVSDisplaySettings.LandOutlineWidth).ToString();
                    checkBoxDashed.Enabled = false;
                    break;
                case "Rivers":
                    cboWVSelWidth.Enabled = true;
                    // Widths are floats shown through an int cast, so 2.7 displays as "2". When
                    // this changes the selection, OnWidthChange runs and stores 2 back into the
                    // setting.
                    cboWVSelWidth.Text = ((int)m_draw.WVSDisplaySettings.RiverWidth).ToString();
                    checkBoxDashed.Enabled = false;
                    break;
                case "Borders":
                    cboWVSelWidth.Enabled = true;
                    cboWVSelWidth.Text = ((int)m_draw.WVSDisplaySettings.BorderWidth).ToString();
                    checkBoxDashed.Enabled = false;
                    break;
                case "Lake Outline":
                    cboWVSelWidth.Enabled = true;
                    cboWVSelWidth.Text = ((int)m_draw.WVSDisplaySettings.LakeOutlineWidth).ToString();
                    checkBoxDashed.Enabled = false;
                    break;
                case "Grid Line 1":
                    cboWVSelWidth.Enabled = true;
                    cboWVSelWidth.Text = ((int)m_draw.GridDisplaySettings.GridPen1.Width).ToString();
                    checkBoxDashed.Enabled = true;
                    checkBoxDashed.Checked = m_draw.GridDisplaySettings.GridPen1.Style == PenStyle.PS_Dashed;
                    break;
                case "Grid Line 2":
                    cboWVSelWidth.Enabled = true;
                    cboWVSelWidth.Text = ((int)m_draw.GridDisplaySettings.GridPen2.Width).ToString();
                    checkBoxDashed.Enabled = true;
                    checkBoxDashed.Checked = m_draw.GridDisplaySettings.GridPen2.Style == PenStyle.PS_Dashed;
                    break;
                case "Grid Line 3":
                    cboWVSelWidth.Enabled = true;
                    cboWVSelWidth.Text = ((int)m_draw.GridDisplaySettings.GridPen3.Width).ToString();
                    checkBoxDashed.Enabled = true;
                    checkBoxDashed.Checked = m_draw.GridDisplaySettings.GridPen3.Style == PenStyle.PS_Dashed;
                    break;
                case "Grid Label":
                    cboWVSelWidth.Enabled = false;
                    checkBoxDashed.Enabled = false;
                    break;
            }

            // Runs for every element, including those whose width box is disabled, so the slider
            // always shows the selected element's current alpha.
            trackBar1.Value = (int)(GetSelectedElementColour() >> 24);
        }

        //This function handles the changing of outline widths and river widths.
        private void OnWidthChange(object sender, EventArgs e)
        {
            // Items are only the digits 1 to 5, so float.Parse always receives one of those
            // strings. Elements without a width ignore the change and skip the repaint.
            switch (cboWVSElement.Text)
            {
                case "Land":
                case "Antarctica":
                case "Lakes":
                case "Background":
                    break;
                case "Land Outline":
                case "Antarctica Outline":
                    m_draw.WVSDisplaySettings.LandOutlineWidth = float.Parse(cboWVSelWidth.Text);
                    S57Control1.Invalidate();	// repaint the chart display
                    break;
                case "Rivers":
                    m_draw.WVSDisplaySettings.RiverWidth = float.Parse(cboWVSelWidth.Text);
                    S57Control1.Invalidate();	// repaint the chart display
                    break;
                case "Borders":
                    m_draw.WVSDisplaySettings.BorderWidth = float.Parse(cboWVSelWidth.Text);
                    S57Control1.Invalidate();	// repaint the chart display
                    break;
                case "Lake Outline":
                    m_draw.WVSDisplaySettings.LakeOutlineWidth = float.Parse(cboWVSelWidth.Text);
                    S57Control1.Invalidate();	// repaint the chart display
                    break;
                case "Grid Line 1":
                    m_draw.GridDisplaySettings.GridPen1.Width = float.Parse(cboWVSelWidth.Text);
                    S57Control1.Invalidate();
                    break;
                case "Grid Line 2":
                    m_draw.GridDisplaySettings.GridPen2.Width = float.Parse(cboWVSelWidth.Text);
                    S57Control1.Invalidate();
                    break;
                case "Grid Line 3":
                    m_draw.GridDisplaySettings.GridPen3.Width = float.Parse(cboWVSelWidth.Text);
                    S57Control1.Invalidate();
                    break;
                case "Grid Label":
                    break;
            }
        }

        /// <summary>
        /// The grid label box is usable only while the grid is shown. Disabling it leaves
        /// ShowLabels unchanged.
        /// </summary>
        private void checkBoxDrawGrid_CheckedChanged(object sender, EventArgs e)
        {
            m_draw.GridDisplaySettings.Show = checkBoxDrawGrid.Checked;
            checkBoxGridLabel.Enabled = checkBoxDrawGrid.Checked;
            S57Control1.Invalidate();
        }

        /// <summary>
        /// CheckedChanged fires both when this button becomes checked and when it becomes
        /// unchecked. The handler writes this button's palette either way, without looking at
        /// Checked.
        /// </summary>
        private void radioButtonDay_CheckedChanged(object sender, EventArgs e)
        {
            m_draw.DisplayPalette.PalType = PaletteType.PalDay;
            S57Control1.Invalidate();
        }

        private void radioButtonDusk_CheckedChanged(object sender, EventArgs e)
        {
            m_draw.DisplayPalette.PalType = PaletteType.PalDusk;
            S57Control1.Invalidate();
        }

        private void radioButtonNight_CheckedChanged(object sender, EventArgs e)
        {
            m_draw.DisplayPalette.PalType = PaletteType.PalNight;
            S57Control1.Invalidate();
        }

        private void checkBoxGridLabel_CheckedChanged(object sender, EventArgs e)
        {
            // Changes only the label flag; whether the grid itself is drawn still depends on Show.
            m_draw.GridDisplaySettings.ShowLabels = checkBoxGridLabel.Checked;
            S57Control1.Invalidate();
        }

	    private void checkBoxDashed_CheckedChanged(object sender, EventArgs e)
	    {
	        // Only the three grid pens have a pen style. This handler also runs when OnWVSelChange
	        // syncs the check box to a pen, and then it writes back the same style.
	        switch (cboWVSElement.Text)
	        {
	            case "Land":
	            case "Antarctica":
	            case "Lakes":
	            case "Background":
	            case "Land Outline":
	            case "Antarctica Outline":
	            case "Rivers":
	            case "Borders":
                case "Lake Outline":
                    break;
	            case "Grid Line 1":
	                m_draw.GridDisplaySettings.GridPen1.Style = checkBoxDashed.Checked ? PenStyle.PS_Dashed : PenStyle.PS_Solid;
	                S57Control1.Invalidate();
	                break;
                case "Grid Line 2":
                    m_draw.GridDisplaySettings.GridPen2.Style = checkBoxDashed.Checked ? PenStyle.PS_Dashed : PenStyle.PS_Solid;
                    S57Control1.Invalidate();
                    break;
                case "Grid Line 3":
                    m_draw.GridDisplaySettings.GridPen3.Style = checkBoxDashed.Checked ? PenStyle.PS_Dashed : PenStyle.PS_Solid;
                    S57Control1.Invalidate();
                    break;
	            case "Grid Label":
	                break;
	        }
	    }

	}
}
